' Handles the events of a settings dialog. It deletes, imports and adds holidays through
' FeiertageDialog, then re-runs a per-employee time initialisation for every active employee. It
' also loads a mail template and its companion .cfg file into m_MailTemplate and m_MailStencil,
' keeps the client grid, the opening-plan grid and its begin and end pickers in step, enables SMS
' controls, and opens the web API sync configuration. The begin and end handlers use m_SaveBeginn
' and m_SaveEnde as the last accepted values and restore them whenever a change is refused. The
' sync handler reuses the worker and credentials kept in MainModule.
Imports Priderex.Common
Imports Priderex.Control
Imports System.Data

Imports System.Text
Imports System.IO
Imports WebApiSyncClient

Partial Public Class EinstellungenDialog
    Inherits DialogBase

#Region " Member "

#End Region

    ''' <summary>
    ''' Handles a single selected record and a multi-selection on separate paths, and both ask for
    ''' confirmation with No as the default button.
    ''' </summary>
    Private Sub btnDeleteFeiertage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteFeiertage.Click
        Dim id As Integer
        Dim pos As Object

        ' Checking RowType.Record keeps group and header rows from being treated as holidays.
        If grdFeiertage.SelectedItems.Count = 1 AndAlso grdFeiertage.SelectedItems(0).RowType = Janus.Windows.GridEX.RowType.Record Then


            If MessageBox.Show("Wollen Sie den ausgewählten Feiertag löschen?", "Feiertag löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                id = DataConvert.ReadInteger(grdFeiertage.SelectedIndex)
                Dim frmFT As New FeiertageDialog
                frmFT.FeiertageDialogMode = FeiertageDialog.DIALOGMODE.NoShow
                frmFT.IdValue = id
                ' Stepping forward before the delete stores the index of the following row in pos,
                ' and that index is selected again after the reload if any rows remain.
                grdFeiertage.MoveNext()
                pos = grdFeiertage.SelectedIndex

                If frmFT.DeleteHoliday(id) Then
                    RefreshMitarbeiterZeit()
                    RefreshFeiertage()
                    If grdFeiertage.RowCount > 0 Then
                        grdFeiertage.SelectedIndex = pos
                    End If
                Else
                    ' When DeleteHoliday reports failure, this step undoes the earlier MoveNext,
                    ' and neither the employee times nor the list are refreshed.
                    grdFeiertage.MovePrevious()
                    Exit Sub
                End If

            End If
        ElseIf grdFeiertage.SelectedItems.Count > 1 Then
            If MessageBox.Show("Wollen Sie die ausgewählten Feiertage löschen?", "Feiertage löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim id_pos As Integer
                ' fixPos starts at the current row and drops to the lowest position among the
                ' selected records. For example, with current row 5 and selected positions 5 and
                ' 2, fixPos becomes 2; with 4 rows it stays at 2, and with 2 rows the cursor goes
                ' to the last row, 1.
                Dim fixPos As Integer = grdFeiertage.Row

                For Each itm As Janus.Windows.GridEX.GridEXSelectedItem In grdFeiertage.SelectedItems
                    ' A new dialog is created for each item and the result of DeleteHoliday is not
                    ' checked, so one failing item does not stop the remaining deletions.
                    Dim frmFT As New FeiertageDialog
                    If itm.RowType = Janus.Windows.GridEX.RowType.Record Then
                        ' The multi-select path reads the key from the TFE_ID cell of each
                        ' selected row.
                        id_pos = DataConvert.ReadInteger(itm.GetRow().Cells("TFE_ID").Value)
                        If itm.Position < fixPos Then
                            fixPos = itm.Position
                        End If
                        frmFT.IdValue = id_pos
                        frmFT.DeleteHoliday(id_pos)
                    End If
                Next
                If grdFeiertage.RowCount > fixPos Then
                    grdFeiertage.Row = fixPos
                Else
                    grdFeiertage.Row = grdFeiertage.RowCount - 1
                End If

                RefreshMitarbeiterZeit()
                RefreshFeiertage()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Employee times are recomputed only when the import dialog returns OK, but the holiday list
    ''' is reloaded after every close, including a cancel.
    ''' </summary>
    Private Sub btnImportFeiertage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImportFeiertage.Click
        Dim frmFT As FeiertageDialog

        frmFT = New FeiertageDialog
        With frmFT
            .FeiertageDialogMode = FeiertageDialog.DIALOGMODE.XMLImport
        End With

        If frmFT.ShowDialog() = DialogResult.OK Then
            RefreshMitarbeiterZeit()
        End If

        RefreshFeiertage()
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the import handler: recompute on OK, always reload the list.
    ''' </summary>
    Private Sub btnNewFeiertag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewFeiertag.Click
        Dim frmFT As FeiertageDialog

        frmFT = New FeiertageDialog
        With frmFT
            .FeiertageDialogMode = FeiertageDialog.DIALOGMODE.NeuerFeiertag
        End With

        If frmFT.ShowDialog() = DialogResult.OK Then
            RefreshMitarbeiterZeit()
        End If
        RefreshFeiertage()
    End Sub

    Private Sub RefreshMitarbeiterZeit()
        Dim ds As New DbDataSet
        Dim dc As DbCommand
        Dim dp As DbParameter
        Dim Mit_ID As Integer

        DbCommand.Fill(ds.DataSet, "select * from ST_MITARBEITER where MIT_STATUS = 'A'", True)

        If Not ds.Rows Is Nothing Then
            For Each dr As DataRow In ds.Rows
                Mit_ID = DataConvert.ReadInteger(dr("MIT_ID"))
                If Mit_ID > 0 Then
                    dc = New DbCommand("PRC_INIT_MITARBEITER_ZEIT")
                    dc.CommandType = CommandType.StoredProcedure
                    ' HasResult is False because the procedure is run only for its effect and no
                    ' result set is read.
                    dc.HasResult = False
                    dc.Name = "dbcInitZeit"
                    dp = New DbParameter("@mit_id", GetType(Integer))
                    dp.ValueObject = Mit_ID
                    dc.Parameters.Add(dp)
                    dc.Execute()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A template needs two files: the chosen text file and a file with the same name and a .cfg
    ''' extension. Neither field changes unless both files exist.
    ''' </summary>
    Private Sub btnDurchsuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDurchsuchen.Click
        Dim pfad As String = ""
        Dim cfg As String = ""
        Dim bError As Boolean
        Dim error_msg As String = ""
        Dim html(0) As String
        Dim html_cfg(0) As String
        Dim idx As Integer = 0
        With ofdVorlage
            .Filter = "Mail-Vorlagen (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
            .FilterIndex = 1
        End With
        If ofdVorlage.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            pfad = ofdVorlage.FileName
            ' For example, C:\Vorlagen\mail.txt is paired with C:\Vorlagen\mail.cfg.
            cfg = Path.ChangeExtension(pfad, ".cfg")
            If File.Exists(pfad) Then
                If File.Exists(cfg) Then
                    Dim sb As New StringBuilder
                    Dim sr As New StreamReader(New FileStream(pfad, FileMode.Open), System.Text.Encoding.Default)
                    Dim line As String = ""
                    line = sr.ReadLine()
                    ' The test line > "" is False both at end of file, where ReadLine returns
                    ' Nothing, and at an empty line, so reading stops at the first blank line.
                    Do While line > ""

                        ' The array grows by one element per line read. Because html was declared
                        ' with one element, a file whose first line is empty still yields a single
                        ' empty line.
                        ReDim Preserve html(idx)
                        html(idx) = line

                        idx += 1
                        line = sr.ReadLine()
                    Loop
                    sr.Close()

                    'CFG

                    idx = 0
                    ' The same reader variable and the same counter, reset to 0, are reused for
                    ' the .cfg file.
                    sr = New StreamReader(New FileStream(cfg, FileMode.Open), System.Text.Encoding.Default)
                    line = sr.ReadLine()
                    Do While line > ""

                        ReDim Preserve html_cfg(idx)
                        html_cfg(idx) = line

                        idx += 1
                        line = sr.ReadLine()
                    Loop
                    sr.Close()
                Else
                    bError = True
                    error_msg = "Zugehörige Konfigurationsdatei (" & cfg & ") konnte nicht gefunden werden."
                End If
            Else
                bError = True
                error_msg = "Datei konnte nicht gefunden werden."
            End If

            If Not bError Then
                ' The rich text box joins the line array into a single string through Lines and
                ' then Text. The .cfg content goes to m_MailStencil first, and the box is cleared
                ' before the template lines are loaded for m_MailTemplate.
                rtfTemplate.Lines = html_cfg
                m_MailStencil = rtfTemplate.Text

                rtfTemplate.Clear()
                rtfTemplate.Lines = html
                m_MailTemplate = rtfTemplate.Text

                lblTemplateVorhanden.Text = "Vorlage vorhanden"
            Else
                MessageBox.Show(error_msg, "Vorlage wählen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selecting a client shows its folder and filters the user list to that client's MAN_ID.
    ''' </summary>
    Private Sub grdMandant_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdMandant.SelectionChanged
        lblOrdner.Text = DataConvert.ReadString(grdMandant.GetValue("MAN_ORDNER"))
        lstBenutzer.RelatedValue = grdMandant.GetValue("MAN_ID")
    End Sub

    ''' <summary>
    ''' Any edit in the plan grid makes the timestamp field enabled and mandatory.
    ''' </summary>
    Private Sub PlanChangedHandler() Handles grdPlan.ValuesChanged
        calTimestamp.Enabled = True
        calTimestamp.Required = True
    End Sub

    ''' <summary>
    ''' The check runs when focus leaves the picker. Unsaved plan edits need confirmation because
    ''' ResetPlan rebuilds the plan. If the user declines or ResetPlan returns False, the last
    ''' accepted begin value is put back.
    ''' </summary>
    Private Sub dteBeginn_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dteBeginn.Leave
        If (dteBeginn.Value <> m_SaveBeginn) Then
            If grdPlan.HasChanges Then
                If MessageBox.Show("Durch die Änderung des Beginns gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & "Wollen Sie den Beginn dennoch ändern?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    dteBeginn.Value = m_SaveBeginn
                    Exit Sub
                End If
            End If
            If ResetPlan() Then
                m_SaveBeginn = dteBeginn.Value
            Else
                dteBeginn.Value = m_SaveBeginn
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the begin handler, using m_SaveEnde for the end date.
    ''' </summary>
    Private Sub dteEnde_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dteEnde.Leave
        If (dteEnde.Value <> m_SaveEnde) Then
            If grdPlan.HasChanges Then
                If MessageBox.Show("Durch die Änderung des Endes gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & "Wollen Sie das Ende dennoch ändern?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    dteEnde.Value = m_SaveEnde
                    Exit Sub
                End If
            End If
            If ResetPlan() Then
                m_SaveEnde = dteEnde.Value
            Else
                dteEnde.Value = m_SaveEnde
            End If
        End If
    End Sub

    ''' <summary>
    ''' The handler does not test Checked, so grdPlan.NewValue is set to this status on every change
    ''' of this button, in either direction.
    ''' </summary>
    Private Sub radGeoeffnet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radGeoeffnet.CheckedChanged
        grdPlan.NewValue = Database.MandantPlanStatus.GEOEFFNET
    End Sub

    Private Sub radGeschlossen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radGeschlossen.CheckedChanged
        grdPlan.NewValue = Database.MandantPlanStatus.GESCHLOSSEN
    End Sub

    Private Sub radReserve_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radReserve.CheckedChanged
        grdPlan.NewValue = Database.MandantPlanStatus.RESERVE
    End Sub

    ''' <summary>
    ''' Horizon and interval can be edited only while chkInit is checked.
    ''' </summary>
    Private Sub chkInit_CheckedChanged(sender As Object, e As EventArgs) Handles chkInit.CheckedChanged
        numHorizont.Enabled = chkInit.Checked
        numIntervall.Enabled = chkInit.Checked
    End Sub

    ''' <summary>
    ''' The SMS options are enabled only when user, client number and password are all non-empty;
    ''' &gt; String.Empty is True for any non-empty text.
    ''' </summary>
    Private Sub ActivateSMS(sender As Object, e As EventArgs) Handles txtSMSClientNumber.TextChanged, txtSMSPassword.TextChanged, txtSmsUser.TextChanged
        If txtSmsUser.Text > String.Empty And txtSMSPassword.Text > String.Empty And txtSMSClientNumber.Text > String.Empty Then
            chkSMSGroupAppointment.Enabled = True
            chkSMSSingleAppointment.Enabled = True
            txtSMSSender.Enabled = True
            txtSMSText.Enabled = True
            cboSmsVorlauf.Enabled = True

            lblSMSSingle.Enabled = True
            Label5.Enabled = True
            Label7.Enabled = True
            Label8.Enabled = True
            lblVorlauf.Enabled = True
        Else
            chkSMSGroupAppointment.Enabled = False
            chkSMSSingleAppointment.Enabled = False
            txtSMSSender.Enabled = False
            txtSMSText.Enabled = False
            cboSmsVorlauf.Enabled = False

            lblSMSSingle.Enabled = False
            Label5.Enabled = False
            Label7.Enabled = False
            Label8.Enabled = False
            lblVorlauf.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Opens the sync configuration dialog centred on this dialog and hands it the current login,
    ''' which is built from DbConnection, together with the shared credentials, worker and settings
    ''' from MainModule.
    ''' </summary>
    Private Sub webApiConfigDialogBtn_Click(sender As Object, e As EventArgs) Handles btnWebApiSync.Click

        Dim dlg = New WebApiSyncClient.ConfigDialog
        dlg.StartPosition = FormStartPosition.Manual
        dlg.Location = GetCenter()
        dlg.TopMost = False
        dlg.Anmeldung = New Global.TelteVex.DataAccess.Entities.Anmeldung() With {.Id = CInt(DbConnection.LoginKey), .BenutzerKurz = DbConnection.UserName, .Zeit = DbConnection.LoginTime}
        dlg.Credentials = MainModule.Credentials
        dlg.Worker = MainModule.SyncWorker
        dlg.IsConsoleVisible = MainModule.IsConsoleVisible
        dlg.TestInterval = MainModule.TestInterval

        ' With no existing worker, the console is shown and a new SyncWorker is built from the
        ' default connection. If PrepareConnect throws, the worker is dropped, the console is
        ' hidden, the error is shown and logged, and the dialog is not opened.
        If dlg.Worker Is Nothing Then
            ShowConsoleWindow()
            dlg.Worker = New SyncWorker(DbCommand.DefaultConnection.DataSource, DbCommand.DefaultConnection.InitialCatalog, DbCommand.DefaultConnection.UserId, DbCommand.DefaultConnection.Password, XmlInterface.IniFileName, dlg.Credentials, MainModule.IsConsoleVisible, MainModule.AutomapAuftrag, MainModule.TestInterval)
            Try
                dlg.Worker.PrepareConnect()
            Catch ex As Exception
                dlg.Worker = Nothing
                HideConsoleWindow()

                MessageBox.Show("Die Konfiguration der TERMINHELD Schnittstelle hat einen Fehler verursacht. " & vbCrLf &
                                "Bitte starten Sie TelteVex neu. Sollte das Problem weiter bestehen," & " wenden Sie sich bitte an unseren Support unter 0123/45678-900.",
                                "TERMINHELD Schnittstelle",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)

                WebApiSyncClient.EventWriter.Write("TERMINHELD Schnittstelle Konfiguration öffnen: " & ex.ToString())
                Exit Sub
            End Try
        End If

        ' On OK the credentials are stored back and sync is started or stopped according to
        ' Active. On cancel, sync is stopped only if the dialog is inactive; otherwise it is left
        ' as it was.
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            MainModule.Credentials = dlg.Credentials
            If dlg.Active Then
                MainModule.StartWebApiSync(True)
            Else
                MainModule.StopWebApiSync()
            End If
        Else
            If Not dlg.Active Then
                MainModule.StopWebApiSync()
            End If
        End If
    End Sub
End Class
