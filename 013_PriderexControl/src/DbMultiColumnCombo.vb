Imports System.ComponentModel
Imports Priderex.Common
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls

''' <summary>
''' Alternative zum Janus.Windows.GridEx.EditControls.MultiColumnCombo, um Datenbankabfragen abzusetzen
''' </summary>
Public Class DbMultiColumnCombo : Inherits MultiColumnComboBase

  ''' <summary>
  ''' Abfrage, die die Daten liefert
  ''' </summary>
  Private m_Command As DbCommand

  ''' <summary>
  ''' Deaktivieren, wenn die Liste leer ist
  ''' </summary>
  Private m_DisableWhenNull As Boolean = True

  ''' <summary>
  ''' Text, der angezeigt wird, wenn kein Datensatz existiert
  ''' </summary>
  Private m_EmptyText As String

  ''' <summary>
  ''' ImageList
  ''' </summary>
  Private m_ImageList As ImageList

  ''' <summary>
  ''' Zeigt an, ob ein leerer Eintrag zugelassen wird
  ''' </summary>
  Private m_Nullable As Boolean

  ''' <summary>
  ''' Text, der angezeigt wird, wenn das Feld leer ist
  ''' </summary>
  Private m_NullText As String

  ''' <summary>
  ''' Wert, der einem nicht gesetzten Feld entspricht
  ''' </summary>
  Private m_NullValue As Object

  ''' <summary>
  ''' ressourcen freigeben
  ''' </summary>
  Protected Overrides Sub Dispose(disposing As Boolean)
    If disposing Then
      MyBase.DataSource = Nothing
      If m_ImageList IsNot Nothing Then m_ImageList.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  ''' <summary>
  ''' Datenbankabfrage
  ''' </summary>
  <TypeConverter(GetType(DbCommandConverter))>
  <DefaultValue(GetType(DbCommand), "")>
  Public Overridable Property Command() As DbCommand
    Get
      Command = m_Command
    End Get
    Set(Value As DbCommand)
      m_Command = Value
    End Set
  End Property

  ''' <summary>
  ''' Maskieren, wenn nichts in der Liste steht
  ''' </summary>
  <DefaultValue(GetType(Boolean), "True")>
  Public Overridable Property DisableWhenNull() As Boolean
    Get
      DisableWhenNull = m_DisableWhenNull
    End Get
    Set(Value As Boolean)
      m_DisableWhenNull = Value
    End Set
  End Property

  ''' <summary>
  ''' Name der Tabellenspalte, die angezeigt werden soll
  ''' </summary>
  <DefaultValue(GetType(String), Nothing)>
  Public Shadows Property DisplayMember1() As String
    Get
      ' These members pass straight to the base. Unlike DbComboBox, no table prefix is added.
      DisplayMember1 = MyBase.DisplayMember
    End Get
    Set(Value As String)
      MyBase.DisplayMember = Value
    End Set
  End Property

  ''' <summary>
  ''' Test, der angezeigt wird, wenn keine Einträge in der Combobox enthalten sind
  ''' </summary>
  <DefaultValue(GetType(String), Nothing)>
  Public Overridable Property EmptyText() As String
    Get
      EmptyText = m_EmptyText
    End Get
    Set(Value As String)
      m_EmptyText = Value
    End Set
  End Property

  ''' <summary>
  ''' Gibt an, ob das Control leer sein darf.
  ''' </summary>
  ''' <value>True, wenn es leer sein darf,
  '''         sonst False</value>
  <DefaultValue(GetType(Boolean), "False")>
  Public Overridable Property Nullable() As Boolean
    Get
      Return m_Nullable
    End Get
    Set(Value As Boolean)
      m_Nullable = Value
    End Set
  End Property

  ''' <summary>
  ''' Text, der angezeigt wird, wenn das Combo leer ist
  ''' </summary>
  <DefaultValue(GetType(String), Nothing)>
  Public Overridable Property NullText() As String
    Get
      NullText = m_NullText
    End Get
    Set(Value As String)
      m_NullText = Value
    End Set
  End Property

  ''' <summary>
  ''' Wert, der einem nicht gesetzten Feld entspricht
  ''' </summary>
  <DefaultValue(GetType(Object), Nothing)>
  <Browsable(False)>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable Property NullValue() As Object
    Get
      ' Without a set NullValue, DBNull.Value is returned, so the getter never yields Nothing.
      If m_NullValue IsNot Nothing Then
        NullValue = m_NullValue
      Else
        NullValue = DBNull.Value
      End If
    End Get
    Set(Value As Object)
      m_NullValue = Value
    End Set
  End Property

  ''' <summary>
  ''' Ausgewählter Wert
  ''' </summary>
  <DefaultValue(GetType(Object), "")>
  <Browsable(False)>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overrides Property Value() As Object
    Get
      ' In DropDownList style with no selected row, the value is DBNull whether or not Nullable
      ' is set.
      If (ComboStyle = ComboStyle.DropDownList) AndAlso (SelectedIndex < 0) Then
        Value = DBNull.Value
        Exit Property
      End If
      If Nullable Then
        ' The match is by text, so a real row printing the same as NullValue also reads back as
        ' DBNull.
        If MyBase.Value Is Nothing OrElse MyBase.Value.ToString() = Me.NullValue.ToString() Then
          Value = DBNull.Value
          Exit Property
        End If
      End If
      Value = MyBase.Value
    End Get
    Set(Value As Object)
      ' With Nullable, DBNull.Value selects the row that holds NullValue.
      If Nullable AndAlso Value Is DBNull.Value Then
        MyBase.Value = NullValue
        Exit Property
      End If
      MyBase.Value = Value
    End Set
  End Property

  ''' <summary>
  ''' Name der Tabellenspalte, die den Wert enthält
  ''' </summary>
  <DefaultValue(GetType(String), Nothing)>
  Public Shadows Property ValueMember1() As String
    Get
      ValueMember1 = MyBase.ValueMember
    End Get
    Set(Value As String)
      MyBase.ValueMember = Value
    End Set
  End Property

  ''' <summary>
  ''' Löchrt alle Zeilen aus der Liste
  ''' </summary>
  Public Overridable Sub Clear()
    Dim data As New DataSet
    Dim Table As New DataTable

    'Wertfeld festlegen
    If Me.DataMember <= "" AndAlso Command IsNot Nothing AndAlso Command.TableName > "" Then Me.DataMember = Command.TableName

    If Me.DataMember > "" Then
      Table = New DataTable(Me.DataMember)
    Else
      Table = New DataTable
    End If

    If DisableWhenNull Then Me.Enabled = False

    'Spalten zufügen
    For Each Column As GridEXColumn In Me.DropDownList.Columns
      ' The empty table takes the key and type of each drop-down column, so it matches the grid
      ' layout.
      Table.Columns.Add(New DataColumn(Column.Key, Column.Type))
    Next

    'Leereneinträge ermitteln
    Dim Row As DataRow = Table.NewRow
    Row.Item(Me.ValueMember) = Me.NullValue
    Try
      ' The value column must be among the grid columns. The display column may be missing, in
      ' which case it is added as a string column and the assignment is retried.
      Row.Item(Me.DisplayMember) = Me.NullText
    Catch
      Table.Columns.Add(New DataColumn(Me.DisplayMember))
      Row.Item(Me.DisplayMember) = Me.NullText
    End Try

    'Leereneintrag einfügen
    Table.Rows.InsertAt(Row, 0)

    'Datentabelle einfügen
    data.Tables.Add(Table)
    Me.DataSource = data

    'Wertfeld festlegen
    If Me.Nullable Then Me.SelectFirst()
  End Sub

  ''' <summary>
  ''' überprüft, ob ein Wert in der Liste enthalten ist
  ''' </summary>
  Public Overridable Function Contains(value As Object) As Boolean
    ' Nothing never matches. With the default NullValue the empty row prints as "", so
    ' Contains("") is True once that row exists.
    If value Is Nothing Then Return False

    Dim tbl As DataTable = GetDataTable()
    If tbl Is Nothing Then Return False
    For Each row As DataRow In tbl.Rows()
      If row.Item(Me.ValueMember) IsNot Nothing AndAlso row.Item(Me.ValueMember).ToString = value.ToString Then Return True
    Next
    Return False
  End Function

  ''' <summary>
  ''' Fügt den Listeneinträgen die Zeilen aus der Datenbank zu
  ''' </summary>
  Public Overridable Sub Fill()

    Dim data As DataSet
    If (Command IsNot Nothing) Then
      data = New DataSet()
      Command.Fill(data)
      If Command.HasErrors Then Exit Sub
    Else
      ' Without a Command, the current DataSet is processed again instead of running a query.
      data = CType(Me.DataSource, DataSet)
    End If
    If data Is Nothing Then Exit Sub

    'Tabellenname ermitteln
    If Me.DataMember <= "" AndAlso Command IsNot Nothing AndAlso Command.TableName > "" Then Me.DataMember = Command.TableName

    'Leereneinträge ermitteln
    Dim EmptyText As String = ""
    ' The text starts as "", so the empty row never gets Nothing as its display text.
    If Me.NullText > "" Then EmptyText = Me.NullText

    'Uri-Tabelle festlegen
    Dim DataTable As DataTable
    If Me.DataMember > "" Then
      DataTable = data.Tables(Me.DataMember)
    Else
      DataTable = data.Tables(0)
    End If

    If DisableWhenNull Then Me.Enabled = DataTable.Rows.Count > 0
    ' EmptyText replaces the text only when it is not empty.
    If Not Me.Enabled AndAlso Me.EmptyText > "" Then EmptyText = Me.EmptyText

    'Leeren Eintrag einfügen
    If Me.Nullable OrElse DataTable.Rows.Count = 0 Then

      ' Rows.Contains searches the primary key, so this guard against a second empty row on a
      ' repeated Fill only applies when the table has one.
      If DataTable.PrimaryKey.Length = 0 OrElse Not DataTable.Rows.Contains(Me.NullValue) Then
        Dim row As DataRow = DataTable.NewRow
        row.Item(Me.ValueMember) = Me.NullValue
        row.Item(Me.DisplayMember) = EmptyText
        DataTable.Rows.InsertAt(row, 0)
      End If

    End If

    'Bilder zuordnen
    Try
      ' The image list is rebuilt on every Fill.
      If m_ImageList IsNot Nothing Then m_ImageList.Dispose()
      m_ImageList = Nothing
      'Bildspalten finden
      Dim ImageKeys As New ArrayList
      For Each Column As GridEXColumn In Me.DropDownList.Columns
        If Column.ColumnType = ColumnType.Image Then ImageKeys.Add(Column.Key)
      Next

      If ImageKeys.Count > 0 Then
        'Imagelist anlegen
        m_ImageList = New ImageList()

        'Bilder zuweisen
        Dim Image As Image
        For Each Row As DataRow In DataTable.Rows()
          For Each Key As String In ImageKeys
            ' Each decoded picture is replaced in its cell by its list index as text. For
            ' example, the third picture becomes "2". Cells that decode to Nothing keep their
            ' text.
            Image = DataConvert.StringToImage(DataConvert.ReadString(Row.Item(Key)))
            If Image IsNot Nothing Then
              m_ImageList.Images.Add(Image)
              Row.Item(Key) = CStr(m_ImageList.Images.Count - 1)
            End If
          Next
        Next

        'Ereignis anhängen
        RemoveHandler Me.DropDownList.LoadingRow, New RowLoadEventHandler(AddressOf Me.LoadingRowHandler)
        AddHandler Me.DropDownList.LoadingRow, New RowLoadEventHandler(AddressOf Me.LoadingRowHandler)

      End If
    Catch
    End Try

    'Tabelle zufügen
    Me.DataSource = data

    'Wertfeld festlegen
    If Me.Nullable Then Me.SelectFirst()
  End Sub

  ''' <summary>
  ''' Tabelle, aus der das Combo seine Einträge bezieht
  ''' </summary>
  Protected Function GetDataTable() As DataTable
    If MyBase.DataSource Is Nothing OrElse _
       Not ((TypeOf MyBase.DataSource Is DataSet) OrElse (TypeOf MyBase.DataSource Is DataTable)) Then Return Nothing

    'Datentabelle ermitteln
    Dim tbl As DataTable
    If TypeOf MyBase.DataSource Is DataSet Then
      Dim data As DataSet = CType(MyBase.DataSource, DataSet)
      If Me.DataMember > "" Then
        tbl = data.Tables(Me.DataMember)
      Else
        tbl = data.Tables(0)
      End If
    Else
      tbl = CType(MyBase.DataSource, DataTable)
    End If
    Return tbl
  End Function

  ''' <summary>
  ''' gibt die angegebene spalte zurück
  ''' </summary>
  Public Overridable Function GetValue(columnIndex As Integer) As Object
    If TypeOf MyBase.SelectedItem Is DataRowView Then
      ' A selected DataRowView is read directly. Otherwise the first row whose value text
      ' matches is used.
      Return DirectCast(MyBase.SelectedItem, DataRowView).Row(columnIndex)
    ElseIf Me.Value Is Nothing OrElse Value Is DBNull.Value Then
      Return Nothing
    Else
      Dim tbl As DataTable = GetDataTable()
      If tbl Is Nothing Then Return Nothing
      For Each row As DataRow In tbl.Rows
        If row.Item(Me.ValueMember) IsNot Nothing AndAlso row.Item(Me.ValueMember).ToString = Value.ToString Then Return row(columnIndex)
      Next
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' gibt die angegebene spalte zurück
  ''' </summary>
  Public Overridable Function GetValue(columnName As String) As Object
    If TypeOf MyBase.SelectedItem Is DataRowView Then
      Return DirectCast(MyBase.SelectedItem, DataRowView).Row(columnName)
    ElseIf Me.Value Is Nothing OrElse Value Is DBNull.Value Then
      Return Nothing
    Else
      Dim tbl As DataTable = GetDataTable()
      If tbl Is Nothing Then Return Nothing
      For Each row As DataRow In tbl.Rows
        If row.Item(Me.ValueMember) IsNot Nothing AndAlso row.Item(Me.ValueMember).ToString = Value.ToString Then Return row(columnName)
      Next
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' gibt true zurück, wenn die eingabe nicht abgeschlossen ist
  ''' </summary>
  Public Overrides Function IsIncomplete() As Boolean
    ' Any value other than DBNull counts as complete.
    If Value IsNot DBNull.Value Then
      Return False
    End If

    ' A DBNull value counts as complete only if Nullable is set and the text is blank or shows
    ' the placeholder valid for the current enabled state.
    If Me.Nullable AndAlso (Me.Text = "" OrElse (Me.Enabled AndAlso Me.Text = Me.NullText) OrElse (Not Me.Enabled AndAlso (Me.Text = Me.EmptyText OrElse Me.Text = Me.NullText))) Then
      Return False
    End If

    Return True
  End Function

  ''' <summary>
  ''' weist den Bildzellen der Zeile die Bilder zu
  ''' </summary>
  Public Overridable Sub LoadingRowHandler(sender As Object, e As RowLoadEventArgs)
    For Each Cell As GridEXCell In e.Row.Cells()
      If Cell.Column.ColumnType = ColumnType.Image Then
        Try
          Dim Key As String = DataConvert.ReadString(CType(e.Row.DataRow, DataRowView).Item(Cell.Column.Key))
          ' The key is the index written by Fill. A non-numeric or out-of-range key leaves the
          ' cell without a picture.
          If Key > "" Then Cell.Image = m_ImageList.Images(CInt(Key))
        Catch
        End Try
      End If
    Next

  End Sub

  Private Sub ClickHandler(sender As Object, e As EventArgs) Handles Me.Click
    ' A click removes the NullText placeholder so typing starts in an empty box.
    If Me.Text = Me.NullText Then Me.Text = ""
  End Sub

End Class
