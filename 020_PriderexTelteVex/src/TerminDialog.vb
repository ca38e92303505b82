Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

''' <summary>
''' Edits one appointment (ST_TERMIN): date, begin, duration, staff, room, device, status, home
''' visit, video treatment, SMS reminder and text. Patient, group and service are shown as booked.
''' The change goes through the conflict and times checks of the calendar, then PRC_UPDATE_TERMIN.
''' Callers: the calendar's "Bearbeiten", TerminGrid, TerminTask, the patient and order dialogs.
''' </summary>
Public Class TerminDialog
    Inherits DialogBase

    ''' <summary>
    ''' Set only in SerieClickHandler and put back to DBNull there when the save is not accepted, so
    ''' a caller reading it gets a series id only for a saved appointment.
    ''' </summary>
    Private m_Serie As Object = DBNull.Value
    Private m_AllowSerie As Boolean = True
    Private m_PromptOnSeries As Boolean = False
    Private m_ShowTermine As Boolean = False
    ''' <summary>
    ''' Created in Update only for an appointment of several parts; this dialog never shows it, the
    ''' caller does.
    ''' </summary>
    Private m_ShowTermineDialog As TerminInfoDialog = Nothing

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.StartControl = calBeginn
    End Sub

#Region "Properties"

    ''' <summary>
    ''' TER_SER_ID once the user chose "Serie bearbeiten"; DBNull otherwise. The caller then opens
    ''' the series dialog for it.
    ''' </summary>
    Public ReadOnly Property Serie() As Object
        Get
            Return m_Serie
        End Get
    End Property

    ''' <summary>
    ''' False hides "Serie bearbeiten", for callers that cannot open the series dialog afterwards.
    ''' </summary>
    Public Property AllowSerie() As Boolean
        Get
            Return m_AllowSerie
        End Get
        Set(ByVal value As Boolean)
            m_AllowSerie = value
        End Set
    End Property

    ''' <summary>
    ''' Delete asks whether the rest of the series goes too, when the appointment is part of one.
    ''' </summary>
    Public Property PromptOnSeries() As Boolean
        Get
            Return m_PromptOnSeries
        End Get
        Set(ByVal value As Boolean)
            m_PromptOnSeries = value
        End Set
    End Property

    ''' <summary>
    ''' Set after saving an appointment of several parts; the caller then shows ShowTermineDialog
    ''' once.
    ''' </summary>
    Public Property ShowTermine() As Boolean
        Get
            Return m_ShowTermine
        End Get
        Set(ByVal value As Boolean)
            m_ShowTermine = value
        End Set
    End Property

    Public Property ShowTermineDialog() As TerminInfoDialog
        Get
            Return m_ShowTermineDialog
        End Get
        Set(ByVal value As TerminInfoDialog)
            m_ShowTermineDialog = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Filled before LoadTermin so that the staff, room and device ids set as SelectedValue in
    ''' LoadDialog find their entries.
    ''' </summary>
    Private Sub FillCombos()
        cboMitarbeiter.Fill()
        cboRaum.Fill()
        cboGeraet.Fill()
    End Sub

    ''' <summary>
    ''' Reloads the row for IdValue into dtsTermin; false on a database error or when no row exists.
    ''' Update and Delete rely on this row for the values the dialog does not edit.
    ''' </summary>
    Private Function LoadTermin() As Boolean
        dtsTermin.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IdValue
        dbcLoad.Fill(dtsTermin.DataSet)
        Return Not dbcLoad.HasErrors AndAlso dtsTermin.Rows.Count > 0
    End Function

    Public Overrides Sub LoadDialog()
        FillCombos()
        ' If the row can't be loaded, the controls keep their defaults and btnSerie keeps whatever
        ' visibility it had.
        If Not LoadTermin() Then Return

        Dim beginn As Date = dtsTermin.GetDateTime("TER_BEGINN")
        Dim name As String = dtsTermin.GetString("TER_PAT_NAME")
        ' Without a patient name the group name is shown, so group appointments also fill the
        ' field.
        If name <= "" Then name = dtsTermin.GetString("TER_GRU_NAME")
        txtPatient.Text = name
        Dim leistung As String = dtsTermin.GetString("TER_LEI_KURZ")
        ' When a service group is stored, it goes in front of the service, separated by a slash.
        If dtsTermin.GetString("TER_LGR_KURZ") > "" Then leistung = dtsTermin.GetString("TER_LGR_KURZ") & " / " & leistung
        txtLeistung.Text = leistung
        calDatum.Value = beginn.Date
        calBeginn.Value = beginn
        ' Clamped into the control's range because NumericUpDown throws on a value outside Minimum
        ' and Maximum; a stored duration above Maximum is shown, and saved, as Maximum unless the
        ' user changes it.
        numDauer.Value = Math.Max(numDauer.Minimum, Math.Min(numDauer.Maximum, dtsTermin.GetInteger("TER_DAUER")))
        cboMitarbeiter.SelectedValue = dtsTermin.GetValue("TER_MIT_ID")
        cboRaum.SelectedValue = dtsTermin.GetValue("TER_RAU_ID")
        cboGeraet.SelectedValue = dtsTermin.GetValue("TER_GER_ID")
        ' A stored status outside the list (e.g. INITIALISIERT) is added so it is kept on saving.
        Dim status As String = dtsTermin.GetString("TER_STATUS")
        If status > "" AndAlso Not cboStatus.Items.Contains(status) Then cboStatus.Items.Add(status)
        cboStatus.SelectedItem = status
        chkHausbesuch.Checked = dtsTermin.GetBoolean("TER_HAUSBESUCH")
        chkVideobehandlung.Checked = dtsTermin.GetBoolean("TER_VIDEOBEHANDLUNG")
        ' TER_SMS is an integer; any value above 0 ticks the box.
        chkSMS.Checked = dtsTermin.GetInteger("TER_SMS") > 0
        txtText.Text = dtsTermin.GetString("TER_TEXT")

        ' Shown only for an appointment of a series (TER_SER_ID above 0) and only when the caller
        ' allows it.
        btnSerie.Visible = AllowSerie AndAlso dtsTermin.GetInteger("TER_SER_ID") > 0
        Me.Text = "Termin " & beginn.ToShortDateString & " " & beginn.ToShortTimeString & " Uhr"
    End Sub

    ''' <summary>
    ''' Joins the day of calDatum with the time of calBeginn: a date of day D and a time picker
    ''' holding 09:30 on any day give D 09:30. The checks and the update all use this value.
    ''' </summary>
    Private ReadOnly Property Beginn() As Date
        Get
            Return calDatum.Value.Date.Add(calBeginn.Value.TimeOfDay)
        End Get
    End Property

    ''' <summary>
    ''' Runs PRC_CHECK_KONFLIKT for the new time and resources. A conflict is only shown under
    ''' CheckStrict or for a holiday (102) with CheckHoliday; otherwise the user may keep it.
    ''' </summary>
    Private Function CheckKonflikt(ByVal ende As Date) As Boolean
        dbcKonflikt.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
        dbcKonflikt.GetParameter("@id").ValueObject = IdValue
        dbcKonflikt.GetParameter("@beginn").ValueObject = Beginn
        dbcKonflikt.GetParameter("@ende").ValueObject = ende
        dbcKonflikt.GetParameter("@mit_id").ValueObject = cboMitarbeiter.SelectedValue
        dbcKonflikt.GetParameter("@rau_id").ValueObject = cboRaum.SelectedValue
        dbcKonflikt.GetParameter("@ger_id").ValueObject = cboGeraet.SelectedValue
        dbcKonflikt.GetParameter("@status").Value = DataConvert.ReadString(cboStatus.SelectedItem)
        dbcKonflikt.GetParameter("@multi").ValueObject = False
        ' The procedure reports a conflict as an error, so HasErrors being false means no conflict
        ' was found.
        dbcKonflikt.Execute()
        If Not dbcKonflikt.HasErrors Then Return True

        Dim lError As DbError = dbcKonflikt.GetLastError
        If setCheckStrict.GetBoolean OrElse (lError.Error = Fehler.ConflictHolidayWarning AndAlso setCheckHoliday.GetBoolean) Then
            MessageBox.Show(lError.Text, "Terminkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' No is the default button, so Enter does not keep a conflicting appointment; only Yes
        ' lets the save go on.
        Return MessageBox.Show(lError.Text & vbCrLf & "Wollen Sie den Termin dennoch speichern?", "Terminkonflikt", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes
    End Function

    Public Overrides Function Update() As Boolean
        ' The row is loaded here when it is not yet present, because the stored order, limits,
        ' series and type used below come from it.
        If dtsTermin.Rows.Count = 0 AndAlso Not LoadTermin() Then Return False

        ' End follows from the edited begin and duration, e.g. 10:15 and 45 minutes give 11:00;
        ' the conflict check, the times check and the update all use it.
        Dim ende As Date = Beginn.AddMinutes(CInt(numDauer.Value))
        If Not CheckKonflikt(ende) Then Return False

        ' BESPRECHUNG, URLAUB and FEIERTAG appointments skip the times check; any other type must
        ' pass CheckZeitenAfterInsert, and a false result stops the save before anything is
        ' written.
        Select Case CType(dtsTermin.GetInteger("TER_TYP"), TerminTyp)
            Case TerminTyp.BESPRECHUNG, TerminTyp.URLAUB, TerminTyp.FEIERTAG
                'Nichts
            Case Else
                If Not DbTermin.CheckZeitenAfterInsert(IdValue, DBNull.Value, Beginn, ende, cboMitarbeiter.SelectedValue, cboRaum.SelectedValue, cboGeraet.SelectedValue, False, False) Then
                    Return False
                End If
        End Select

        ' Order, category, series and group limits are re-sent as stored; the dialog does not
        ' change them.
        dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdate.GetParameter("@id").ValueObject = IdValue
        dbcUpdate.GetParameter("@auf_id").ValueObject = dtsTermin.GetValue("TER_AUF_ID")
        dbcUpdate.GetParameter("@gru_minimum").ValueObject = dtsTermin.GetValue("TER_GRU_MINIMUM")
        dbcUpdate.GetParameter("@gru_maximum").ValueObject = dtsTermin.GetValue("TER_GRU_MAXIMUM")
        dbcUpdate.GetParameter("@kat_id").ValueObject = dtsTermin.GetValue("TER_KAT_ID")
        dbcUpdate.GetParameter("@beginn").ValueObject = Beginn
        dbcUpdate.GetParameter("@ende").ValueObject = ende
        dbcUpdate.GetParameter("@dauer").ValueObject = CInt(numDauer.Value)
        dbcUpdate.GetParameter("@mit_id").ValueObject = cboMitarbeiter.SelectedValue
        dbcUpdate.GetParameter("@rau_id").ValueObject = cboRaum.SelectedValue
        dbcUpdate.GetParameter("@ger_id").ValueObject = cboGeraet.SelectedValue
        dbcUpdate.GetParameter("@ser_id").ValueObject = dtsTermin.GetValue("TER_SER_ID")
        dbcUpdate.GetParameter("@hausbesuch").ValueObject = chkHausbesuch.Checked
        dbcUpdate.GetParameter("@wegegeld").ValueObject = dtsTermin.GetValue("TER_WEGEGELD")
        dbcUpdate.GetParameter("@videobehandlung").ValueObject = chkVideobehandlung.Checked
        dbcUpdate.GetParameter("@text").Value = txtText.Text
        dbcUpdate.GetParameter("@status").Value = DataConvert.ReadString(cboStatus.SelectedItem)
        dbcUpdate.GetParameter("@init").ValueObject = setInit.GetBoolean
        dbcUpdate.GetParameter("@full").ValueObject = True
        dbcUpdate.GetParameter("@multi").ValueObject = False
        ' Saved as 1 or 0, matching the integer that LoadDialog tests with above 0.
        dbcUpdate.GetParameter("@sms").ValueObject = If(chkSMS.Checked, 1, 0)
        dbcUpdate.GetParameter("@terminprotokoll").ValueObject = Database.Database.TerminprotokollActive
        dbcUpdate.Execute()
        ' On an error none of the refresh, SMS or multi-part steps below run.
        If dbcUpdate.HasErrors Then Return False

        DbTermin.Update(IdValue, Nothing)
        ' As the calendar does on a move or a status change: a scheduled appointment with SMS has its
        ' reminder updated, any other has it withdrawn.
        If Database.Database.AzureFlag = 1 AndAlso DbSms.IsActive Then
            ' The status combo holds status names as text, so the check compares with the enum's
            ' name.
            If chkSMS.Checked AndAlso DataConvert.ReadString(cboStatus.SelectedItem) = TerminStatus.TERMINIERT.ToString Then
                DbSms.UpdateTerminAsync(dtsTermin.GetInteger("TER_TYP"), IdValue, Nothing)
            Else
                DbSms.DeleteTerminAsync(dtsTermin.GetInteger("TER_TYP"), IdValue, Nothing)
            End If
        End If

        ' An appointment of several parts (one TER_GUID) is listed once more after saving.
        If DbTermin.IsMulti(IdValue) Then
            ' The GUID comes from the row loaded before the update, and the list opens with this
            ' dialog's TopMost setting.
            m_ShowTermineDialog = New TerminInfoDialog With {.Guid = dtsTermin.GetValue("TER_GUID"), .TopMost = TopMost, _
                                                             .DialogText = "Der Termin besteht aus den folgenden Leistungen:"}
            m_ShowTermine = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Marks the appointment GELOESCHT. With PromptOnSeries and a series, Yes ends the series at
    ''' this appointment's day (PRC_DELETE_SERIE), No deletes only this appointment.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        ' Reloaded on every call, so begin, series and names come from the stored row even if the
        ' form was edited; a missing row returns false without any prompt.
        If Not LoadTermin() Then Return False

        Dim beginn As Date = dtsTermin.GetDateTime("TER_BEGINN")
        Dim caption As String = "Termin " & beginn.ToShortDateString & " " & beginn.ToShortTimeString & " Uhr"
        Dim serId As Integer = dtsTermin.GetInteger("TER_SER_ID")

        ' Without PromptOnSeries, or for an appointment without a series, the ordinary
        ' PromptOnDelete question is asked instead.
        If PromptOnSeries AndAlso serId > 0 Then
            ' No is the default, so Enter deletes only this appointment; Cancel or closing the box
            ' returns false and deletes nothing.
            Select Case MessageBox.Show("Der Termin gehört zu einer Serie. Wollen Sie alle Termine der Serie ab dem " & beginn.ToShortDateString & " löschen?" & vbCrLf & _
                                        "Bei ""Nein"" wird nur dieser Termin gelöscht.", caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case DialogResult.Yes
                    dbcDeleteSerie.GetParameter("@ben_kurz").Value = DbConnection.UserName
                    dbcDeleteSerie.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                    dbcDeleteSerie.GetParameter("@id").ValueObject = serId
                    ' Only the day is passed, so the series ends from this appointment's day
                    ' whatever its time.
                    dbcDeleteSerie.GetParameter("@abgesetzt").ValueObject = beginn.Date
                    dbcDeleteSerie.GetParameter("@terminprotokoll").ValueObject = Database.Database.TerminprotokollActive
                    dbcDeleteSerie.Execute()
                    If dbcDeleteSerie.HasErrors Then Return False
                    If Database.Database.AzureFlag = 1 AndAlso DbSms.IsActive Then
                        DbSms.DeleteSerieAsync(serId, beginn.Date)
                    End If
                    ' Yes returns here, so the GELOESCHT status change and the protocol entry
                    ' below are not run for this appointment.
                    Return True
                ' No falls through to the single delete below and skips the PromptOnDelete
                ' question, since the user has already answered.
                Case DialogResult.No
                Case Else
                    Return False
            End Select
        ElseIf PromptOnDelete Then
            ' The name for the question falls back from patient to group to the appointment text.
            Dim name As String = dtsTermin.GetString("TER_PAT_NAME")
            If name <= "" Then name = dtsTermin.GetString("TER_GRU_NAME")
            If name <= "" Then name = dtsTermin.GetString("TER_TEXT")
            If MessageBox.Show("Wollen Sie den Termin für " & name & " löschen?", caption, MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Return False
            End If
        End If

        dbcStatus.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcStatus.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcStatus.GetParameter("@id").ValueObject = IdValue
        ' Deleting is a status change: the row stays and gets the status GELOESCHT.
        dbcStatus.GetParameter("@status").Value = TerminStatus.GELOESCHT.ToString
        dbcStatus.GetParameter("@init").ValueObject = setInit.GetBoolean
        dbcStatus.GetParameter("@multi").ValueObject = False
        dbcStatus.Execute()
        If dbcStatus.HasErrors Then Return False

        ' Here the protocol entry is written by a separate call, whereas Update hands the protocol
        ' flag to its procedure.
        If Database.Database.TerminprotokollActive Then
            DbTermin.InsertProtokollStatus(IdValue, TerminStatus.GELOESCHT.ToString)
        End If
        DbTermin.Update(IdValue, Nothing)
        If Database.Database.AzureFlag = 1 AndAlso DbSms.IsActive Then
            DbSms.DeleteTerminAsync(dtsTermin.GetInteger("TER_TYP"), IdValue, Nothing)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Layouts are stored under the form's Name.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

#End Region

#Region "Handler"

    ''' <summary>
    ''' txtPatient and txtLeistung are not listed, as they only show the booking; every editable
    ''' control marks the dialog dirty.
    ''' </summary>
    Private Sub ValueChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles calDatum.ValueChanged, calBeginn.ValueChanged, numDauer.ValueChanged, cboMitarbeiter.SelectedIndexChanged, cboRaum.SelectedIndexChanged, cboGeraet.SelectedIndexChanged, cboStatus.SelectedIndexChanged, chkHausbesuch.CheckedChanged, chkVideobehandlung.CheckedChanged, chkSMS.CheckedChanged, txtText.TextChanged
        Dirty = True
    End Sub

    ''' <summary>
    ''' Saves the appointment and hands its series to the caller, which opens the series dialog.
    ''' </summary>
    Private Sub SerieClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSerie.Click
        ' The series id is taken before Accept, which saves through Update; if Accept does not end
        ' in OK, Serie goes back to DBNull so the caller opens no series dialog.
        m_Serie = dtsTermin.GetValue("TER_SER_ID")
        If Accept() <> DialogBaseResult.OK Then m_Serie = DBNull.Value
    End Sub

#End Region

End Class
