' Shows ST_MITARBEITER rows in a Janus GridEX grid and builds on a base grid class that supplies
' Change, CheckRights, Caller and the dialog and report plumbing. Berufsgruppe and Qualifikation
' act as optional filters. Setting Qualifikation also rebuilds the window title from both names.
' Fill passes both filters to the query together with the current user name and login time. Change
' lets users edit their own record and then clears EditRights for the duration of the base call.
' Layouts are stored under the form name, and printing opens a report viewer with the same user
' parameters.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Janus.Windows.GridEX

Public Class MitarbeiterGrid

    Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        GridControl = grdMitarbeiter
        ' Table name, column prefix and status column are handed to the base grid for its generic
        ' handling.
        TableName = "ST_MITARBEITER"
        TablePrefix = "MIT"
        StatusMember = "MIT_STATUS"

        ' Rights code needed to edit other records; Change empties it briefly around the base
        ' call.
        EditRights = "M"
    End Sub

    Private m_Berufsgruppe As Object = DBNull.Value
    Public Property Berufsgruppe As Object
        Get
            Return m_Berufsgruppe
        End Get
        Set(value As Object)
            m_Berufsgruppe = value
            ' A value whose text is "0" means no filter and is stored as DBNull, so Fill sends
            ' DBNull to @ber_id.
            If m_Berufsgruppe IsNot Nothing AndAlso m_Berufsgruppe.ToString = "0" Then
                m_Berufsgruppe = DBNull.Value
            End If
        End Set
    End Property

    Private m_Qualifikation As Object = DBNull.Value
    Public Property Qualifikation As Object
        Get
            Return m_Qualifikation
        End Get
        Set(value As Object)
            m_Qualifikation = value
            If m_Qualifikation IsNot Nothing AndAlso m_Qualifikation.ToString = "0" Then
                m_Qualifikation = DBNull.Value
            End If

            ' The title is rebuilt on every set: a selection prompt when a Caller exists,
            ' otherwise the plain list title.
            If Caller IsNot Nothing Then
                Text = "Mitarbeiter auswählen"
            Else
                Text = "Mitarbeiter"
            End If

            ' Berufsgruppe is read here, so it must be assigned before Qualifikation for its name
            ' to appear. For example, Berufsgruppe 3 and then Qualifikation 0 gives "Mitarbeiter:
            ' " plus BER_NAME, with no bracketed part.
            If Berufsgruppe IsNot DBNull.Value Then
                dtsBerufsgruppe.Clear()
                dbcBerufsgruppe.GetParameter("@id").ValueObject = Berufsgruppe
                dbcBerufsgruppe.Fill(dtsBerufsgruppe.DataSet)
                Text += ": " & dtsBerufsgruppe.GetString("BER_NAME")
            End If
            If Qualifikation IsNot DBNull.Value Then
                dtsQualifikation.Clear()
                dbcQualifikation.GetParameter("@id").ValueObject = Qualifikation
                dbcQualifikation.Fill(dtsQualifikation.DataSet)
                Text += " (" & dtsQualifikation.GetString("QUA_NAME") & ")"
            End If
        End Set
    End Property

    Public Overrides Function Change() As DialogResult

        ' Users may change their own record whatever EditRights says; everyone else needs the
        ' rights that CheckRights tests.
        If Not CheckMitarbeiterRights(SelectedIndex, True) Then
            Return DialogResult.Cancel
        End If

        ' Rights were already checked above, so EditRights is emptied for the base call and
        ' restored afterwards.
        Dim oldRights As String = EditRights
        EditRights = ""
        Dim dlgRes As DialogResult = MyBase.Change
        EditRights = oldRights
        Return dlgRes

    End Function

    Private Function CheckMitarbeiterRights(indexValue As Object, Optional showMessage As Boolean = True) As Boolean
        ' A positive numeric UserAlias is compared with the selected key, and a multi-part key
        ' uses its first element. For example, alias 12 and a selection of {12, ...} returns True.
        If CInt(DbConnection.UserAlias) > 0 Then
            Dim indexVal As Object
            If TypeOf indexValue Is Object() Then
                indexVal = CType(indexValue, Object())(0)
            Else
                indexVal = indexValue
            End If

            If CInt(DbConnection.UserAlias) = CInt(indexVal) Then
                Return True
            End If

        End If

        Return CheckRights(EditRights, True)

    End Function

    Public Overrides Sub Fill()
        ' Resource columns are shown only when WebSync is active and the grid is not open for
        ' selection.
        Dim showresource As Boolean = Database.Database.WebSyncActive AndAlso Caller Is Nothing
        grdMitarbeiter.RootTable.Columns("ResourceId").Visible = showresource
        grdMitarbeiter.RootTable.Columns("ResourceShortName").Visible = showresource
        grdMitarbeiter.RootTable.Columns("ResourceName").Visible = showresource

        Dim dstMitarbeiter As New DataSet

        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        ' Only the standalone list applies the per-user ShowDeleted setting; with a Caller,
        ' @deleted keeps whatever value it already had.
        If Caller Is Nothing Then
            If DbConnection.UserName > "" Then
                setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            End If
            setShowDeleted.Read()
            dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean
        End If
        dbcSelect.GetParameter("@ber_id").ValueObject = Berufsgruppe
        dbcSelect.GetParameter("@qua_id").ValueObject = Qualifikation
        dbcSelect.Fill(dstMitarbeiter)

        ' If the query reports errors, the grid keeps its previous DataSource.
        If Not dbcSelect.HasErrors Then
            grdMitarbeiter.DataSource = dstMitarbeiter
        End If
    End Sub

    Public Overrides Function GetDialog() As DialogBase
        Return New MitarbeiterDialog
    End Function

    Protected Overrides Function LoadLayout() As String
        ' Layouts are keyed by the form Name, the same key SaveLayout uses.
        Return DbLayout.LoadLayout(Name)
    End Function
    Public Overrides Sub OnPrintReport()
        Dim repGrid As New ReportGrid
        repGrid.ReportBereich = "Mitarbeiter"
        repGrid.Caller = Me
        ' Printing happens only when the report picker returns OK, using the chosen report name.
        If repGrid.ShowDialog = DialogResult.OK Then
            Print(repGrid.ReportName)
        End If
    End Sub
    Public Overrides Sub Print(Optional reportName As String = "")
        ' An empty name falls back to the default mitarbeiter.rpx report.
        If reportName = "" Then
            reportName = "mitarbeiter.rpx"
        End If

        With New ReportViewer
            .Text += " - Mitarbeiter"
            .ReportName = reportName
            ' Passes the same user name and login time that Fill sends to the query, with the
            ' login time as text.
            .Parameters.Add("@BEN_KURZ", DbConnection.UserName)
            .Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)

            .Show()
        End With

    End Sub
    Protected Overrides Sub SaveLayout(xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub
End Class
