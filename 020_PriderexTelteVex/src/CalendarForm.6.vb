' Moves a calendar appointment to a new start time and, optionally, to a new employee, room or
' device, and also prints the calendar and reloads its data. Move reads the stored appointment
' through dbcGetTermin and runs a chain of checks: same-day end, house-visit ability, resource
' need, conflict queries and CheckZeitenAfterInsert. Any refusal, cancelled dialog or failing
' query returns False, and only after all checks does it write through dbcUpdateTermin. Refresh
' fills dtsGrid for a calendar or a patient and binds it to both grids. Move calls Refresh after a
' write, and Print reads the DataSets that Refresh bound.
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid
Imports Priderex.Control.CalendarBase
Imports Janus.Windows.Schedule
Imports Priderex.Common

Partial Public Class CalendarForm
    Inherits Priderex.Control.FormBase

    ''' <summary>
    ''' Returns True when the appointment was moved, or when nothing differs from the stored row,
    ''' and False otherwise. DBNull for mit_id, rau_id or ger_id means keep the stored resource,
    ''' while any other value, including 0, replaces it.
    ''' </summary>
    Public Function Move(ByVal index As Object, ByVal beginn As Date, ByVal mit_id As Object, ByVal rau_id As Object, ByVal ger_id As Object) As Boolean
        ' Set to True whenever the user has already answered Yes to a prompt. It then suppresses
        ' the final setConfirmDrag question and is passed on to CheckZeitenAfterInsert.
        Dim hausbesuchBeachten As Boolean = False

        Dim dts As New Common.DbDataSet()
        dbcGetTermin.GetParameter("@id").ValueObject = index
        dbcGetTermin.Fill(dts.DataSet)

        ' A failed load or a stored status of O refuses the move without showing a message here.
        If dbcGetTermin.HasErrors OrElse dts.GetString("TER_STATUS") = Database.TerminStatus.O.ToString() Then
            Move = False
            Exit Function
        End If

        ' Example: a begin of 23:30 with TER_DAUER 45 gives an end of 00:15 the next day, so Day
        ' differs and the move is refused. Only the day of month is compared, not the full date.
        Dim ende As DateTime = beginn.AddMinutes(dts.GetInteger("TER_DAUER"))
        If ende.Day <> beginn.Day Then
            MessageBox.Show("Der Termin kann nicht über den Tag hinaus verschoben werden.", "Zeitkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Move = False
            Exit Function
        End If

        ' dateChanged is set by any difference at all. roomChanged and deviceChanged record that
        ' the caller chose another room or device, and the conflict loop below only releases a
        ' resource the caller left alone.
        Dim dateChanged As Boolean = False
        Dim roomChanged As Boolean = False
        Dim deviceChanged As Boolean = False
        If dts.GetDateTime("TER_BEGINN") <> beginn Then
            dateChanged = True
        End If
        ' For TER_TYP 5 the resource ids are not compared, so only a new start time counts as a
        ' change.
        If dts.GetInteger("TER_TYP") <> 5 Then
            If mit_id IsNot DBNull.Value Then
                If dts.GetInteger("TER_MIT_ID") <> DataConvert.ReadInteger(mit_id) Then
                    dateChanged = True
                End If
            End If
            If rau_id IsNot DBNull.Value Then
                If dts.GetInteger("TER_RAU_ID") <> DataConvert.ReadInteger(rau_id) Then
                    dateChanged = True
                    roomChanged = True
                End If
            End If
            If ger_id IsNot DBNull.Value Then
                If dts.GetInteger("TER_GER_ID") <> DataConvert.ReadInteger(ger_id) Then
                    dateChanged = True
                    deviceChanged = True
                End If
            End If
        End If
        ' Dropping an appointment back onto its own slot succeeds without any database write.
        If Not dateChanged Then
            Move = True
            Exit Function
        End If

        ' This is only the opening of the confirmation text. The from/to part is appended once the
        ' final begin is known.
        Dim question = "Wollen Sie den ausgewählten Termin"
        If dts.GetInteger("TER_TYP") = Database.TerminTyp.BESPRECHUNG Then
            question = "Der ausgewählte Termin ist eine Besprechung. Wollen Sie die Termine aller Teilnehmer"
        End If

        ' The four listed types skip the resource check. All others send the target employee, room
        ' and device, each falling back to the stored value when the caller passed DBNull.
        Select Case dts.GetInteger("TER_TYP")
            Case Database.TerminTyp.VERWALTUNG, Database.TerminTyp.BESPRECHUNG, Database.TerminTyp.URLAUB, Database.TerminTyp.FEIERTAG
                ' no action here
            Case Else
                dbcCheckRessourceTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcCheckRessourceTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcCheckRessourceTermin.GetParameter("@id").ValueObject = index
                If mit_id Is DBNull.Value Then
                    dbcCheckRessourceTermin.GetParameter("@mit_id").ValueObject = dts.GetValue("TER_MIT_ID")
                Else
                    ' The house-visit check runs only for an employee id above 0 and an
                    ' appointment flagged TER_HAUSBESUCH. The two scalar queries read that
                    ' employee's house-visit flag and short name. Answering Yes continues the move
                    ' and counts as a confirmation.
                    If CInt(mit_id) > 0 Then
                        If dts.GetBoolean("TER_HAUSBESUCH") Then
                            If Not DataConvert.ReadBoolean(DbCommand.ExecuteScalar("select MIT_HAUSBESUCH from ST_MITARBEITER where MIT_ID = " & DataConvert.Write(CInt(mit_id)), True)) Then
                                Dim mitarbeiter = DataConvert.ReadString(DbCommand.ExecuteScalar("select MIT_KURZ from ST_MITARBEITER where MIT_ID = " & DataConvert.Write(CInt(mit_id)), True))
                                If MessageBox.Show(String.Concat("Der Mitarbeiter """, mitarbeiter, """ kann keine Hausbesuche durchführen." & vbNewLine & "Wollen Sie den Termin dennoch verschieben?"), "Hausbesuch prüfen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                                    Move = False
                                    Exit Function
                                Else
                                    hausbesuchBeachten = True
                                End If
                            End If
                        End If
                    End If
                    dbcCheckRessourceTermin.GetParameter("@mit_id").ValueObject = mit_id
                End If
                If rau_id Is DBNull.Value Then
                    dbcCheckRessourceTermin.GetParameter("@rau_id").ValueObject = dts.GetValue("TER_RAU_ID")
                Else
                    dbcCheckRessourceTermin.GetParameter("@rau_id").ValueObject = rau_id
                End If
                If ger_id Is DBNull.Value Then
                    dbcCheckRessourceTermin.GetParameter("@ger_id").ValueObject = dts.GetValue("TER_GER_ID")
                Else
                    dbcCheckRessourceTermin.GetParameter("@ger_id").ValueObject = ger_id
                End If
                ' The three "not needed" warnings can be overridden by the user. Any other error
                ' from the check ends the move with False.
                dbcCheckRessourceTermin.Execute()
                If dbcCheckRessourceTermin.HasErrors Then
                    Dim dbError = dbcCheckRessourceTermin.GetLastError()
                    Select Case dbError.Error
                        Case Database.Fehler.AppointmentNoEmployeeNeededWarning, Database.Fehler.AppointmentNoRoomNeededWarning, Database.Fehler.AppointmentNoDeviceNeededWarning
                            If MessageBox.Show(String.Concat(dbError.Text, vbNewLine, "Wollen Sie den Termin dennoch speichern?"), dbError.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                                Move = False
                                Exit Function
                            End If

                        Case Else
                            Move = False
                            Exit Function
                    End Select
                End If
        End Select

        ' When the date changes and the drop time has hour 0, the stored time of day is kept.
        ' Example: stored 14.03 09:30 dropped on 15.03 00:00 becomes 15.03 09:30. The question
        ' then names both dates, and on the same date it names only the times.
        Dim d = dts.GetDateTime("TER_BEGINN")
        If d.Date <> beginn.Date Then
            If beginn.TimeOfDay.Hours = 0 Then
                d = beginn.Date
                beginn = d.Add(dts.GetDateTime("TER_BEGINN").TimeOfDay)
            End If
            question = String.Concat(question, " vom ", dts.GetDateTime("TER_BEGINN").ToShortDateString, ", ", dts.GetDateTime("TER_BEGINN").ToShortTimeString, " Uhr auf den ", beginn.ToShortDateString, ", ", beginn.ToShortTimeString, " Uhr verschieben?")
        Else
            question = String.Concat(question, " von ", dts.GetDateTime("TER_BEGINN").ToShortTimeString, " Uhr auf ", beginn.ToShortTimeString, " Uhr verschieben?")
        End If

        ' @multi stays False on every path that reaches the update in this method. The same value
        ' is copied into dbcKonflikt and passed to CheckZeitenAfterInsert.
        dbcUpdateTermin.GetParameter("@multi").ValueObject = False
        If Database.DbTermin.IsMulti(index) Then
            ' The search for " vo" finds the " vom " or " von " part of the question. Keeping only
            ' that tail lets it be appended after "alle Leistungen".
            Dim i = question.IndexOf(" vo")
            If i >= 0 Then
                question = question.Substring(i)
            End If

            If dts.GetInteger("TER_TYP") = Database.TerminTyp.BESPRECHUNG Then
                question = "Die Besprechung ist bei mehreren Teilnehmern eingetragen. Wollen Sie die gesamte Besprechung verschieben?"
            Else
                question = String.Concat("Der Termin besteht aus mehreren Leistungen. Wollen Sie alle Leistungen", question)
            End If
            ' Cancel aborts. Yes hands all parts to TerminMultiDialog. No falls through and moves
            ' only this appointment, with the checks below and with the answer counted as a
            ' confirmation.
            Select Case MessageBox.Show(question, "Termin verschieben", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Cancel
                    Move = False
                    Exit Function

                Case DialogResult.Yes
                    ' alle Termine der Leistung verschieben
                    Dim dlg As New TerminMultiDialog()
                    dlg.StartPosition = FormStartPosition.Manual
                    Dim r As Rectangle = Screen.GetWorkingArea(MainModule.MainWindow)
                    ' The dialog is centred using only the width and height of the main window's
                    ' screen working area.
                    dlg.Location = New Point((r.Width - dlg.Width) \ 2, (r.Height - dlg.Height) \ 2)
                    dlg.IdValue = index
                    ' The dialog receives the target ids as integers, together with the already
                    ' adjusted begin.
                    dlg.NeuerMitarbeiter = DataConvert.ReadInteger(mit_id)
                    dlg.NeuerRaum = DataConvert.ReadInteger(rau_id)
                    dlg.NeuesGeraet = DataConvert.ReadInteger(ger_id)
                    dlg.NeueZeit = beginn
                    ' On OK the dialog has performed the move, so the method reports success after
                    ' the SMS update and refresh without running the conflict checks below.
                    If dlg.ShowDialog() = DialogResult.OK Then
                        ' The SMS reminder is updated only when AzureFlag is 1, SMS is active,
                        ' TER_SMS > 0 and the status is TERMINIERT. All values come from dts, read
                        ' before the move.
                        If Database.Database.AzureFlag = 1 Then
                            If Database.DbSms.IsActive Then
                                If dts.GetInteger("TER_SMS") > 0 Then
                                    If dts.GetString("TER_STATUS") = Database.TerminStatus.TERMINIERT.ToString() Then
                                        Database.DbSms.UpdateTerminAsync(dts.GetInteger("TER_TYP"), dts.GetInteger("TER_ID"), dts.GetGuid("TER_GUID"))
                                    End If
                                End If
                            End If
                        End If
                        Me.Refresh()
                        Move = True
                        Exit Function
                    Else
                        Move = False
                        Exit Function
                    End If

                Case Else
                    hausbesuchBeachten = True
            End Select
        Else
            ' A single appointment is confirmed here only when its date changes. A same-day move
            ' is confirmed later through setConfirmDrag.
            d = dts.GetDateTime("TER_BEGINN")
            If d.Date <> beginn.Date Then
                Select Case MessageBox.Show(question, "Termin verschieben", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case DialogResult.Yes
                        hausbesuchBeachten = True
                    Case Else
                        Move = False
                        Exit Function
                End Select
            End If
        End If

        ' Meetings are checked through dbcKonfliktBesprechung using only the login key, id and
        ' time span. Other types check their target resources through dbcKonflikt.
        If dts.GetInteger("TER_TYP") = Database.TerminTyp.BESPRECHUNG Then

            dbcKonfliktBesprechung.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
            dbcKonfliktBesprechung.GetParameter("@id").ValueObject = index
            dbcKonfliktBesprechung.GetParameter("@beginn").ValueObject = beginn
            dbcKonfliktBesprechung.GetParameter("@ende").ValueObject = beginn.AddMinutes(dts.GetInteger("TER_DAUER"))
            dbcKonfliktBesprechung.Execute()
            If dbcKonfliktBesprechung.HasErrors Then
                Dim dbError = dbcKonfliktBesprechung.GetLastError()
                ' With setCheckStrict any conflict is final. Otherwise a holiday conflict is final
                ' when setCheckHoliday is set, and every remaining conflict can be overridden by
                ' the user.
                If setCheckStrict.GetBoolean Then
                    MessageBox.Show(dbError.Text, "Terminkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Move = False
                    Exit Function
                Else
                    If dbError.Error = Database.Fehler.ConflictHolidayWarning Then
                        If setCheckHoliday.GetBoolean Then
                            MessageBox.Show(dbError.Text, "Terminkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Move = False
                            Exit Function
                        End If
                    End If
                End If
                If MessageBox.Show(String.Concat(dbError.Text, vbNewLine, "Wollen Sie die Termine dennoch speichern?"), "Terminkonflikt", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Move = False
                    Exit Function
                End If
                hausbesuchBeachten = True
            End If

        Else

            dbcKonflikt.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
            dbcKonflikt.GetParameter("@id").ValueObject = index
            dbcKonflikt.GetParameter("@beginn").ValueObject = beginn
            dbcKonflikt.GetParameter("@ende").ValueObject = beginn.AddMinutes(dts.GetInteger("TER_DAUER"))

            ' Same DBNull fallback as the resource check, so conflicts are tested against the
            ' resources the appointment will actually have.
            If mit_id Is DBNull.Value Then
                dbcKonflikt.GetParameter("@mit_id").ValueObject = dts.GetValue("TER_MIT_ID")
            Else
                dbcKonflikt.GetParameter("@mit_id").ValueObject = mit_id
            End If

            If rau_id Is DBNull.Value Then
                dbcKonflikt.GetParameter("@rau_id").ValueObject = dts.GetValue("TER_RAU_ID")
            Else
                dbcKonflikt.GetParameter("@rau_id").ValueObject = rau_id
            End If
            If ger_id Is DBNull.Value Then
                dbcKonflikt.GetParameter("@ger_id").ValueObject = dts.GetValue("TER_GER_ID")
            Else
                dbcKonflikt.GetParameter("@ger_id").ValueObject = ger_id
            End If
            dbcKonflikt.GetParameter("@multi").ValueObject = dbcUpdateTermin.GetParameter("@multi").ValueObject
            ' Deleted appointments skip the conflict query. The parameters set above are still
            ' read later by CheckZeitenAfterInsert.
            If dts.GetInteger("TER_DELETED") = 0 Then
                ' The loop runs once unless an automatic room or device release succeeds. Continue
                ' Do then reruns the full check with that resource at 0, so any remaining conflict
                ' still goes through the strict, holiday and prompt handling.
                Do
                    dbcKonflikt.Execute()
                    If dbcKonflikt.HasErrors Then
                        Dim dbError = dbcKonflikt.GetLastError()
                        If setCheckStrict.GetBoolean Then
                            MessageBox.Show(dbError.Text, "Terminkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Move = False
                            Exit Function
                        Else
                            If dbError.Error = Database.Fehler.ConflictHolidayWarning Then
                                If setCheckHoliday.GetBoolean Then
                                    MessageBox.Show(dbError.Text, "Terminkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Move = False
                                    Exit Function
                                End If
                            End If
                        End If
                        ' Automatic release of a busy room or device applies only to appointments
                        ' with TER_LEI_ID above 0.
                        If dts.GetInteger("TER_LEI_ID") > 0 Then
                            Select Case dbError.Error
                                Case Database.Fehler.ConflictRoomBusyWarning ' Raumkonflikt
                                    ' A trial run with @rau_id 0 decides the outcome. If it no
                                    ' longer reports a busy room, rau_id becomes 0, and that value
                                    ' also reaches the update below. If the room conflict remains,
                                    ' the user is asked as usual.
                                    If Not roomChanged AndAlso setAutomoveRoom.GetBoolean Then
                                        dbcKonflikt.GetParameter("@rau_id").ValueObject = 0
                                        dbcKonflikt.Execute()
                                        If Not dbcKonflikt.HasErrors OrElse dbcKonflikt.GetLastError().Error <> Database.Fehler.ConflictRoomBusyWarning Then
                                            rau_id = 0
                                            Continue Do
                                        End If

                                    End If

                                Case Database.Fehler.ConflictDeviceBusyWarning ' Gerätekonflikt
                                    ' Works the same way as the room release, but for the device
                                    ' and @ger_id.
                                    If Not deviceChanged AndAlso setAutomoveDevice.GetBoolean Then
                                        dbcKonflikt.GetParameter("@ger_id").ValueObject = 0
                                        dbcKonflikt.Execute()
                                        If Not dbcKonflikt.HasErrors OrElse dbcKonflikt.GetLastError().Error <> Database.Fehler.ConflictDeviceBusyWarning Then
                                            ger_id = 0
                                            Continue Do
                                        End If

                                    End If

                            End Select

                        End If
                        If MessageBox.Show(String.Concat(dbError.Text, vbNewLine, "Wollen Sie den Termin dennoch speichern?"), "Terminkonflikt", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                            Move = False
                            Exit Function
                        End If
                        ' Overriding a conflict counts as a confirmation, so no further
                        ' setConfirmDrag question follows.
                        hausbesuchBeachten = True
                    End If
                    Exit Do
                Loop
            End If
        End If

        ' CheckZeitenAfterInsert reads the begin, end and resources last set on dbcKonflikt. The
        ' excluded types include BESPRECHUNG, whose path does not set dbcKonflikt in this call.
        Select Case dts.GetInteger("TER_TYP")
            Case Database.TerminTyp.VERWALTUNG, Database.TerminTyp.BESPRECHUNG, Database.TerminTyp.URLAUB, Database.TerminTyp.FEIERTAG
                ' no action here
            Case Else
                If Not Database.DbTermin.CheckZeitenAfterInsert(dts.GetInteger("TER_ID"), dbcUpdateTermin.GetParameter("@multi").ValueObject, dbcKonflikt.GetParameter("@beginn").ValueObject, dbcKonflikt.GetParameter("@ende").ValueObject, dbcKonflikt.GetParameter("@mit_id").ValueObject, dbcKonflikt.GetParameter("@rau_id").ValueObject, dbcKonflikt.GetParameter("@ger_id").ValueObject, False, hausbesuchBeachten) Then
                    Move = False
                    Exit Function
                End If
        End Select

        ' The drag confirmation is asked only if no earlier prompt was answered with Yes and
        ' setConfirmDrag is on.
        If Not hausbesuchBeachten Then
            If setConfirmDrag.GetBoolean() AndAlso MessageBox.Show(question, "Termin verschieben", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Move = False
                Exit Function
            End If
        End If

        ' Update parameters take the current login and setInit. The series id and group limits are
        ' copied unchanged from the stored row.
        dbcUpdateTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdateTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdateTermin.GetParameter("@init").ValueObject = setInit.GetBoolean
        dbcUpdateTermin.GetParameter("@beginn").ValueObject = beginn
        dbcUpdateTermin.GetParameter("@ser_id").ValueObject = dts.GetValue("TER_SER_ID")
        dbcUpdateTermin.GetParameter("@full").ValueObject = False
        dbcUpdateTermin.ShowErrors = True
        dbcUpdateTermin.GetParameter("@id").ValueObject = index
        ' DBNull ids are resolved to the stored ones here, so the protocol entry below also
        ' receives real values.
        If mit_id Is DBNull.Value Then mit_id = dts.GetValue("TER_MIT_ID")
        dbcUpdateTermin.GetParameter("@mit_id").ValueObject = mit_id
        If rau_id Is DBNull.Value Then rau_id = dts.GetValue("TER_RAU_ID")
        dbcUpdateTermin.GetParameter("@rau_id").ValueObject = rau_id
        If ger_id Is DBNull.Value Then ger_id = dts.GetValue("TER_GER_ID")
        dbcUpdateTermin.GetParameter("@ger_id").ValueObject = ger_id
        dbcUpdateTermin.GetParameter("@gru_minimum").ValueObject = dts.GetValue("TER_GRU_MINIMUM")
        dbcUpdateTermin.GetParameter("@gru_maximum").ValueObject = dts.GetValue("TER_GRU_MAXIMUM")
        dbcUpdateTermin.GetParameter("@terminprotokoll").ValueObject = False
        dbcUpdateTermin.Execute()
        ' A failed update returns False before the protocol, the SMS step or any refresh runs.
        If dbcUpdateTermin.HasErrors Then
            Move = False
            Exit Function
        End If

        ' The move protocol is written through InsertProtokollMove from the pre-move row and the
        ' final values, only when TerminprotokollActive is set.
        If Database.Database.TerminprotokollActive Then
            Database.DbTermin.InsertProtokollMove(dts, index, beginn, mit_id, rau_id, ger_id)
        End If

        Database.DbTermin.Update(index, Nothing)

        ' Uses the same SMS rule as the multi-dialog path and the values read before the move.
        If Database.Database.AzureFlag = 1 Then
            If Database.DbSms.IsActive Then
                If dts.GetInteger("TER_SMS") > 0 Then
                    If dts.GetString("TER_STATUS") = Database.TerminStatus.TERMINIERT.ToString() Then
                        Database.DbSms.UpdateTerminAsync(dts.GetInteger("TER_TYP"), dts.GetInteger("TER_ID"), dts.GetGuid("TER_GUID"))
                    End If
                End If
            End If
        End If

        ' The selection is reset and the moved id is handed to NewSelectedIndex before the
        ' refreshes below.
        CalendarGrid.SelectedIndex = Nothing
        CalendarGrid.NewSelectedIndex = index

        Me.Refresh()
        GruppeTask.Refresh()
        TerminTask.Refresh()

        Move = True
    End Function

#Region " Print Methods "

    ''' <summary>
    ''' Prints the visible calendar through CalendarPrinter and, if the user chose it, a list
    ''' report. It stores the layout, printer and page settings afterwards.
    ''' </summary>
    Public Sub Print()
        Dim printer As New Control.CalendarPrinter()

        ' Keys are the status captions, so they must be distinct, because Hashtable.Add throws on
        ' a duplicate key. The brushes are disposed at the end on every path, including when no
        ' printer is available.
        Dim colors As New Hashtable()
        colors.Add(staTerminAbgesagt.Text, New SolidBrush(staTerminAbgesagt.Color))
        colors.Add(staTerminArchivierbar.Text, New SolidBrush(staTerminArchivierbar.Color))
        colors.Add(staTerminAusgefallen.Text, New SolidBrush(staTerminAusgefallen.Color))
        colors.Add(staTerminFrei.Text, New SolidBrush(staTerminFrei.Color))
        colors.Add(staTerminGeloescht.Text, New SolidBrush(staTerminGeloescht.Color))
        colors.Add(staTerminInitialisiert.Text, New SolidBrush(staTerminInitialisiert.Color))
        colors.Add(staTerminReserviert.Text, New SolidBrush(staTerminReserviert.Color))
        colors.Add(staTerminTerminiert.Text, New SolidBrush(staTerminTerminiert.Color))
        colors.Add(staTerminWahrgenommen.Text, New SolidBrush(staTerminWahrgenommen.Color))
        printer.StatusColors = colors

        Dim settings = setCalendarPrinter.GetString()

        printer.Patient = Patient

        ' Patient 0 means calendar mode. Otherwise the title is the patient's name read from
        ' ST_PATIENT.
        If Patient = 0 Then
            printer.CalendarName = dtsKalender.GetString("KAL_NAME")
        Else
            printer.CalendarName = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT PAT_NAME FROM ST_PATIENT WHERE PAT_ID = " & DataConvert.Write(Patient), True))
        End If

        ' A stored layout is loaded only when the setting is non-empty. Otherwise the printer
        ' keeps its own defaults.
        If settings > "" Then
            printer.Settings.Load(settings)
        End If

        Control.PrintSettings.ParsePrinterSettings(setCalendarPrinterDevice.GetString(), False, True)

        If Not Control.PrintSettings.NoPrinter Then

            ' When the printer settings are to be saved, device and page settings are written at
            ' once and IsValid is set, so they are saved again after printing.
            If Control.PrintSettings.ShouldSave Then
                setCalendarPrinterDevice.SetValue(Control.PrintSettings.PrinterSettings.ToString())
                setCalendarPrinterPage.SetValue(Control.PrintSettings.PrinterSettings.DefaultPageSettings.ToString())
                Control.PrintSettings.IsValid = True
            End If

            Dim pageSettings = setCalendarPrinterPage.GetString()

            ' Stored page settings take priority. Without them all four margins are set to 59, in
            ' the hundredths of an inch used by Printing.Margins.
            If pageSettings > "" Then
                Control.PrintSettings.ParsePageSettings(pageSettings)
            Else
                Control.PrintSettings.PrinterSettings.DefaultPageSettings.Margins = New Printing.Margins(59, 59, 59, 59)
            End If

            ' The header's tables are merged into the grid's DataSet so the printer gets both.
            ' After Refresh, both properties point to dtsGrid.DataSet.
            Dim ds1 = DirectCast(CalendarGrid.DataSource, DataSet)
            Dim ds2 = DirectCast(CalendarHeader.DataSource, DataSet)
            ds1.Merge(ds2)
            printer.DataSource = ds1
            ' The list report follows only a successful print with PrintList enabled.
            If printer.Print() Then
                If printer.Settings.PrintList Then
                    PrintList(printer)
                End If
            End If

            ' The layout is saved whatever the print result, so changes made in the printer's
            ' settings persist.
            setCalendarPrinter.SetValue(printer.Settings.ToString())

            If Control.PrintSettings.IsValid Then
                setCalendarPrinterDevice.SetValue(Control.PrintSettings.PrinterSettings.ToString())
                setCalendarPrinterPage.SetValue(Control.PrintSettings.PrinterSettings.DefaultPageSettings.ToString())
            End If

        End If

        For Each brush As Brush In colors.Values
            brush.Dispose()
        Next

    End Sub

    ''' <summary>
    ''' Opens the terminkalender.rpx report for the same calendar or patient and the date range
    ''' chosen in the printer.
    ''' </summary>
    Private Sub PrintList(ByVal printer As Control.CalendarPrinter)
        Dim report As New ReportViewer()
        report.Text += " - " & printer.CalendarName
        report.ReportName = "terminkalender.rpx"
        ' In patient mode KAL_ID is 0 and PAT_ID carries the patient. In calendar mode Patient is
        ' 0.
        If Patient = 0 Then
            report.Parameters.Add("@KAL_ID", dtsKalender.GetInteger("KAL_ID"))
        Else
            report.Parameters.Add("@KAL_ID", 0)
        End If
        report.Parameters.Add("@PAT_ID", Patient)
        report.Parameters.Add("@BEGINN", printer.StartDate)
        report.Parameters.Add("@ENDE", printer.EndDate)
        report.Show()
    End Sub

#End Region

#Region " Data Methods "

    ''' <summary>
    ''' Reloads the appointments for the current Datum from dbcTermin into dtsGrid and rebinds both
    ''' grids.
    ''' </summary>
    Public Overrides Sub Refresh()
        ' The table is cleared first, so Fill does not add rows on top of the previous load.
        dtsGrid.ClearTable(dbcTermin.TableName)

        dbcTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' Exactly one filter is filled: the calendar IndexValue when Patient is 0, otherwise the
        ' patient. The other filter is set to an empty string.
        If Patient = 0 Then
            dbcTermin.GetParameter("@kal_id").ValueObject = IndexValue
            dbcTermin.GetParameter("@pat_id").Value = ""
        Else
            dbcTermin.GetParameter("@kal_id").Value = ""
            dbcTermin.GetParameter("@pat_id").ValueObject = Patient
        End If
        dbcTermin.GetParameter("@datum").ValueObject = Datum
        dbcTermin.Fill(dtsGrid.DataSet)
        ' The grids are rebound only after a successful fill. On an error they keep their binding
        ' while the table stays cleared.
        If Not dbcTermin.HasErrors Then
            CalendarHeader.DataSource = dtsGrid.DataSet
            CalendarGrid.DataSource = dtsGrid.DataSet
        End If
    End Sub

#End Region

End Class
