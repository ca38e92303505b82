' Menu and timer handlers of the main window. The five view-menu items each invert their own
' Checked state and then call the matching Check routine, and most navigation items hand a fixed
' folder caption to FolderForm.SelectNode. The export handler asks two separate questions, one for
' patients and one for prescriptions. It pushes each selected record through a single reused
' dialog by setting IdValue, then calling LoadDialog, then UpdateInterface. The help and support
' items choose between a link dialog and a web page from the database AzureFlag and vServerFlag,
' and the SMS timer polls DbSms in the background.
Imports Priderex.TelteVex.Database
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config
Imports System.Windows.Forms.VisualStyles
Imports System.ComponentModel
Imports Serilog
Imports Serilog.Debugging

Partial Public Class MainForm
    Inherits Priderex.Control.FormBase

#Region "Eventhandler"

    ''' <summary>
    ''' The two questions are independent: answering No for patients still leads to the prescription
    ''' question, and each part runs only on Yes.
    ''' </summary>
    Private Sub menExport_Click(sender As Object, e As System.EventArgs) Handles menExport.Click

        'Fragen, ob Patienten exportiert werden sollen...
        Dim result As DialogResult = MessageBox.Show("Wollen Sie die Patienten exportieren?", "Export", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        'Wenn Patienten exportiert werden sollen...
        If result = Windows.Forms.DialogResult.Yes Then

            'Dialog anlegen...
            Dim PatientDialog As New PatientDialog

            'Patienten suchen...
            Dim dsPat As New Common.DbDataSet
            ' Only active patients linked through ST_PATIENT_MANDANT to an active mandant are
            ' loaded. A patient linked to two active mandants comes back as two rows and is
            ' therefore processed twice.
            DbCommand.Fill(dsPat.DataSet, "SELECT * FROM ST_PATIENT INNER JOIN ST_PATIENT_MANDANT ON PAT_ID = PMA_PAT_ID INNER JOIN ST_MANDANT ON PMA_MAN_ID = MAN_ID WHERE MAN_STATUS = 'A' AND PAT_STATUS = 'A'", False)

            'Gefundene Patienten prüfen...
            If dsPat.Rows.Count > 0 Then

                'Patienten durchlaufen, für jeden Patient den Dialog laden und die Werte aktualisieren...
                For Each rowPat As DataRow In dsPat.Rows
                    ' One dialog instance serves every row, so the ID must be set before
                    ' LoadDialog reloads that record's state and UpdateInterface runs on it.
                    PatientDialog.IdValue = rowPat("PAT_ID")
                    PatientDialog.LoadDialog()
                    PatientDialog.UpdateInterface()
                Next

            End If

        End If

        'Fragen, ob Aufträge exportiert werden sollen...
        result = MessageBox.Show("Wollen Sie die Verordnungen exportieren?", "Export", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        'Wenn Aufträge exportiert werden sollen...
        If result = Windows.Forms.DialogResult.Yes Then

            'Dialog anlegen...
            Dim AuftragDialog As New AuftragDialog

            'Aufträge suchen...
            Dim dsAuf As New Common.DbDataSet
            ' Active prescriptions of active mandants qualify if AUF_OFFEN is above zero or at
            ' least one non-deleted appointment starts after the database server's current time.
            ' For example, AUF_OFFEN = 0 with one future appointment is included, while AUF_OFFEN
            ' = 0 with only past appointments is skipped.
            Dim command As String = "SELECT * FROM ST_AUFTRAG INNER JOIN ST_MANDANT ON AUF_MAN_ID = MAN_ID WHERE MAN_STATUS = 'A' AND AUF_STATUS = 'A' AND (AUF_OFFEN > 0 OR EXISTS(SELECT * FROM ST_TERMIN WHERE TER_AUF_ID = AUF_ID AND TER_DELETED = 0 AND TER_BEGINN > GETDATE()))"
            DbCommand.Fill(dsAuf.DataSet, command, False)

            'Gefundene Aufträge prüfen...
            If dsAuf.Rows.Count > 0 Then

                'Aufträge durchlaufen, für jeden Auftrag den Dialog laden und die Werte aktualisieren...
                For Each rowAuf As DataRow In dsAuf.Rows
                    ' Same reuse pattern as the patient loop: the ID goes in first, then the
                    ' dialog is loaded and its interface updated for that prescription.
                    AuftragDialog.IdValue = rowAuf("AUF_ID")
                    AuftragDialog.LoadDialog()
                    AuftragDialog.UpdateInterface()
                    ' After the dialog round trip, DbTermin.UpdateAuftrag is called with the same
                    ' ID for every exported prescription.
                    Database.DbTermin.UpdateAuftrag(rowAuf("AUF_ID"))
                Next

            End If

        End If

    End Sub

    Private Sub menImportTheorg_Click(sender As Object, e As EventArgs) Handles menImportTheorg.Click

    End Sub

    Private Sub menBeenden_Click(sender As Object, e As System.EventArgs) Handles menBeenden.Click

        Me.Close()

    End Sub

    Private Sub menSymbolleiste_Click(sender As Object, e As EventArgs) Handles menSymbolleiste.Click

        ' Only the menu check mark is inverted here; showing or hiding the bar itself is left to
        ' CheckToolBar.
        menSymbolleiste.Checked = Not menSymbolleiste.Checked

        Call CheckToolBar()

    End Sub

    Private Sub menNavigationsleiste_Click(sender As Object, e As EventArgs) Handles menNavigationsleiste.Click

        ' Same toggle pattern, applied to the navigation bar through CheckNavigation.
        menNavigationsleiste.Checked = Not menNavigationsleiste.Checked

        Call CheckNavigation()

    End Sub

    Private Sub menSchnellzugriffsleiste_Click(sender As Object, e As EventArgs) Handles menSchnellzugriffsleiste.Click

        ' Same toggle pattern, applied to the quick-access bar through CheckButtonBar.
        menSchnellzugriffsleiste.Checked = Not menSchnellzugriffsleiste.Checked

        Call CheckButtonBar()

    End Sub

    Private Sub menOrdnerliste_Click(sender As Object, e As EventArgs) Handles menOrdnerliste.Click

        ' Same toggle pattern, applied to the folder list through CheckFolder.
        menOrdnerliste.Checked = Not menOrdnerliste.Checked

        Call CheckFolder()

    End Sub

    Private Sub menGeloeschte_Click(sender As Object, e As EventArgs) Handles menGeloeschte.Click

        ' Same toggle pattern, applied to deleted entries through CheckDeleted.
        menGeloeschte.Checked = Not menGeloeschte.Checked

        Call CheckDeleted()

    End Sub

    Private Sub menTermine_Click(sender As Object, e As System.EventArgs)

        FolderForm.SelectNode("Termine", Nothing)

    End Sub

    Private Sub menTerminliste_Click(sender As Object, e As System.EventArgs)

        ' A fresh modal list dialog is created on every click, so no state carries over between
        ' openings.
        Dim TerminlisteDialog As New TerminlisteDialog
        TerminlisteDialog.ShowDialog()

    End Sub

    Private Sub menSerien_Click(sender As Object, e As System.EventArgs)

        FolderForm.SelectNode("Serien", Nothing)

    End Sub

    Private Sub menEinstellungen_Click(sender As Object, e As EventArgs) Handles menEinstellungen.Click

        ' The False argument is passed on to ShowEinstellungen as given.
        Call ShowEinstellungen(False)

    End Sub

    Private Sub menBenutzer_Click(sender As Object, e As EventArgs) Handles menBenutzer.Click

        BenutzerGrid.ShowDialog()

    End Sub

    Private Sub menKalender_Click(sender As Object, e As EventArgs) Handles menKalender.Click

        FolderForm.SelectNode("Kalender", Nothing)

    End Sub

    Private Sub menAuftrag_Click(sender As Object, e As EventArgs) Handles menAuftrag.Click

        FolderForm.SelectNode("Verordnungen", Nothing)

    End Sub

    Private Sub menPatient_Click(sender As Object, e As EventArgs) Handles menPatient.Click

        FolderForm.SelectNode("Patienten", Nothing)

    End Sub

    Private Sub menGruppe_Click(sender As Object, e As EventArgs) Handles menGruppe.Click

        FolderForm.SelectNode("Gruppen", Nothing)

    End Sub

    Private Sub menKategorie_Click(sender As Object, e As EventArgs) Handles menKategorie.Click

        FolderForm.SelectNode("Kategorien", Nothing)

    End Sub

    Private Sub menMitarbeiter_Click(sender As Object, e As EventArgs) Handles menMitarbeiter.Click

        FolderForm.SelectNode("Mitarbeiter", Nothing)

    End Sub

    Private Sub menRaum_Click(sender As Object, e As EventArgs) Handles menRaum.Click

        FolderForm.SelectNode("Räume", Nothing)

    End Sub

    Private Sub menGeraet_Click(sender As Object, e As EventArgs) Handles menGeraet.Click

        FolderForm.SelectNode("Geräte", Nothing)

    End Sub

    Private Sub menBerufsgruppe_Click(sender As Object, e As EventArgs) Handles menBerufsgruppe.Click

        FolderForm.SelectNode("Berufsgruppen", Nothing)

    End Sub

    Private Sub menQualifikation_Click(sender As Object, e As EventArgs) Handles menQualifikation.Click

        FolderForm.SelectNode("Qualifikationen", Nothing)

    End Sub

    Private Sub menRaumgruppe_Click(sender As Object, e As EventArgs) Handles menRaumgruppe.Click

        FolderForm.SelectNode("Raumgruppen", Nothing)

    End Sub

    Private Sub menGeraetegruppe_Click(sender As Object, e As EventArgs) Handles menGeraetegruppe.Click

        FolderForm.SelectNode("Gerätegruppen", Nothing)

    End Sub

    Private Sub menLeistung_Click(sender As Object, e As EventArgs) Handles menLeistung.Click

        FolderForm.SelectNode("Leistungen", Nothing)

    End Sub

    Private Sub menLeistungsgruppe_Click(sender As Object, e As EventArgs) Handles menLeistungsgruppe.Click

        FolderForm.SelectNode("Leistungsgruppen", Nothing)

    End Sub

    Private Sub menTarif_Click(sender As Object, e As EventArgs) Handles menTarif.Click

        FolderForm.SelectNode("Tarife", Nothing)

    End Sub

    Private Sub menAuslastung_Click(sender As Object, e As EventArgs) Handles menAuslastung.Click

        Dim auslastungForm As New AuslastungForm
        ' The minimize button is removed before the form is shown modally.
        auslastungForm.MinimizeBox = False
        auslastungForm.ShowDialog()

    End Sub

    Private Sub menTerminsuche_Click(sender As Object, e As System.EventArgs)

        Call OpenSearchDialog()

    End Sub

    Private Sub menGruppenTerminsuche_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menGruppenTerminsuche.Click

        ' When a calendar view exists, the search runs inside it. Otherwise the main form checks
        ' the "T" right itself and opens the group search dialog only if that check passes.
        If Calendar IsNot Nothing Then
            'Wenn der Kalender angezeigt wird, den Dialog im Kalender anzeigen...
            Calendar.GroupSearch()
        Else
            'Wenn der Kalender nicht angezeigt wird, den Dialog im Main Form anzeigen...
            If CheckRights("T", True) = True Then
                With New GruppeTerminSearchDialog
                    .Datum = Now.Date
                    ' The start time is rounded up to the next full hour. At 14:35, Now.Hour + 1 =
                    ' 15, giving today 15:00. At 23:10, AddHours(24) gives tomorrow 00:00 while
                    ' Datum stays today.
                    .Beginn = Today.Date.AddHours(Now.Hour + 1)
                    .ShowDialog()
                End With
            End If
        End If

    End Sub

    Private Sub menTermineSuchen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menTerminSuche.Click

        Call OpenSearchDialog()

    End Sub

    ''' <summary>
    ''' Both appointment-search menu handlers call this routine, so they behave the same: they
    ''' delegate to the calendar if one exists, otherwise they run a rights check and open the
    ''' patient search dialog.
    ''' </summary>
    Private Sub OpenSearchDialog()

        If Calendar IsNot Nothing Then
            'Wenn der Kalender angezeigt wird, den Dialog im Kalender anzeigen...
            Calendar.SearchTermin()
        Else
            'Wenn der Kalender nicht angezeigt wird, den Dialog im Main Form anzeigen...
            If CheckRights("T", True) = True Then
                With New PatientTerminSearchDialog
                    .ShowDialog()
                End With
            End If
        End If

    End Sub

    Private Sub menInternet_Click(sender As Object, e As EventArgs) Handles menInternet.Click

    End Sub

    Private Sub menHandbuch_Click(sender As Object, e As EventArgs) Handles menHandbuch.Click

        ' Either flag equal to 1 selects the in-app link dialog; any other combination opens the
        ' manual page in the browser.
        If Database.Database.AzureFlag = 1 OrElse Database.Database.vServerFlag = 1 Then

            Dim dlg As Form = New HandbuchLinkDialog()
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.ShowDialog()

        Else

            OpenUrl("https://handbuch.hersteller.example/termine/")

        End If

    End Sub

    Private Sub menFernwartung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menFernwartung.Click

        Try
            ' TrimEnd drops a trailing backslash so the joined path never contains a double
            ' separator, whether or not StartupPath ends with one.
            Dim app As String = Application.StartupPath.TrimEnd("\"c) & "\pcvisit_Support_15_Kunden_Modul.exe"
            Dim proc As New Process

            ' A failed start raises a Win32Exception, which is handled below.
            Process.Start(app)

        Catch ex As Win32Exception
            ' do nothing if the user canceled
            If ex.NativeErrorCode <> &H4C7 Then
                ' Only the native error code marked in the comment above is swallowed; any other
                ' Win32Exception goes to the caller.
                Throw ex
            End If

        Catch ex As Exception
            ' Exceptions that are not Win32Exception are not handled here and are passed on.
            Throw ex
        End Try

    End Sub

    Private Sub menSupportWebsite_Click(sender As Object, e As EventArgs) Handles menSupportWebsite.Click

        ' Same flag test as the manual item, choosing between the support link dialog and the
        ' support web page.
        If Database.Database.AzureFlag = 1 OrElse Database.Database.vServerFlag = 1 Then

            Dim dlg As Form = New SupportLinkDialog()
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.ShowDialog()

        Else

            OpenUrl("https://support.hersteller.example/")

        End If

    End Sub

    Private Sub menInfo_Click(sender As Object, e As System.EventArgs) Handles menInfo.Click

        Dim dlg As New InfoDialog
        dlg.Show(True)

    End Sub

    Private Sub menOnlineUpdate_Click(sender As Object, e As EventArgs) Handles menOnlineUpdate.Click

        Dim updater As New Common.OnlineUpdate.Updater(False)

        ' The wait cursor covers the version check. The reset below is reached after either branch
        ' or after a handled InvalidOperationException.
        Cursor = Cursors.WaitCursor

        Try
            If updater.NewVersionAvailable(Application.ProductVersion) Then
                ShowUpdateInfoDialog(updater.VersionFile)
            Else
                ShowIsUpToDateMessage()
            End If
        Catch ex As InvalidOperationException
            ' Only InvalidOperationException is caught. Its message is shown as the error code,
            ' and the user is told to check the network settings.
            MessageBox.Show("Die automatische Updatesuche konnte nicht durchgeführt werden. Bitte kontrollieren Sie Ihre Netzwerkeinstellungen oder kontaktieren Sie den technischen Support unter 0123/45678-900." & vbCrLf & vbCrLf & String.Format("Fehlercode: {0}", ex.Message), "TelteVex", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Cursor = Cursors.Default

    End Sub

    Private Sub ShowIsUpToDateMessage()

        ' Version.Parse needs a well-formed version string. Only major, minor and build are shown,
        ' so the revision part of a four-part version is dropped.
        Dim ver As Version = Version.Parse(Application.ProductVersion)
        Dim noNewVersion As String = String.Format("{0}.{1}.{2}", ver.Major, ver.Minor, ver.Build)
        MessageBox.Show(String.Format("Die aktuelle Version {0} ist bereits installiert.", noNewVersion), "TelteVex", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub menUrlaub_Click(sender As Object, e As EventArgs) Handles menUrlaub.Click

        Dim dlg As New UrlaubTimeLineForm()
        ' Unlike the other dialogs in this file, the vacation timeline opens modeless with Show,
        ' so the main window stays usable while it is open.
        dlg.Show()

    End Sub

    Private Sub menSichern_Click(sender As Object, e As EventArgs) Handles menSichern.Click

        ' The backup routine receives this form as its argument.
        Database.Database.Backup(Me)

    End Sub

    ''' <summary>
    ''' This handler is an Async Sub, so an exception escaping it would not reach the timer.
    ''' Failures are therefore caught here, and the next tick retries.
    ''' </summary>
    Private Async Sub OnSmsTimerTick(sender As Object, e As EventArgs) Handles SmsTimer.Tick

        Try
            Await DbSms.GetTermineAsync()
        Catch
            'Auto-update kann fehlschlagen (connection etc). Wird im nächsten Intervall wieder aufgerufen
        End Try

    End Sub

#End Region

End Class
