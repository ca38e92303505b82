' Shows the rows of a table as a check list in LinkGridEx and writes the check marks back to the
' database. Fill builds one SELECT whose first three columns are the value, the display text and a
' computed check flag. It copies them into a __LinkList table with Check, Value and Name columns
' and binds the grid to the data set. Editing a cell sets a change flag. Update then either
' replaces the link-table rows for the related value that was loaded, or updates a check column in
' the data table row by row. Setting RelatedValue to a non-Nothing value reloads the list; with
' AutoUpdate on, pending changes are first saved under the related value that was loaded before.
Imports Priderex.Common
Imports System.Data
Imports Janus.Windows.GridEX
Public Class LinkList

	''' <summary>
	''' Cell editing is switched on so the Check column can be toggled, and each edit raises
	''' CellValueChanged, which marks the list as changed.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'Dieser Aufruf ist für Windows Form-Designer erforderlich.
		InitializeComponent()

		'Fügen Sie eine notwendige Initialisierung nach dem Aufruf InitializeComponent() hinzu.

        LinkGridEx.AllowEdit = InheritableBoolean.True
    End Sub

    ''' <summary>
    ''' When True, Fill first calls Update if the grid holds unsaved check changes, so switching
    ''' RelatedValue writes them before the list is replaced.
    ''' </summary>
    Private m_AutoUpdate As Boolean = False
    Private m_DataCheckMember As String = ""
    ''' <summary>
    ''' Nothing means the DataCheckMember column itself is the check flag. Any other value makes a
    ''' row checked when the column equals it, and DBNull.Value makes it checked when the column is
    ''' null.
    ''' </summary>
    Private m_DataCheckValue As Object
    Private m_DataMember As String = ""
    Private m_DisplayMember As String = ""
    Private m_LinkDataMember As String = ""
    Private m_LinkMember As String = ""
    Private m_LinkRelatedMember As String = ""
    Private m_LinkWhereClause As String = ""
    Private m_OrderByClause As String = ""
    Private m_RelatedMember As String = ""
    Private m_RelatedValue As Object
    Private m_RelatedValueMember As String = ""
    ''' <summary>
    ''' The RelatedValue the grid was last filled for. Update writes links for this value rather
    ''' than for the current RelatedValue, because the RelatedValue setter stores the new value
    ''' before Fill saves pending changes.
    ''' </summary>
    Private m_SaveRelatedValue As Object = Nothing
    Private m_ValueMember As String = ""
    Private m_WhereClause As String = ""


    <System.ComponentModel.DefaultValue(GetType(Boolean), "False")> _
    Public Property AutoUpdate() As Boolean
        Get
            Return m_AutoUpdate
        End Get
        Set(ByVal Value As Boolean)
            m_AutoUpdate = Value
        End Set
    End Property
 

    <System.ComponentModel.DefaultValue(GetType(String), "")> _
   Public Property DataCheckMember() As String
        Get
            Return m_DataCheckMember
        End Get
        Set(ByVal Value As String)
            m_DataCheckMember = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property DataCheckValue() As Object
        Get
            Return m_DataCheckValue
        End Get
        Set(ByVal Value As Object)
            m_DataCheckValue = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(String), "")> _
   Public Property DataMember() As String
        Get
            Return m_DataMember
        End Get
        Set(ByVal Value As String)
            m_DataMember = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property DisplayMember() As String
        Get
            Return m_DisplayMember
        End Get
        Set(ByVal Value As String)
            m_DisplayMember = Value
        End Set
    End Property

    Public Property LinkDataMember() As String
        Get
            Return m_LinkDataMember
        End Get
        Set(ByVal Value As String)
            m_LinkDataMember = Value
        End Set
    End Property

    Public Property LinkMember() As String
        Get
            Return m_LinkMember
        End Get
        Set(ByVal Value As String)
            m_LinkMember = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property LinkRelatedMember() As String
        Get
            Return m_LinkRelatedMember
        End Get
        Set(ByVal Value As String)
            m_LinkRelatedMember = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property LinkWhereClause() As String
        Get
            Return m_LinkWhereClause
        End Get
        Set(ByVal Value As String)
            m_LinkWhereClause = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(String), "")> _
   Public Property OrderByClause() As String
        Get
            Return m_OrderByClause
        End Get
        Set(ByVal Value As String)
            m_OrderByClause = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property RelatedMember() As String
        Get
            Return m_RelatedMember
        End Get
        Set(ByVal Value As String)
            m_RelatedMember = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DefaultValue(GetType(Object), "")> _
   Public Property RelatedValue() As Object
        Get
            Return m_RelatedValue
        End Get
        Set(ByVal Value As Object)
            ' The new value is stored before Fill runs, so the query uses it, while Fill's
            ' AutoUpdate step still saves under m_SaveRelatedValue. Setting Nothing keeps the
            ' current list and does not reload.
            m_RelatedValue = Value
            If m_RelatedValue IsNot Nothing Then
                Fill()
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property RelatedValueMember() As String
        Get
            Return m_RelatedValueMember
        End Get
        Set(ByVal Value As String)
            m_RelatedValueMember = Value
        End Set
    End Property


    <System.ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property ValueMember() As String
        Get
            Return m_ValueMember
        End Get
        Set(ByVal Value As String)
            m_ValueMember = Value
        End Set
    End Property

    <ComponentModel.DefaultValue(GetType(String), "")> _
    Public Property WhereClause() As String
        Get
            Return m_WhereClause
        End Get
        Set(ByVal Value As String)
            m_WhereClause = Value
        End Set
    End Property

    Public Sub Fill()
        ' Without AutoUpdate, the new data simply replaces the grid and m_HasChanges keeps its
        ' value, since only Update clears it.
        If AutoUpdate AndAlso HasChanges() Then
            Update()
        End If

        ' Column order matters: the copy loop below reads value, display text and check by
        ' positions 0, 1 and 2.
        Dim CommandText As String = "select " & ValueMember & ", " & DisplayMember & ", "

        ' The comparison with "" is true only for a non-empty string; Nothing compares as empty.
        ' In link mode a row is checked when at least one link row joins its value to the related
        ' column. For example, LinkMember L, LinkDataMember LId, LinkRelatedMember RId,
        ' ValueMember Id and RelatedValueMember R.Id give case when(select count(1) from L where
        ' LId = Id and RId = R.Id) > 0 then 1 else 0 end.
        If LinkMember > "" Then
            CommandText &= "case when(select count(1) from " & LinkMember & " where " & LinkDataMember & " = " & ValueMember & " and " & LinkRelatedMember & " = " & RelatedValueMember & ") > 0 then 1 else 0 end"
        ElseIf DataCheckMember > "" Then
            ' With DataCheckMember Status and DataCheckValue 3, this gives case when Status = 3
            ' then 1 else 0 end, with the 3 written by DataConvert.Write. Without a
            ' DataCheckValue, the Status column is returned as it is.
            If DataCheckValue IsNot Nothing Then
                CommandText &= "case when " & DataCheckMember
                If DataCheckValue Is DBNull.Value Then
                    CommandText &= " is null"
                Else
                    CommandText &= " = " & Common.DataConvert.Write(DataCheckValue)
                End If
                CommandText &= " then 1 else 0 end"
            Else
                CommandText &= DataCheckMember
            End If
        Else
            ' With neither mode set, every row starts unchecked.
            CommandText &= "0"
        End If

        CommandText &= " as __Check from " & DataMember

        ' RelatedMember is added as a second table in the from list, so RelatedValueMember and the
        ' link subquery can name its columns.
        If RelatedMember > "" Then
            CommandText &= ", " & RelatedMember
        End If

        ' The related filter comes first and WhereClause is joined to it with and. When
        ' RelatedValue is Nothing, WhereClause alone forms the where part.
        If RelatedValue IsNot Nothing Then
            CommandText &= " where " & RelatedValueMember
            If RelatedValue Is DBNull.Value Then
                CommandText &= " is null"
            Else
                CommandText &= " = " & Common.DataConvert.Write(RelatedValue)
            End If
            If WhereClause > "" Then
                CommandText &= " and " & WhereClause
            End If
        ElseIf WhereClause > "" Then
            CommandText &= " where " & WhereClause
        End If

        If OrderByClause > "" Then
            CommandText &= " order by " & OrderByClause
        End If

        Dim ds As New DataSet
        ' The result is loaded into a table named after DataMember and read back by that same
        ' name.
        Common.DbCommand.Fill(ds, DataMember, CommandText, True)
        Dim dt As DataTable = ds.Tables(DataMember)

        If ds.Tables.Contains("__LinkList") Then
            ds.Tables.Remove("__LinkList")
        End If
        ' A fixed three-column table gives the grid the same column names (Check, Value, Name)
        ' whatever the source columns are called; Update reads Check and Value from it.
        Dim dt2 As New DataTable("__LinkList")
        dt2.Columns.Add("Check", GetType(Boolean))
        dt2.Columns.Add("Value", GetType(Object))
        dt2.Columns.Add("Name", GetType(String))

        Dim dr As DataRow
        For Each dr In dt.Rows
            Dim dr2 As DataRow = dt2.NewRow
            dr2("Value") = dr(0)
            dr2("Name") = dr(1)
            dr2("Check") = dr(2)
            dt2.Rows.Add(dr2)
        Next
        ds.Tables.Add(dt2)
        LinkGridEx.DataSource = ds
        ' Recorded only after the grid is bound, so Update refers to the related value whose rows
        ' are on screen.
        m_SaveRelatedValue = RelatedValue
    End Sub

    ''' <summary>
    ''' Set by any cell edit in the grid and cleared only by Update; Fill does not reset it.
    ''' </summary>
    Private m_HasChanges As Boolean = False

    ''' <summary>
    ''' Reports whether any grid cell was edited since the last successful Update; Fill consults it
    ''' when AutoUpdate is on.
    ''' </summary>
    Public Function HasChanges() As Boolean
        Return m_HasChanges
    End Function

    ''' <summary>
    ''' In link mode, all links of the saved related value are deleted and one is inserted per
    ''' checked row. In check-column mode, each listed row is updated by its value. The change flag is
    ''' cleared afterwards in every case except a failed delete or insert.
    ''' </summary>
    Public Sub Update()
        Dim CommandText As String = ""

        ' Link mode needs a list filled for a non-Nothing RelatedValue. Until then
        ' m_SaveRelatedValue is Nothing, and the check-column branch is tried instead.
        If LinkMember > "" AndAlso m_SaveRelatedValue IsNot Nothing Then
            Dim dt As DataTable = DirectCast(LinkGridEx.DataSource, DataSet).Tables("__LinkList")
            'Links löschen
            CommandText = "delete from " & LinkMember & " where " & LinkRelatedMember
            ' For example, LinkMember L, LinkRelatedMember RId and saved value 5 give delete from
            ' L where RId = 5, followed by and LinkWhereClause when that is set. LinkWhereClause
            ' narrows which links of that value are replaced.
            If m_SaveRelatedValue Is DBNull.Value Then
                CommandText &= " is null"
            Else
                CommandText &= " = " & Common.DataConvert.Write(m_SaveRelatedValue)
            End If
            If LinkWhereClause > "" Then
                CommandText &= " and " & LinkWhereClause
            End If
            ' A negative result counts as failure: nothing is inserted and the change flag stays
            ' set, so a later Update, or Fill with AutoUpdate, tries again.
            If Common.DbCommand.ExecuteNonQuery(CommandText, True) < 0 Then
                Exit Sub
            End If

            ' The loop moves the grid's current row, so the selection is saved here and restored
            ' after the loop.
            Dim savedSelectedIndex As Object = LinkGridEx.SelectedIndex
            Dim insertFailed As Boolean = False

            'hinzufügen
            LinkGridEx.MoveFirst()
            Dim i As Integer
            ' GetValue reads the current row, which MoveNext advances once per pass. A failed
            ' insert is remembered, but the remaining rows are still inserted.
            For i = 0 To LinkGridEx.RowCount - 1
                If Common.DataConvert.ReadBoolean(LinkGridEx.GetValue("Check")) Then
                    'Link hinzufügen
                    CommandText = "insert into " & LinkMember & " (" & LinkDataMember & ", " & LinkRelatedMember & ") values (" & Common.DataConvert.Write(LinkGridEx.GetValue("Value")) & ", "
                    ' For example, a checked row with Value 7 and saved value 5 gives insert into
                    ' L (LId, RId) values (7, 5), with both literals written by DataConvert.Write.
                    ' A DBNull saved value is written as null.
                    If m_SaveRelatedValue Is DBNull.Value Then
                        CommandText &= "null"
                    Else
                        CommandText &= Common.DataConvert.Write(m_SaveRelatedValue)
                    End If
                    CommandText &= ")"
                    If Common.DbCommand.ExecuteNonQuery(CommandText, True) < 0 Then
                        insertFailed = True
                    End If
                End If
                LinkGridEx.MoveNext()
            Next

            'Reselect
            LinkGridEx.SelectedIndex = savedSelectedIndex
            If insertFailed Then
                Exit Sub
            End If
        ElseIf DataCheckMember > "" Then
            ' Writes each listed row's box to its record by ValueMember: a checked row gets
            ' DataCheckValue, or 1 when none is set; an unchecked one gets 0 when none is set, else
            ' null, but only while it still holds DataCheckValue.
            Dim savedSelectedIndex As Object = LinkGridEx.SelectedIndex
            LinkGridEx.MoveFirst()
            For i As Integer = 0 To LinkGridEx.RowCount - 1
                Dim checked As Boolean = Common.DataConvert.ReadBoolean(LinkGridEx.GetValue("Check"))
                ' For example, with DataMember T, ValueMember Id, DataCheckMember Status and
                ' DataCheckValue 3, an unchecked row with Value 7 gives update T set Status = null
                ' where Id = 7 and Status = 3, which leaves rows with any other status untouched.
                CommandText = "update " & DataMember & " set " & DataCheckMember & " = "
                If DataCheckValue Is Nothing Then
                    CommandText &= Common.DataConvert.Write(checked)
                ElseIf checked Then
                    CommandText &= Common.DataConvert.Write(DataCheckValue)
                Else
                    CommandText &= "null"
                End If
                CommandText &= " where " & ValueMember & " = " & Common.DataConvert.Write(LinkGridEx.GetValue("Value"))
                If Not checked AndAlso DataCheckValue IsNot Nothing Then
                    CommandText &= " and " & DataCheckMember & " = " & Common.DataConvert.Write(DataCheckValue)
                End If
                ' The result is not checked, so one failing row does not stop the rows after it.
                Common.DbCommand.ExecuteNonQuery(CommandText, True)
                LinkGridEx.MoveNext()
            Next
            LinkGridEx.SelectedIndex = savedSelectedIndex
        End If
        m_HasChanges = False
    End Sub


    ''' <summary>
    ''' Any edit marks the list as changed, including a box toggled back to its original state.
    ''' </summary>
    Private Sub LinkGridEx_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles LinkGridEx.CellValueChanged
        m_HasChanges = True
    End Sub
End Class
