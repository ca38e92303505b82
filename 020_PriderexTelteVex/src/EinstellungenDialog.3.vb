Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports System.Text

Partial Public Class EinstellungenDialog
    Inherits DialogBase

#Region "DataCommand"
    ''' <summary>
    ''' Fills every tab from the licence row, the DbSetting fields and the connection file; Update
    ''' writes the same values back, so a value loaded here needs its counterpart there, including
    ''' the inverted check boxes.
    ''' </summary>
    Public Overrides Sub LoadDialog()
        ' Allgemein: the licence row that IndexValue names; only name and text can be edited.
        dtsLizenz.Clear()
        ' dtsLizenz was cleared just before, so the three text fields read only the row that
        ' IndexValue selects and never keep the values of an earlier load.
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsLizenz.DataSet)
        txtName.Text = dtsLizenz.GetString("LIZ_NAME")
        txtKurz.Text = dtsLizenz.GetString("LIZ_KURZ")
        txtText.Text = dtsLizenz.GetString("LIZ_TEXT")
        numWegezeit.Value = setWegezeit.GetInteger
        ' Global/Timer holds milliseconds; the dialog shows seconds.
        numTimer.Value = setTimer.GetInteger \ 1000
        chkBackup.Checked = setBackup.GetBoolean
        chkOnlineUpdate.Checked = setOnlineUpdate.GetBoolean

        ' Öffnungszeiten: the baselines are set first, so the change handlers see no change.
        m_SaveBeginn = setBeginn.GetDateTime
        m_SaveEnde = setEnde.GetDateTime
        m_SaveTakt = setTakt.GetInteger
        m_Save5in2 = set5in2.GetBoolean
        ' Assigning the controls fires their change handlers; because the baselines already equal
        ' the new values, chk5In2ChangedHandler finds no difference and neither asks nor rebuilds
        ' the plan.
        dteBeginn.Value = m_SaveBeginn
        dteEnde.Value = m_SaveEnde
        numTakt.Value = m_SaveTakt
        chk5in2.Checked = m_Save5in2
        ' LoadPlan builds the grid from the begin, end, slot and 5in2 values, so it has to come
        ' after they are set.
        LoadPlan()

        ' Optionen
        chkAllowPast.Checked = Not setCheckPast.GetBoolean
        chkAllowFuture.Checked = Not setCheckFuture.GetBoolean
        chkAllowNotAvailable.Checked = Not setCheckWork.GetBoolean
        chkInit.Checked = setInit.GetBoolean
        numHorizont.Value = setHorizont.GetInteger
        numIntervall.Value = setIntervall.GetInteger
        ' Horizon and interval only apply with chkInit, so they are editable only while it is
        ' checked.
        numHorizont.Enabled = chkInit.Checked
        numIntervall.Enabled = chkInit.Checked
        chkAutoFillPatient.Checked = setAutoFillPatient.GetBoolean
        chkAutoFillAuftrag.Checked = setAutoFillAuftrag.GetBoolean
        chkConfirmDrag.Checked = setConfirmDrag.GetBoolean
        ' The card reader is set in the connection file, where MainForm.ReadCard reads it.
        For i As Integer = 1 To 8
            ' The ports are added as text so that the string read from the connection file can
            ' select its entry; a value outside 1 to 8 selects nothing.
            cboPort.Items.Add(i.ToString)
        Next
        ' ReadIni returns an empty text for a missing key, so an unconfigured reader shows an
        ' empty path.
        txtCtApi.Text = ReadIni("Versichertenkarte", "CT-API")
        cboPort.SelectedItem = ReadIni("Versichertenkarte", "Schnittstelle")

        ' Anzeige
        radTerminBenutzer.Checked = setCellMode.GetString = "Custom"
        ' Any stored cell mode other than "Custom", empty included, counts as the standard layout.
        radTerminStandard.Checked = Not radTerminBenutzer.Checked
        chkTerminNachname.Checked = setCellLastName.GetBoolean
        chkTerminVorname.Checked = setCellFirstName.GetBoolean
        chkTerminUhrzeit.Checked = setCellTime.GetBoolean
        chkTerminLeistung.Checked = setCellActivity.GetBoolean
        chkTerminText.Checked = setCellTerminText.GetBoolean
        chkTerminZahl.Checked = setCellTerminZahl.GetBoolean
        ' SetTerminControls enables the cell boxes only for the custom layout, and after the boxes
        ' are set so their checks survive while disabled.
        SetTerminControls()
        chkGruppe.Checked = setIconGruppe.GetBoolean
        chkSerie.Checked = setIconSerie.GetBoolean
        chkVorbereitung.Checked = setIconVorbereitung.GetBoolean
        chkGeschlecht.Checked = setIconMaennlich.GetBoolean
        chkZuzahlung.Checked = setIconZuzahlung.GetBoolean
        chkBesprechung.Checked = setIconBesprechung.GetBoolean
        chkInfo.Checked = setIconInfo.GetBoolean
        btnFarbeHausbesuch.BackColor = setHausbesuchColor.GetColor
        btnFarbeUrlaub.BackColor = setUrlaubColor.GetColor
        btnFarbeFeiertag.BackColor = setFeiertagColor.GetColor
        btnFarbePatientenkalender.BackColor = setPatientenkalenderColor.GetColor
        chkShowAbgesagt.Checked = setShowAbgesagt.GetBoolean
        chkShowAusgefallen.Checked = setShowAusgefallen.GetBoolean
        numZeitspalten.Value = setZeitspalten.GetInteger
        ' m_SaveZeitspalten keeps the loaded column count as the baseline of the column setting.
        m_SaveZeitspalten = numZeitspalten.Value
        chkTimeToolTip.Checked = setTimeToolTip.GetBoolean
        ' The box shows the opposite of setModal, as Update stores it.
        chkNotModal.Checked = Not setModal.GetBoolean

        ' Feiertage
        RefreshFeiertage()

        ' Drucken
        radStandard.Checked = setTerminzettelStandard.GetBoolean
        radDruckvorlage.Checked = Not radStandard.Checked
        txtTerminzettel.Text = setTerminzettel.GetString
        txtTerminliste.Text = setTerminliste.GetString
        ' Only the printer's name is shown for the slip; the full settings text stays in the
        ' connection file.
        lblTerminzettel.Text = GetPrinterName(ReadIni("Printer", "Terminzettel"))
        Dim Drucker As String = GetPrinterName(setPrinter.GetString)
        For Each Name As String In Printing.PrinterSettings.InstalledPrinters
            cboPrinter.Items.Add(Name)
        Next
        cboPrinter.SelectedItem = Drucker
        ' The warning shows when a printer is stored but is not among the installed ones, so
        ' SelectedItem found no entry; no stored printer gives no warning.
        lblPrinterWarning.Visible = Drucker > "" AndAlso cboPrinter.SelectedIndex < 0
        RefreshReport()

        ' E-Mail
        txtSMTPServer.Text = setMailServer.GetString
        numSmtpPort.Value = setMailPort.GetInteger
        chkSmtpSSL.Checked = setMailSSL.GetBoolean
        txtSmtpBenutzer.Text = setMailBenutzer.GetString
        txtSmtpPasswort.Text = setMailPasswort.GetString
        txtFrom.Text = setMailFrom.GetString
        txtCc.Text = setMailCC.GetString
        txtBcc.Text = setMailBCC.GetString
        txtSubject.Text = setMailSubject.GetString
        m_MailTemplate = setMailTemplate.GetString
        m_MailStencil = setMailStencil.GetString
        ' Only the label reports a template; its content stays in m_MailTemplate and m_MailStencil
        ' until Update writes them back unchanged.
        If m_MailTemplate > "" Then lblTemplateVorhanden.Text = "Vorlage vorhanden"

        ' SMS
        txtSmsUser.Text = m_SMSSettings.Benutzer
        txtSMSPassword.Text = m_SMSSettings.Passwort
        txtSMSClientNumber.Text = m_SMSSettings.Kundennummer
        ' ActivateSMS is called as if its event had fired, after the credentials are in their
        ' boxes.
        ActivateSMS(Me, EventArgs.Empty)
        chkSMSSingleAppointment.Checked = m_SMSSettings.Einzeltermin
        chkSMSGroupAppointment.Checked = m_SMSSettings.Gruppentermin
        txtSMSSender.Text = m_SMSSettings.Absender
        txtSMSText.Text = m_SMSSettings.Inhalt
        For i As Integer = 1 To 7
            cboSmsVorlauf.Items.Add(i.ToString)
        Next
        ' The lead days 1 to 7 are text entries, so Vorlauf.ToString selects the matching one; a
        ' stored value outside that range selects nothing.
        cboSmsVorlauf.SelectedItem = m_SMSSettings.Vorlauf.ToString

        ' Mandanten
        dbcMandant.GetParameter("@deleted").ValueObject = False
        ' Only practices that are neither deleted nor inactive are listed; on an error the grid
        ' keeps its previous data source.
        dbcMandant.GetParameter("@inactive").ValueObject = False
        Dim Ds As New DataSet
        dbcMandant.Fill(Ds)
        If Not dbcMandant.HasErrors Then
            grdMandant.DataSource = Ds
        End If
    End Sub

    ''' <summary>
    ''' Stops with False at the first failure, in the licence update or in the plan, before any
    ''' setting is written; once both succeed every setting is written and True is returned.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        ' Without IndexValue there is no licence row, and only the settings are saved.
        If IndexValue IsNot Nothing Then
            dbcUpdate.GetParameter("@name").Value = txtName.Text
            dbcUpdate.GetParameter("@text").Value = txtText.Text
            dbcUpdate.GetParameter("@id").ValueObject = IndexValue
            dbcUpdate.Execute()
            If dbcUpdate.HasErrors Then Return False
        End If
        If Not UpdatePlan() Then Return False

        ' Times are stored in the form of the settings' defaults, e.g. "01.01.1900 07:00:00".
        setBeginn.SetValue(New DateTime(1900, 1, 1, dteBeginn.Value.Hour, dteBeginn.Value.Minute, 0).ToString("dd.MM.yyyy HH:mm:ss"))
        setEnde.SetValue(New DateTime(1900, 1, 1, dteEnde.Value.Hour, dteEnde.Value.Minute, 0).ToString("dd.MM.yyyy HH:mm:ss"))
        setTakt.SetValue(numTakt.Value)
        set5in2.SetValue(chk5in2.Checked)
        setWegezeit.SetValue(numWegezeit.Value)
        ' numTimer shows seconds, so times 1000 gives milliseconds again; a stored 2500 is loaded
        ' as 2 by the integer division and saved back as 2000.
        setTimer.SetValue(numTimer.Value * 1000)
        setBackup.SetValue(chkBackup.Checked)
        setOnlineUpdate.SetValue(chkOnlineUpdate.Checked)

        setCheckPast.SetValue(Not chkAllowPast.Checked)
        setCheckFuture.SetValue(Not chkAllowFuture.Checked)
        setCheckWork.SetValue(Not chkAllowNotAvailable.Checked)
        setInit.SetValue(chkInit.Checked)
        setHorizont.SetValue(numHorizont.Value)
        setIntervall.SetValue(numIntervall.Value)
        setAutoFillPatient.SetValue(chkAutoFillPatient.Checked)
        setAutoFillAuftrag.SetValue(chkAutoFillAuftrag.Checked)
        setConfirmDrag.SetValue(chkConfirmDrag.Checked)
        WritePrivateProfileString("Versichertenkarte", "CT-API", txtCtApi.Text, Database.Database.GetConnectionFile)
        WritePrivateProfileString("Versichertenkarte", "Schnittstelle", cboPort.Text, Database.Database.GetConnectionFile)

        ' Colours are stored by their known-colour name, e.g. "Gray", which is the form
        ' DbSetting's default takes below.
        setGeoeffnetColor.SetValue(btnGeoeffnet.BackColor.ToKnownColor.ToString)
        setReserveColor.SetValue(btnReserve.BackColor.ToKnownColor.ToString)
        setGeschlossenColor.SetValue(btnGeschlossen.BackColor.ToKnownColor.ToString)
        ' The staff, room and device plans show the closed times under this name.
        Call New DbSetting("PraxisPlanStatusColor", "GESCHLOSSEN", "Gray").SetValue(btnGeschlossen.BackColor.ToKnownColor.ToString)
        setAbgesagtColor.SetValue(btnAbgesagt.BackColor.ToKnownColor.ToString)
        setAusgefallenColor.SetValue(btnAusgefallen.BackColor.ToKnownColor.ToString)
        setFreiColor.SetValue(btnFrei.BackColor.ToKnownColor.ToString)
        setReserviertColor.SetValue(btnReserviert.BackColor.ToKnownColor.ToString)
        setTerminiertColor.SetValue(btnTerminiert.BackColor.ToKnownColor.ToString)
        setWahrgenommenColor.SetValue(btnWahrgenommen.BackColor.ToKnownColor.ToString)
        setHausbesuchColor.SetValue(btnFarbeHausbesuch.BackColor.ToKnownColor.ToString)
        setUrlaubColor.SetValue(btnFarbeUrlaub.BackColor.ToKnownColor.ToString)
        setFeiertagColor.SetValue(btnFarbeFeiertag.BackColor.ToKnownColor.ToString)
        setPatientenkalenderColor.SetValue(btnFarbePatientenkalender.BackColor.ToKnownColor.ToString)

        setCellMode.SetValue(If(radTerminBenutzer.Checked, "Custom", "Standard"))
        setCellLastName.SetValue(chkTerminNachname.Checked)
        setCellFirstName.SetValue(chkTerminVorname.Checked)
        setCellTime.SetValue(chkTerminUhrzeit.Checked)
        setCellActivity.SetValue(chkTerminLeistung.Checked)
        setCellTerminText.SetValue(chkTerminText.Checked)
        setCellTerminZahl.SetValue(chkTerminZahl.Checked)
        ' One box stands for several calendar icons.
        setIconGruppe.SetValue(chkGruppe.Checked)
        setIconSerie.SetValue(chkSerie.Checked)
        setIconAusnahme.SetValue(chkSerie.Checked)
        setIconVorbereitung.SetValue(chkVorbereitung.Checked)
        setIconNachbereitung.SetValue(chkVorbereitung.Checked)
        setIconVornachbereitung.SetValue(chkVorbereitung.Checked)
        setIconMaennlich.SetValue(chkGeschlecht.Checked)
        setIconWeiblich.SetValue(chkGeschlecht.Checked)
        setIconZuzahlung.SetValue(chkZuzahlung.Checked)
        setIconBesprechung.SetValue(chkBesprechung.Checked)
        setIconInfo.SetValue(chkInfo.Checked)
        setShowAbgesagt.SetValue(chkShowAbgesagt.Checked)
        setShowAusgefallen.SetValue(chkShowAusgefallen.Checked)
        setZeitspalten.SetValue(numZeitspalten.Value)
        setTimeToolTip.SetValue(chkTimeToolTip.Checked)
        setModal.SetValue(Not chkNotModal.Checked)

        setTerminzettelStandard.SetValue(radStandard.Checked)
        setTerminzettel.SetValue(txtTerminzettel.Text)
        setTerminliste.SetValue(txtTerminliste.Text)
        ' The calendar printer is kept as CalendarForm reads it: the printer settings' text.
        If cboPrinter.SelectedIndex >= 0 Then
            ' PrinterSettings.ToString gives the "[PrinterSettings name Copies=..." text that
            ' GetPrinterName parses; with no printer selected the stored value is kept, so an
            ' uninstalled printer is not overwritten.
            setPrinter.SetValue(New Printing.PrinterSettings With {.PrinterName = cboPrinter.Text}.ToString)
        End If

        setMailServer.SetValue(txtSMTPServer.Text)
        setMailPort.SetValue(numSmtpPort.Value)
        setMailSSL.SetValue(chkSmtpSSL.Checked)
        setMailBenutzer.SetValue(txtSmtpBenutzer.Text)
        setMailPasswort.SetValue(txtSmtpPasswort.Text)
        setMailFrom.SetValue(txtFrom.Text)
        setMailCC.SetValue(txtCc.Text)
        setMailBCC.SetValue(txtBcc.Text)
        setMailSubject.SetValue(txtSubject.Text)
        setMailTemplate.SetValue(m_MailTemplate)
        setMailStencil.SetValue(m_MailStencil)

        m_SMSSettings.Benutzer = txtSmsUser.Text
        m_SMSSettings.Passwort = txtSMSPassword.Text
        m_SMSSettings.Kundennummer = txtSMSClientNumber.Text
        m_SMSSettings.Einzeltermin = chkSMSSingleAppointment.Checked
        m_SMSSettings.Gruppentermin = chkSMSGroupAppointment.Checked
        m_SMSSettings.Absender = txtSMSSender.Text
        m_SMSSettings.Inhalt = txtSMSText.Text
        ' ReadInteger turns the combo's text, "1" to "7", into the lead days.
        m_SMSSettings.Vorlauf = ReadInteger(cboSmsVorlauf.Text)
        ' In Azure mode the practice's settings go to the SMS service (with the lead time DbSms uses),
        ' which also makes DbSms read them again.
        DbSms.UpdateKunde(New SmsDb.DataAccess.Entities.Kunde With {.SMSBenutzer = txtSmsUser.Text, .SMSPasswort = txtSMSPassword.Text, .SMSKundennummer = txtSMSClientNumber.Text, .SMSEinzeltermin = chkSMSSingleAppointment.Checked, .SMSGruppentermin = chkSMSGroupAppointment.Checked, .SMSAbsender = txtSMSSender.Text, .SMSInhalt = txtSMSText.Text, .SMSVorlauf = m_SMSSettings.Vorlauf + 1})

        ' The user list is written only when it has changes of its own.
        If lstBenutzer.HasChanges Then
            lstBenutzer.Update()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the opening hours only when the grid was changed: the plan valid from the chosen
    ''' date is cleared and written again inside one transaction.
    ''' </summary>
    Private Function UpdatePlan() As Boolean
        ' An untouched grid writes nothing and counts as success, so the stored plan and its
        ' valid-from date stay as they are.
        If Not grdPlan.HasChanges Then Return True
        Dim Tabelle As DataTable = grdPlan.GetValues
        ' The transaction is opened, rolled back and committed through dbcInsertPlan, and the
        ' clear runs inside it before any insert; on any error the grid keeps its changes and
        ' Update stops with False.
        dbcInsertPlan.BeginTransaction()
        dbcClearPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClearPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClearPlan.GetParameter("@timestamp").ValueObject = calTimestamp.Value
        dbcClearPlan.Execute()
        If dbcClearPlan.HasErrors Then
            dbcInsertPlan.Rollback()
            Return False
        End If
        dbcInsertPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' One GUID, set before the loop, is shared by every row of this write.
        dbcInsertPlan.GetParameter("@guid").ValueObject = Guid.NewGuid
        dbcInsertPlan.GetParameter("@timestamp").ValueObject = calTimestamp.Value
        For Each Zeile As DataRow In Tabelle.Rows
            dbcInsertPlan.GetParameter("@wochentag").ValueObject = CInt(Zeile("PLA_WOCHENTAG"))
            dbcInsertPlan.GetParameter("@beginn").ValueObject = CDate(Zeile("PLA_BEGINN"))
            dbcInsertPlan.GetParameter("@ende").ValueObject = CDate(Zeile("PLA_ENDE"))
            Dim Wert As Integer = CInt(Zeile("PLA_WERT"))
            dbcInsertPlan.GetParameter("@wert").ValueObject = Wert
            ' The status text is the MandantPlanStatus member name of the value, e.g. GEOEFFNET; a
            ' value not defined in the enum is written as its digits.
            dbcInsertPlan.GetParameter("@status").Value = CType(Wert, MandantPlanStatus).ToString
            dbcInsertPlan.Execute()
            If dbcInsertPlan.HasErrors Then
                dbcInsertPlan.Rollback()
                Return False
            End If
        Next
        dbcInsertPlan.Commit()
        ' AcceptChanges clears HasChanges, so a second Update writes the plan no more, and
        ' m_Refill makes ClosingHandler refill the calendars instead of only refreshing them.
        grdPlan.AcceptChanges()
        m_Refill = True
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the grid from the current times and loads the stored plan into it; when ResetPlan
    ''' rejects the times nothing is loaded and the grid stays as it was.
    ''' </summary>
    Private Sub LoadPlan()
        If Not ResetPlan() Then Return
        dbcMandantPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcMandantPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Dim Ds As New DataSet
        dbcMandantPlan.Fill(Ds)
        If dbcMandantPlan.HasErrors Then Return
        grdPlan.DataSource = Ds
        ' The newest valid-from date of the practice plan (type 1 rows without a resource).
        Dim timestamp As Date = ReadDateTime(DbCommand.ExecuteScalar("select max(PLA_TIMESTAMP) from ST_PLAN where PLA_TYP = 1 and PLA_MIT_ID is null and PLA_RAU_ID is null and PLA_GER_ID is null and PLA_PAT_ID is null", True)).Date
        ' Comparing with Nothing compares with Date.MinValue. With a stored plan its date is shown
        ' and earlier days than today cannot be picked; without one, 1 January of this year is
        ' proposed.
        If timestamp > Nothing Then
            calTimestamp.Value = timestamp
            calTimestamp.MinValue = DateTime.Today
        Else
            calTimestamp.Value = New DateTime(Today.Year, 1, 1)
        End If
        calTimestamp.Required = False
        ' The valid-from date can be changed only once the grid has changes to save under it.
        calTimestamp.Enabled = grdPlan.HasChanges
    End Sub

    ''' <summary>
    ''' Rebuilds the plan grid from start, end and slot length. Fails when the end is not after
    ''' the start.
    ''' </summary>
    Private Function ResetPlan() As Boolean
        ' Only the time of day counts, and equal times fail too: 08:00 to 08:00 is rejected.
        If dteEnde.Value.TimeOfDay <= dteBeginn.Value.TimeOfDay Then
            MessageBox.Show("Das Ende muss nach dem Beginn liegen.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        grdPlan.Check5In2 = chk5in2.Checked
        ' Begin and end are put on 01.01.1900, the same base date under which Update stores them.
        grdPlan.Reset(New DateTime(1900, 1, 1, dteBeginn.Value.Hour, dteBeginn.Value.Minute, 0), New DateTime(1900, 1, 1, dteEnde.Value.Hour, dteEnde.Value.Minute, 0), numTakt.Value)
        PlanChangedHandler()
        Return True
    End Function

    Private Sub RefreshFeiertage()
        Dim Ds As New DataSet
        dbcLoadFeiertage.Fill(Ds)
        If Not dbcLoadFeiertage.HasErrors Then
            grdFeiertage.DataSource = Ds
        End If
    End Sub

    Private Sub RefreshReport()
        dbcReport.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcReport.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcReport.GetParameter("@deleted").ValueObject = False
        dbcReport.GetParameter("@inactive").ValueObject = Not chkReportActive.Checked
        Dim Ds As New DataSet
        dbcReport.Fill(Ds)
        If Not dbcReport.HasErrors Then
            grdReport.DataSource = Ds
        End If
    End Sub

    ''' <summary>
    ''' Values are read from the connection file into a 1000-character buffer; longer values come
    ''' back cut off.
    ''' </summary>
    Private Function ReadIni(ByVal section As String, ByVal key As String) As String
        Dim sb As New StringBuilder(1000)
        GetPrivateProfileString(section, key, "", sb, 1000, Database.Database.GetConnectionFile)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The printer name out of a printer settings' text (see PrintSettings.ParsePrinterSettings).
    ''' </summary>
    Private Shared Function GetPrinterName(ByVal settings As String) As String
        ' 17 is the length of "[PrinterSettings ". For "[PrinterSettings Laser 1 Copies=1 ..."
        ' start is 17 and i is 24, giving "Laser 1".
        Dim start As Integer = settings.IndexOf("[PrinterSettings ") + 17
        Dim i As Integer = settings.IndexOf(" Copies=")
        ' A missing " Copies=" gives -1, and an empty text gives start 16 and i -1; both return an
        ' empty name instead of letting Substring throw.
        If i < start Then Return ""
        Return settings.Substring(start, i - start)
    End Function

    Private Sub SetTerminControls()
        chkTerminNachname.Enabled = radTerminBenutzer.Checked
        chkTerminVorname.Enabled = radTerminBenutzer.Checked
        chkTerminUhrzeit.Enabled = radTerminBenutzer.Checked
        chkTerminLeistung.Enabled = radTerminBenutzer.Checked
        chkTerminText.Enabled = radTerminBenutzer.Checked
    End Sub
#End Region

#Region "DataValidation"
    ''' <summary>
    ''' The base checks run first. With no open minutes in the plan a visible check asks whether to
    ''' save anyway, while a silent check refuses outright.
    ''' </summary>
    Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
        If Not MyBase.Validate(showMessage) Then
            Return False
        End If
        ' Without any open time the calendars have nothing to show.
        If grdPlan.GetValueMinutes(MandantPlanStatus.GEOEFFNET) = 0 Then
            If showMessage Then
                If MessageBox.Show("Sie haben noch keine Öffnungszeiten eingegeben. Wollen Sie die Einstellungen dennoch speichern?",
                                   "Öffnungszeiten", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    tabEinstellungen.SelectedTab = tabZeit
                    Return False
                End If
            Else
                Return False
            End If
        End If
        Return True
    End Function
#End Region

#Region "DataHandler"
    ''' <summary>
    ''' A plan, slot or colour change set m_Refill and the calendars are refilled; otherwise
    ''' refreshing them is enough.
    ''' </summary>
    Private Sub ClosingHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Saved settings reach the open calendars once the dialog is gone.
        If DialogResult = Windows.Forms.DialogResult.OK AndAlso MainWindow IsNot Nothing Then
            If m_Refill Then
                MainWindow.RefillKalender()
            Else
                MainWindow.RefreshKalender()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on Leave, not on each change of the value, so stepping through values rebuilds the plan
    ''' once. Declining restores the old slot; accepting rebuilds through LoadPlan, which drops the
    ''' grid's unsaved edits.
    ''' </summary>
    Private Sub TaktChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles numTakt.Leave
        If numTakt.Value <> m_SaveTakt Then
            If grdPlan.HasChanges AndAlso MessageBox.Show(
                    "Durch die Änderung des Taktes gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf &
                    "Wollen Sie den Takt dennoch ändern?", Text,
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                ' Reset here raises no Leave, so the handler is not run again.
                numTakt.Value = m_SaveTakt
                Exit Sub
            End If
            m_SaveTakt = numTakt.Value
            m_Refill = True
            LoadPlan()
        End If
    End Sub

    Private Sub chk5In2ChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk5in2.CheckedChanged
        ' While 5in2 is on the slot length cannot be edited.
        numTakt.Enabled = Not chk5in2.Checked
        ' m_Initialized keeps the assignment in LoadDialog from asking or reloading.
        If m_Initialized AndAlso chk5in2.Checked <> m_Save5in2 Then
            If grdPlan.HasChanges AndAlso MessageBox.Show(
                    "Durch die Änderung des Taktes gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf &
                    "Wollen Sie den Takt dennoch ändern?", Text,
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                ' Resetting the box fires this handler again, but it then equals m_Save5in2 and
                ' nothing further happens.
                chk5in2.Checked = m_Save5in2
                Exit Sub
            End If
            m_Save5in2 = chk5in2.Checked
            m_Refill = True
            LoadPlan()
        End If
    End Sub

    Private Sub radTerminBenutzer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radTerminBenutzer.CheckedChanged
        SetTerminControls()
    End Sub

    ''' <summary>
    ''' Lets the user pick a colour for the button's status; it is stored by Update.
    ''' </summary>
    Private Function PickColor(ByVal button As Windows.Forms.Button) As Boolean
        ' Opens the colour dialog just below the button; only OK changes the colour, marks the
        ' dialog dirty and sets m_Refill, and the result tells the caller whether to recolour the
        ' grid.
        Dim Dia As New Priderex.Control.ColorDialog()
        Dia.TopMost = TopMost
        Dia.SelectedColor = button.BackColor
        Dia.StartPosition = FormStartPosition.Manual
        Dia.Location = button.Parent.PointToScreen(New Point(button.Left, button.Bottom))
        If Dia.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dirty = True
            button.BackColor = Dia.SelectedColor
            m_Refill = True
            Return True
        End If
        Return False
    End Function

    Private Sub btnGeoeffnet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGeoeffnet.Click
        ' The three plan status colours also recolour the grid's cells of that status, labelled
        ' with the radio button's caption.
        If PickColor(btnGeoeffnet) Then grdPlan.SetValue(MandantPlanStatus.GEOEFFNET, btnGeoeffnet.BackColor, radGeoeffnet.Text)
    End Sub

    Private Sub btnReserve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReserve.Click
        If PickColor(btnReserve) Then grdPlan.SetValue(MandantPlanStatus.RESERVE, btnReserve.BackColor, radReserve.Text)
    End Sub

    Private Sub btnGeschlossen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGeschlossen.Click
        If PickColor(btnGeschlossen) Then grdPlan.SetValue(MandantPlanStatus.GESCHLOSSEN, btnGeschlossen.BackColor, radGeschlossen.Text)
    End Sub

    Private Sub StatusColorClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAbgesagt.Click, btnAusgefallen.Click, btnFrei.Click, btnReserviert.Click, btnTerminiert.Click, btnWahrgenommen.Click, btnFarbeHausbesuch.Click, btnFarbeUrlaub.Click, btnFarbeFeiertag.Click, btnFarbePatientenkalender.Click
        ' The other colours are only kept on the button until Update stores them.
        PickColor(CType(sender, Windows.Forms.Button))
    End Sub

    Private Sub btnCalcFeiertage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCalcFeiertage.Click
        Dim frmFT As New FeiertageDialog
        frmFT.FeiertageDialogMode = FeiertageDialog.DIALOGMODE.AutomatischeBerechnung
        ' Staff times are refreshed only after OK, while the holiday list is reloaded whatever the
        ' dialog's result.
        If frmFT.ShowDialog() = DialogResult.OK Then
            RefreshMitarbeiterZeit()
        End If
        RefreshFeiertage()
    End Sub

    Private Sub btnKartenleser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKartenleser.Click
        ofdKartenleser.Filter = "CT-API-Bibliothek (*.dll)|*.dll|Alle Dateien (*.*)|*.*"
        ofdKartenleser.FileName = txtCtApi.Text
        If ofdKartenleser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtCtApi.Text = ofdKartenleser.FileName
            Dirty = True
        End If
    End Sub

    Private Sub btnTerminzettel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTerminzettel.Click
        Dim Dia As New ReportGrid
        Dia.ReportBereich = "Terminzettel"
        Dia.Caller = Me
        ' Only a chosen layout name is taken, and choosing one for the slip also switches to the
        ' layout option.
        If Dia.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Dia.ReportName > "" Then
            txtTerminzettel.Text = Dia.ReportName
            radDruckvorlage.Checked = True
            Dirty = True
        End If
    End Sub

    Private Sub btnTerminliste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTerminliste.Click
        Dim Dia As New ReportGrid
        Dia.ReportBereich = "Termine"
        Dia.Caller = Me
        If Dia.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Dia.ReportName > "" Then
            txtTerminliste.Text = Dia.ReportName
            Dirty = True
        End If
    End Sub

    ''' <summary>
    ''' The appointment slip's printer is kept in the connection file, where TerminPrintDialog
    ''' reads it.
    ''' </summary>
    Private Sub btnTerminzettelDrucker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTerminzettelDrucker.Click
        Dim Dia As New PrintDialog()
        Dia.UseEXDialog = True
        ' The dialog starts from the printer shown, when one is set.
        Dim Drucker As String = lblTerminzettel.Text
        If Drucker > "" Then Dia.PrinterSettings.PrinterName = Drucker
        If Dia.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim File As String = Database.Database.GetConnectionFile
            ' Printer and page settings go to the connection file, and the page settings are also
            ' stored in setTerminzettelPage.
            WritePrivateProfileString("Printer", "Terminzettel", Dia.PrinterSettings.ToString, File)
            WritePrivateProfileString("Printer", "Terminzettel_Page", Dia.PrinterSettings.DefaultPageSettings.ToString, File)
            setTerminzettelPage.SetValue(Dia.PrinterSettings.DefaultPageSettings.ToString)
            lblTerminzettel.Text = Dia.PrinterSettings.PrinterName
        End If
    End Sub

    Private Sub cboPrinter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPrinter.SelectedIndexChanged
        lblPrinterWarning.Visible = False
        ' Only a choice made by the user marks the dialog dirty; SelectedItem set in LoadDialog
        ' happens without focus.
        If m_Initialized AndAlso cboPrinter.Focused Then Dirty = True
    End Sub

    Private Sub grdReport_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdReport.SelectionChanged
        ' Activating is offered only for a layout whose status is not already "A".
        btnActivateReport.Enabled = ReadString(grdReport.GetValue("REP_STATUS")) <> "A"
    End Sub

    Private Sub chkReportActive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReportActive.CheckedChanged
        ' The list is reloaded only when the box differs from the value it was last filled for,
        ' and never during loading.
        If m_Initialized AndAlso chkReportActive.Checked <> m_SaveReportActive Then
            m_SaveReportActive = chkReportActive.Checked
            RefreshReport()
        End If
    End Sub

    Private Sub btnImportReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImportReport.Click
        Dim Dia As New ReportImportDialog
        If Dia.ShowDialog() = Windows.Forms.DialogResult.OK Then
            RefreshReport()
        End If
    End Sub

    Private Sub btnChangeReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeReport.Click
        ' Without a selected layout there is nothing to edit.
        If grdReport.GetValue("REP_ID") Is Nothing Then Return
        Dim Dia As New ReportDialog
        Dia.IdValue = grdReport.GetValue("REP_ID")
        If Dia.ShowDialog() = Windows.Forms.DialogResult.OK Then
            RefreshReport()
        End If
    End Sub

    ''' <summary>
    ''' Makes the selected layout the one used under its name; the other versions of that name
    ''' become inactive.
    ''' </summary>
    Private Sub btnActivateReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnActivateReport.Click
        If grdReport.GetValue("REP_ID") Is Nothing Then Return
        dbcUpdateReportActive.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdateReportActive.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdateReportActive.GetParameter("@id").ValueObject = grdReport.GetValue("REP_ID")
        dbcUpdateReportActive.Execute()
        RefreshReport()
    End Sub

    Private Sub btnDeleteReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteReport.Click
        Dim Id As Object = grdReport.GetValue("REP_ID")
        If Id Is Nothing Then Return
        Dim Name As String = ReadString(grdReport.GetValue("REP_NAME"))
        Dim Abfrage As New DbDataSet
        dbcCheckReport.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcCheckReport.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheckReport.GetParameter("@id").ValueObject = Id
        dbcCheckReport.Fill(Abfrage.DataSet)
        ' dbcCheckReport does not show its own errors. An error means the layout is still in use,
        ' and ResultText names where.
        If dbcCheckReport.HasErrors Then
            ' ResultText from the check's result names where the layout is still used.
            MessageBox.Show("Die Druckvorlage """ & Name & """ wird noch in " & Abfrage.GetString("ResultText") &
                            " verwendet und kann daher nicht gelöscht werden.", "Druckvorlage löschen",
                            MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return
        End If
        ' The confirmation defaults to No, so Enter keeps the layout.
        If MessageBox.Show("Wollen Sie die Druckvorlage """ & Name & """ löschen?", "Druckvorlage löschen",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
            Return
        End If
        dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = Id
        dbcDelete.Execute()
        ' The list is reloaded after the delete whatever its outcome.
        RefreshReport()
    End Sub
#End Region

End Class
