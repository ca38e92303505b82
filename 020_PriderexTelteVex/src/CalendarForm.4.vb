' Shows appointments in a calendar control and handles editing, custom patient dialogs, series
' changes and deletion for the appointment under the selection. Every action takes the first
' selected cell of SelectedCalendar as its target and passes CheckTerminRights before it opens a
' dialog or writes anything. After a change the form refreshes itself and the task panels held in
' the properties, so the side lists match the calendar. Setting Datum or IndexValue reloads
' calendar data through OnFill or FillCalendar. AutoRefresh runs a timer whose ticks go to
' TimerTickHandler.
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Database
Imports Priderex.Common
Imports Priderex.Control
Partial Public Class CalendarForm
    Inherits FormBase

#Region "members"
    ''' <summary>
    ''' Because these fields are declared WithEvents, assigning a new task through the properties
    ''' below also moves any Handles-based handlers of this form to the new instance.
    ''' </summary>
    Private WithEvents m_AuftragTask As AuftragTask
    Private WithEvents m_GruppeTask As GruppeTask
    Private WithEvents m_PatientTask As PatientTask
    Private WithEvents m_TerminTask As TerminTask

    ''' <summary>
    ''' Stays Nothing until AutoRefresh is first set to True; it is created lazily there and kept
    ''' afterwards, even when disabled.
    ''' </summary>
    Private WithEvents m_Timer As Timer

#End Region
#Region "properties"
    Public Property AuftragTask As AuftragTask
        Get
            Return Me.m_AuftragTask
        End Get
        Set(value As AuftragTask)
            Me.m_AuftragTask = value
        End Set
    End Property
    Public Property AutoFillPatient As Boolean
        Get
            Return Me.m_AutoFillPatient
        End Get
        Set(value As Boolean)
            Me.m_AutoFillPatient = value
        End Set
    End Property
    Public Overridable Property AutoRefresh As Boolean
        Get
            ' Reading the property never creates the timer, so a form that never enabled auto
            ' refresh reports False.
            If Me.m_Timer IsNot Nothing Then Return Me.m_Timer.Enabled Else Return False
        End Get
        Set(value As Boolean)
            ' The first enable creates the timer and fixes its interval: FormBase.TimerInterval
            ' when positive, otherwise 1000 ms. Later enables only switch the existing timer back
            ' on, so a changed TimerInterval has no effect after creation.
            If value Then
                If Me.m_Timer Is Nothing Then
                    Me.m_Timer = New Timer
                    If FormBase.TimerInterval > 0 Then
                        Me.m_Timer.Interval = FormBase.TimerInterval
                    Else
                        Me.m_Timer.Interval = 1000
                    End If
                    AddHandler Me.m_Timer.Tick, AddressOf Me.TimerTickHandler
                    Me.m_Timer.Start()
                Else
                    Me.m_Timer.Enabled = True
                End If
                ' The timestamp is reloaded from the database on every enable, not only the first
                ' one.
                Me.m_Timestamp = DbCommand.GetDate
            ElseIf Me.m_Timer IsNot Nothing Then
                ' Disabling keeps the timer object, so a later enable reuses it with its original
                ' interval.
                Me.m_Timer.Enabled = False
            End If
        End Set
    End Property
    Public Property Datum As Date
        Get
            Return Me.m_Datum
        End Get
        Set(value As Date)
            ' Only a real change reloads, so assigning the current date again neither refills nor
            ' raises DateChanged. The refill runs before the event, so handlers already see the
            ' new day's data.
            If value <> Me.m_Datum Then
                Me.m_Datum = value
                Me.OnFill()
                RaiseEvent DateChanged(Me)
            End If
        End Set
    End Property
    Public Property GruppeTask As GruppeTask
        Get
            Return Me.m_GruppeTask
        End Get
        Set(value As GruppeTask)
            Me.m_GruppeTask = value
        End Set
    End Property
    Public Overrides Property IndexValue As Object
        Get
            Return MyBase.IndexValue
        End Get
        Set(value As Object)
            ' Values are compared by their string form, so Integer 5 and String "5" count as equal
            ' and do not trigger a reload. The first non-null value always fills the calendar, and
            ' Nothing clears dtsKalender without filling.
            If value IsNot Nothing Then
                If MyBase.IndexValue IsNot Nothing Then
                    If value.ToString <> MyBase.IndexValue.ToString Then
                        MyBase.IndexValue = value
                        Me.FillCalendar(value)
                    End If
                Else
                    MyBase.IndexValue = value
                    Me.FillCalendar(value)
                End If
            Else
                MyBase.IndexValue = value
                dtsKalender.Clear()
            End If
        End Set
    End Property
    Public Property Patient As Integer
        Get
            Return Me.m_Patient
        End Get
        Set(value As Integer)
            Me.m_Patient = value
        End Set
    End Property
    Public Property PatientTask As PatientTask
        Get
            Return Me.m_PatientTask
        End Get
        Set(value As PatientTask)
            Me.m_PatientTask = value
        End Set
    End Property
    Public Property SelectedCalendar As CalendarBase
        Get
            Return Me.m_SelectedCalendar
        End Get
        Set(value As CalendarBase)
            Me.m_SelectedCalendar = value
        End Set
    End Property
    Public Property SelectedCell As CalendarCell
        Get
            Return Me.m_SelectedCell
        End Get
        Set(value As CalendarCell)
            Me.m_SelectedCell = value
        End Set
    End Property
    Public Property TerminTask As TerminTask
        Get
            Return Me.m_TerminTask
        End Get
        Set(value As TerminTask)
            Me.m_TerminTask = value
        End Set
    End Property
    Public Property TimeColumns As Integer
        Get
            ' The value is stored on CalendarGrid rather than in this form, so the form keeps no
            ' copy of its own.
            Return CalendarGrid.TimeColumns
        End Get
        Set(value As Integer)
            CalendarGrid.TimeColumns = value
        End Set
    End Property
#End Region
#Region "methods"
    ''' <summary>
    ''' Only the first selected cell is edited. setModal chooses between a modal dialog and a child
    ''' window of the main window. The Accepting and Closing handlers are attached in both cases, so
    ''' RefreshAfterChangeHandler runs when the dialog accepts, whichever way it was shown.
    ''' </summary>
    Public Sub Change()
        Dim cells = SelectedCalendar.SelectedCells
        If cells.Count > 0 Then
            Dim info = DirectCast(cells.Item(0), CalendarCell)

            If CheckTerminRights(info.Mitarbeiter, True) Then
                Dim dlg As New TerminDialog
                dlg.IndexValue = info.IndexValue
                AddHandler dlg.Accepting, AddressOf Me.RefreshAfterChangeHandler
                AddHandler dlg.Closing, AddressOf Me.FormClosingHandler
                If setModal.GetBoolean Then
                    dlg.ShowDialog()
                Else
                    MainModule.MainWindow.AddChildForm(dlg)
                    dlg.TopMost = True
                    dlg.MinimizeBox = True
                    dlg.ShowInTaskbar = True
                    dlg.Show(True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Looks up the patient of the selected appointment by TER_ID. The dialog opens only when
    ''' setPatientValnotia is on and the query yields a positive patient id, so appointments without
    ''' a patient are skipped silently.
    ''' </summary>
    Public Sub Custom()
        Dim cells = SelectedCalendar.SelectedCells
        If cells.Count > 0 Then
            Dim info = DirectCast(cells.Item(0), CalendarCell)
            If CheckTerminRights(info.Mitarbeiter, True) AndAlso setPatientValnotia.GetBoolean Then
                Dim patientId = DataConvert.ReadInteger(New DbCommand("SELECT TER_PAT_ID FROM ST_TERMIN WHERE TER_ID = " & DataConvert.Write(info.IndexValue)).ExecuteScalar)
                If patientId > 0 Then
                    Dim dlg As New PatientValnotiaDialog
                    dlg.Patient = patientId
                    dlg.ShowDialog()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Needs the appointment rights for the cell's Mitarbeiter and the "S" right as well. The
    ''' dialog is disposed before its result is tested, which is fine because the result was already
    ''' read.
    ''' </summary>
    Public Sub ChangeSerie()
        Dim cells = SelectedCalendar.SelectedCells
        If cells.Count > 0 Then
            Dim info = DirectCast(cells.Item(0), CalendarCell)

            If CheckTerminRights(info.Mitarbeiter, True) AndAlso CheckRights("S", True) Then
                Dim dlg As New SerieDialog
                dlg.StartEnabled = False
                dlg.IndexValue = info.Serie
                Dim result = dlg.ShowDialog
                dlg.Dispose()
                ' Both OK and Abort count as a change, and each is followed by a refresh of the
                ' form and the three task panels.
                If result = DialogResult.OK OrElse result = DialogResult.Abort Then
                    Me.Refresh()
                    Me.AuftragTask.Refresh()
                    Me.GruppeTask.Refresh()
                    Me.TerminTask.Refresh()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the holiday check is switched off or the date is no holiday. Otherwise it
    ''' tells the user and returns False.
    ''' </summary>
    Private Function CheckFeiertag(info As CalendarColumnInfo) As Boolean
        If Me.setCheckHoliday.GetBoolean() Then
            ' Builds the UDF_CHECK_FEIERTAG call from the column's date and its employee, room and
            ' device. Each of these is passed as SQL null unless it reads as a positive integer.
            ' For example, employee 12 with room 0 and device 0 gives "SELECT
            ' dbo.UDF_CHECK_FEIERTAG(<date>, 12, null, null)".
            Dim sql As String = "SELECT dbo.UDF_CHECK_FEIERTAG(" & DataConvert.WriteDateTime(info.DateTime) & ", "
            If DataConvert.ReadInteger(info.Employee) > 0 Then
                sql = sql & DataConvert.ReadInteger(info.Employee).ToString
            Else
                sql = sql & "null"
            End If
            sql = sql & ", "
            If DataConvert.ReadInteger(info.Room) > 0 Then
                sql = sql & DataConvert.ReadInteger(info.Room).ToString
            Else
                sql = sql & "null"
            End If
            sql = sql & ", "
            If DataConvert.ReadInteger(info.Device) > 0 Then
                sql = sql & DataConvert.ReadInteger(info.Device).ToString
            Else
                sql = sql & "null"
            End If

            sql = sql & ")"
            Dim holiday = DataConvert.ReadBoolean(DbCommand.ExecuteScalar(sql, True))
            If holiday Then
                MessageBox.Show("Das angegebene Datum ist ein Feiertag.", "Terminkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Asks dbcCheckGruppeAuftragPatient whether further group appointments could take this order
    ''' and patient. If the user agrees, it loads the candidate appointments and adds the patient to
    ''' them, capped by the order's open count.
    ''' </summary>
    Private Sub CheckForMoreGAP(gru_id As Object, pat_id As Object, auf_id As Object, datum As Date)
        Me.dbcCheckGruppeAuftragPatient.GetParameter("@gru_id").ValueObject = gru_id
        Me.dbcCheckGruppeAuftragPatient.GetParameter("@auf_id").ValueObject = auf_id
        Me.dbcCheckGruppeAuftragPatient.GetParameter("@datum").ValueObject = datum
        Dim more = DataConvert.ReadBoolean(Me.dbcCheckGruppeAuftragPatient.ExecuteScalar)
        If more Then
            Dim ret = MessageBox.Show("" & "Es sind weitere Gruppentermine vorhanden, in die " & Config.Config.Auftrag.A1 & " " & Config.Config.Auftrag.S1 & " eingetragen werden kann. Wollen Sie " & Config.Config.Auftrag.A1 & " " & Config.Config.Auftrag.S1 & " zu den weiteren Gruppenterminen hinzufügen?", Config.Config.Auftrag.S1 & " für Gruppentermine", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ret = DialogResult.Yes Then
                Dim ds As New DbDataSet()
                ' The fill and insert commands are reused form members, so their parameters are
                ' cleared before the new values are set.
                Me.dbcFillGruppeTerminPatient.ClearParameters()
                Me.dbcFillGruppeTerminPatient.GetParameter("@pat_id").ValueObject = pat_id
                Me.dbcFillGruppeTerminPatient.GetParameter("@gru_id").ValueObject = gru_id
                Me.dbcFillGruppeTerminPatient.GetParameter("@datum").ValueObject = datum
                Me.dbcFillGruppeTerminPatient.Fill(ds.DataSet)
                If ds.Rows.Count > 0 Then
                    Dim dsAuftrag As New DbDataSet()
                    Me.dbcAuftrag.GetParameter("@id").ValueObject = auf_id
                    Me.dbcAuftrag.Fill(dsAuftrag.DataSet)
                    ' Caps the inserts at AUF_OFFEN. With 5 candidate rows and AUF_OFFEN 3, only
                    ' the first three rows are inserted. With AUF_OFFEN 0 or less, the loop exits
                    ' before inserting anything.
                    Dim count As Integer = ds.Rows.Count()
                    If dsAuftrag.GetInteger("AUF_OFFEN") < count Then
                        count = dsAuftrag.GetInteger("AUF_OFFEN")
                    End If
                    ' The parameters that stay the same for every row are set once before the
                    ' loop, so only @ter_id changes per row.
                    Me.dbcInsertTerminGruppe.ClearParameters()
                    Me.dbcInsertTerminGruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
                    Me.dbcInsertTerminGruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                    Me.dbcInsertTerminGruppe.GetParameter("@gru_id").ValueObject = gru_id
                    Me.dbcInsertTerminGruppe.GetParameter("@pat_id").ValueObject = pat_id
                    Me.dbcInsertTerminGruppe.GetParameter("@auf_id").ValueObject = auf_id
                    Me.dbcInsertTerminGruppe.GetParameter("@man_id").Value = ""
                    For Each row As DataRow In ds.Rows
                        If count <= 0 Then Exit For
                        count -= 1
                        Dim tid = row("TER_ID")
                        Me.dbcInsertTerminGruppe.GetParameter("@ter_id").ValueObject = tid
                        Me.dbcInsertTerminGruppe.Execute()
                        ' An SMS update is sent only for a row whose insert had no errors, when
                        ' AzureFlag is 1, the Gruppentermin setting is on and that row's TER_SMS
                        ' is true.
                        If Not Me.dbcInsertTerminGruppe.HasErrors AndAlso Database.Database.AzureFlag = 1 AndAlso DbSms.Gruppentermin AndAlso DataConvert.ReadBoolean(row("TER_SMS")) Then
                            DbSms.UpdateTerminAsync(TerminTyp.GRUPPE, tid, Nothing)
                        End If
                    Next row
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The "T" right always passes. Without it, a user with the "E" right and a positive UserAlias
    ''' may act only on cells whose Mitarbeiter is 0 or equals that alias. For example, with alias
    ''' 7, Mitarbeiter 7 or 0 passes and Mitarbeiter 9 fails. Without either right, the check fails
    ''' for every cell.
    ''' </summary>
    Private Function CheckTerminRights(mitarbeiter As Object, Optional showMessage As Boolean = True) As Boolean
        If Not CheckRights("T", False) Then
            Dim mit = DataConvert.ReadInteger(mitarbeiter)
            If CheckRights("E", False) AndAlso CInt(DbConnection.UserAlias) > 0 Then
                If mit > 0 AndAlso mit <> CInt(DbConnection.UserAlias) Then
                    If showMessage Then
                        ' To report the failure, it repeats the "T" check with its second argument
                        ' True, the same flag this method's callers pass when they want a message.
                        CheckRights("T", True)
                    End If
                    Return False
                End If
            Else
                If showMessage Then
                    CheckRights("T", True)
                End If
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Only cell types 0 to 6 can be deleted. Any other type returns without a message, and so does
    ''' a failed rights check.
    ''' </summary>
    Public Sub Delete()
        Dim cells = SelectedCalendar.SelectedCells
        If cells.Count > 0 Then
            Dim info = DirectCast(cells.Item(0), CalendarCell)
            Select Case info.Typ
                Case 0, 1, 2, 3, 4, 5, 6
                    If Not CheckTerminRights(info.Mitarbeiter, True) Then Exit Sub
                Case Else
                    Exit Sub
            End Select
            Dim caption As String
            ' A Dauer of 1440 minutes is a whole day, so the caption names the date only, either
            ' as leave or as an all-day event. Other appointments also show the start time.
            If info.Dauer = 1440 Then
                If info.Typ = TerminTyp.URLAUB Then
                    caption = "Urlaub " & info.Beginn.ToShortDateString
                Else
                    caption = "Ganztägiges Ereignis"
                End If
            Else
                caption = "Termin " & info.Beginn.ToShortDateString & " " & info.Beginn.ToShortTimeString & " Uhr"
            End If
            ' dbcStatus is a reused command, so @multi is reset here. Otherwise the choice from an
            ' earlier deletion would carry over into this one.
            Me.dbcStatus.GetParameter("@multi").ValueObject = False
            ' For an appointment made of several parts, Yes deletes all of them, No deletes only
            ' this entry, and Cancel or closing the box aborts.
            If DbTermin.IsMulti(info.IndexValue) Then
                Dim text As String
                If info.Typ = TerminTyp.BESPRECHUNG Then
                    text = "Die Besprechung ist bei mehreren Teilnehmern eingetragen. Wollen Sie die gesamte Besprechung löschen?"
                Else
                    text = "Der Termin besteht aus mehreren Leistungen. Wollen Sie alle Leistungen "
                End If
                Dim ret = DialogResult.No
                Select Case info.Typ
                    Case TerminTyp.GRUPPE
                        ' When the group name equals the literal "Gruppe", the generic
                        ' group-appointment wording is used instead of quoting the name.
                        If info.Gruppe <> "Gruppe" Then
                            ret = MessageBox.Show(text & "des Termins für die Gruppe """ & info.Gruppe & """ löschen?", caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        Else
                            ret = MessageBox.Show(text & "des Gruppentermins löschen?", caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        End If
                    Case TerminTyp.BESPRECHUNG
                        ret = MessageBox.Show(text, caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case Else
                        ret = MessageBox.Show(text & "des Termins für """ & info.Patient & """ löschen?", caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                End Select
                Select Case ret
                    Case DialogResult.Yes
                        Me.dbcStatus.GetParameter("@multi").ValueObject = True
                    Case DialogResult.No
                        Me.dbcStatus.GetParameter("@multi").ValueObject = False
                    Case Else
                        Exit Sub
                End Select
            Else
                ' Each single-entry prompt defaults to No, through Button2, and any answer other
                ' than Yes aborts the deletion.
                Select Case info.Typ
                    Case TerminTyp.BESPRECHUNG
                        If MessageBox.Show("Wollen Sie den Teilnehmer aus der Besprechung """ & info.Betreff & """ entfernen?", caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
                    Case TerminTyp.GRUPPE
                        If info.Gruppe <> "Gruppe" Then
                            If MessageBox.Show("Wollen Sie den Termin für die Gruppe """ & info.Gruppe & """ löschen?", caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
                        Else
                            If MessageBox.Show("Wollen Sie den Gruppentermin löschen?", caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
                        End If
                    Case TerminTyp.VERWALTUNG
                        If MessageBox.Show("Wollen Sie den Verwaltungstermin """ & info.Betreff & """ löschen?", caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
                    Case TerminTyp.URLAUB
                        ' A leave entry has no patient, so the employee name is read from the
                        ' cell's data row through EmployeeNameMember.
                        Dim row = info.GetCellInfo(info.IndexValue)
                        If MessageBox.Show("Wollen Sie den Termin """ & info.Betreff & """ für " & DataConvert.ReadString(row(info.EmployeeNameMember)) & " löschen?", caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
                    Case Else
                        If MessageBox.Show("Wollen Sie den Termin für " & info.Patient & " löschen?", caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
                End Select
            End If
            Me.dbcStatus.GetParameter("@ben_kurz").Value = DbConnection.UserName
            Me.dbcStatus.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            Me.dbcStatus.GetParameter("@id").ValueObject = info.IndexValue
            ' The deletion is written as status GELOESCHT through dbcStatus. Every follow-up step
            ' below runs only when that command reports no errors.
            Me.dbcStatus.GetParameter("@status").Value = "GELOESCHT"
            Me.dbcStatus.GetParameter("@init").ValueObject = Me.setInit.GetBoolean()
            Me.dbcStatus.Execute()
            If Not Me.dbcStatus.HasErrors Then
                If Database.Database.TerminprotokollActive Then
                    DbTermin.InsertProtokollStatus(info.IndexValue, "GELOESCHT")
                End If
                ' Deleting a leave entry changes the remaining leave, so it is recalculated for
                ' the cell's Mitarbeiter.
                If info.Typ = TerminTyp.URLAUB Then
                    Dim urlaub = New DbUrlaub() With {.Id = DataConvert.ReadInteger(info.Mitarbeiter)}
                    urlaub.RecalcResturlaub()
                End If
                DbTermin.Update(info.IndexValue, Nothing)
                If Database.Database.AzureFlag = 1 AndAlso DbSms.IsActive Then
                    DbSms.DeleteTerminAsync(info.Typ, info.IndexValue, Nothing)
                End If

                ' Clears the selection so that later actions cannot target the entry just deleted.
                Me.SelectedCalendar.SelectedIndex = Nothing

                If DataConvert.ReadInteger(info.Serie) > 0 Then
                    Dim serieDb = New DbSerie With {.Id = DataConvert.ReadInteger(info.Serie)}
                    ' Completing the series is offered only for DauerTyp 2 and only when some, but
                    ' not all, of its appointments are missing. With AnzahlTermine 10, 2 missing
                    ' gives a prompt, while 0 or 10 missing gives none.
                    If serieDb.HasData AndAlso serieDb.DauerTyp = 2 AndAlso serieDb.AnzahlFehlendeTermine < serieDb.AnzahlTermine AndAlso serieDb.AnzahlFehlendeTermine > 0 Then
                        If MessageBox.Show(serieDb.Message, "Serie vervollständigen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Dim serieDialog As New SerieInfoDialog()
                            serieDialog.TopMost = Me.TopMost
                            serieDialog.SerienDaten = serieDb.Complete()
                            serieDialog.ShowDialog()
                        End If
                    End If
                End If

                'Sync auslösen
                Select Case info.Typ
                    ' A single order appointment belongs to one order, found by its TER_AUF_ID.
                    ' Any exception during the sync is caught and dropped, so the refresh below
                    ' still runs.
                    Case TerminTyp.AUFTRAG
                        'Einzeltermine
                        Try
                            Dim listId = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT TER_AUF_ID FROM ST_TERMIN WHERE TER_ID = " & DataConvert.Write(info.IndexValue), True))
                            If listId > 0 Then
                                XmlAuftrag.SyncLeistung(listId, "", True, Date.MinValue, False)
                            End If
                        Catch ex As Exception
                        End Try

                    ' A group appointment can hold patients from several orders, so each distinct
                    ' positive TER_AUF_ID in ST_TERMIN_GRUPPE is synced once.
                    Case TerminTyp.GRUPPE
                        'Gruppentermine
                        Try
                            Dim ds As DataSet = New DataSet()
                            DbCommand.Fill(ds, "SELECT DISTINCT TER_AUF_ID FROM ST_TERMIN_GRUPPE WHERE TER_ID = " & DataConvert.Write(info.IndexValue) & " AND TER_AUF_ID > 0", True)
                            For Each dr As DataRow In ds.Tables(0).Rows
                                Dim listId = DataConvert.ReadInteger(dr(0))
                                If listId > 0 Then
                                    XmlAuftrag.SyncLeistung(listId, "", True, Date.MinValue, False)
                                End If
                            Next
                        Catch ex As Exception
                        End Try

                End Select


                Me.Refresh()
                ' The order and group panels are refreshed only when the calendar is a
                ' CalendarGrid. TerminTask is refreshed after every successful deletion.
                If TypeOf Me.SelectedCalendar Is Priderex.Control.CalendarGrid Then
                    Me.AuftragTask.Refresh()
                    Me.GruppeTask.Refresh()
                End If
                Me.TerminTask.Refresh()
            End If
        End If
    End Sub
#End Region
End Class
