' Lists the services stored in ST_LEISTUNG in a grid, either as a standalone window or as a picker
' for a Caller. Fill loads rows through dbcSelect and can narrow them with a filter string. When
' the table is empty, Fill may offer an import and then query again. Select only hands back a row
' once it is configured and has a positive duration; otherwise it offers to edit that row.
' ShowDialog hides the toolbar or six columns depending on Caller, and the grid layout is saved
' and loaded per form name through DbLayout.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Public Class LeistungGrid
    ''' <summary>
    ''' Empty means no filtering; otherwise it holds LEI_KURZ codes, each wrapped in pipes, such as
    ''' "|A|C|".
    ''' </summary>
    Private mFilter As String = String.Empty
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.GridControl = grdLeistung
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.TableName = "ST_LEISTUNG"
        Me.TablePrefix = "LEI"
        Me.StatusMember = "LEI_STATUS"
        Me.EditRights = "K"
    End Sub

	Public Property Filter() As String
        Get
            Return mFilter
        End Get
        Set(ByVal Value As String)
            ' Any filtered list is read-only because the edit buttons are disabled. The new value
            ' only takes effect on the next Fill.
            btnChange.Enabled = False
            btnDelete.Enabled = False
            btnInsert.Enabled = False
            mFilter = Value
        End Set

    End Property

    Public Overrides Sub Fill()
        Dim imported As Boolean = False
        ' Runs at most two data passes. An empty first pass sets imported, so the second pass
        ' accepts its result even when it is empty. A query error exits without assigning a
        ' DataSource.
        Do
            Dim dbsLeistung As New DbDataSet
            dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            ' The show-deleted setting is only read in standalone mode, keyed per user when a user
            ' name exists. With a Caller, @deleted keeps whatever value it already holds.
            If Caller Is Nothing Then
                If DbConnection.UserName > "" Then setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
                setShowDeleted.Read()
                dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean
            End If
            dbcSelect.Fill(dbsLeistung.DataSet)
            If dbcSelect.HasErrors Then Exit Do
            If dbsLeistung.Rows.Count > 0 OrElse imported Then
                If mFilter > String.Empty Then
                    ' Walks backwards so that removing a row does not shift rows not yet visited.
                    ' With filter "|A|C|", a row with code "B" is searched as "|B|" and removed.
                    ' The pipes stop "A" from matching inside "AB".
                    For ii As Integer = dbsLeistung.Rows.Count To 1 Step -1
                        Dim row As DataRow = dbsLeistung.Rows(ii - 1)
                        If InStr(mFilter, "|" & row("LEI_KURZ").ToString & "|") = 0 Then
                            dbsLeistung.Rows.Remove(row)
                        End If
                    Next
                End If
                grdLeistung.DataSource = dbsLeistung.DataSet
                Exit Sub
            Else
                imported = True
                ' The import dialog appears only if the import setting is true. Either way, the
                ' loop queries again.
                setImport.Read()
                If setImport.GetBoolean Then
                    Dim dlgImport As New LeistungImportDialog
                    dlgImport.TopMost = Me.TopMost
                    dlgImport.ShowDialog()

                End If
            End If
        Loop
    End Sub

    Public Overrides Function GetDialog() As Priderex.Control.DialogBase
        Return New LeistungDialog
    End Function

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Public Overrides Function [Select]() As Object
        Dim previousIndex As Object = Me.SelectedIndex
        ' Preparation and follow-up services skip the configuration check.
        If Not DataConvert.ReadBoolean(grdLeistung.GetValue("LEI_VORBEREITUNG")) AndAlso Not DataConvert.ReadBoolean(grdLeistung.GetValue("LEI_NACHBEREITUNG")) Then
            ' Adds the three reference IDs, counting NULL as 0. A total of 0 here means the
            ' service counts as unconfigured.
            If DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT ISNULL(LEI_BER_ID, 0) + ISNULL(LEI_RGR_ID, 0) + ISNULL(LEI_GGR_ID, 0) FROM ST_LEISTUNG WHERE LEI_ID = " & DataConvert.ReadInteger(grdLeistung.GetValue("LEI_ID")).ToString, False)) = 0 Then
                If MessageBox.Show("Die Leistung ist noch nicht konfiguriert." & ControlChars.NewLine &
                      "Klicken Sie auf OK, um die Leistung jetzt zu bearbeiten.",
                      Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                    ' Puts back the row that was selected on entry, so OnChange edits that row.
                    ' Returning Nothing tells the caller nothing was chosen.
                    Me.SelectedIndex = previousIndex
                    OnChange()
                End If
                Return Nothing
            End If
        End If
        If DataConvert.ReadInteger(grdLeistung.GetValue("LEI_DAUER")) > 0 Then
            Return Me.SelectedIndex
        Else
            If MessageBox.Show("Die Dauer der Leistung ist 0. Bitte geben Sie die Dauer ein, bevor Sie die Leistung in " & Config.Config.Auftrag.P1 & " oder Leistungsgruppen verwenden." & ControlChars.NewLine &
                  "Klicken Sie auf OK, um die Leistung jetzt zu bearbeiten.",
                  Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                Me.SelectedIndex = previousIndex
                OnChange()
            End If
            Return Nothing
        End If

    End Function
    Public Overrides Sub OnPrintReport()
        Dim dlgReport As New ReportGrid
        dlgReport.ReportBereich = "Leistungen"
        dlgReport.Caller = Me
        If dlgReport.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Print(dlgReport.ReportName)
        End If
        dlgReport.Dispose()
    End Sub
    Public Overrides Sub Print(Optional ByVal reportName As String = "")
        ' Falls back to the default report file when none is given.
        If reportName = "" Then reportName = "leistungen.rpx"
        Dim Viewer As New ReportViewer
        With Viewer
            .Text &= " - Leistungen"
            .ReportName = reportName
            ' Passes the same user and login time that Fill sends as @ben_kurz and @anm_zeit.
            .Parameters.Add("@BEN_KURZ", DbConnection.UserName)
            .Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)
            .Show()
        End With
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    Public Overrides Function ShowDialog() As System.Windows.Forms.DialogResult
        CheckButtons()
        If Caller Is Nothing Then
            panBar.Visible = True
            btnSelect.Visible = False
        Else
            ' In picker mode, dyn adds up the widths of the six columns that get hidden, and the
            ' form shrinks by that amount. For example, with Width 900, dyn 400 and minimum 600,
            ' the result 500 falls short. LEI_NAME then widens by 100 to take the space the
            ' minimum size keeps.
            Dim dyn As Integer = 0
            dyn += grdLeistung.RootTable.Columns("LEI_VORBEREITUNG").Width
            dyn += grdLeistung.RootTable.Columns("LEI_NACHBEREITUNG").Width
            dyn += grdLeistung.RootTable.Columns("LEI_EINMALIG").Width
            dyn += grdLeistung.RootTable.Columns("LEI_HAUSBESUCH").Width
            dyn += grdLeistung.RootTable.Columns("LEI_PREIS").Width
            dyn += grdLeistung.RootTable.Columns("LEI_INTERNET").Width
            grdLeistung.RootTable.Columns("LEI_VORBEREITUNG").Visible = False
            grdLeistung.RootTable.Columns("LEI_NACHBEREITUNG").Visible = False
            grdLeistung.RootTable.Columns("LEI_EINMALIG").Visible = False
            grdLeistung.RootTable.Columns("LEI_HAUSBESUCH").Visible = False
            grdLeistung.RootTable.Columns("LEI_PREIS").Visible = False
            grdLeistung.RootTable.Columns("LEI_INTERNET").Visible = False
            If (Me.Width - dyn) < Me.MinimumSize.Width Then
                Dim addwidth As Integer = Me.MinimumSize.Width - (Me.Width - dyn)
                grdLeistung.RootTable.Columns("LEI_NAME").Width += addwidth
            End If
            Me.Width -= dyn
        End If
        Me.Refresh()
        Return MyBase.ShowDialog()
    End Function

End Class
