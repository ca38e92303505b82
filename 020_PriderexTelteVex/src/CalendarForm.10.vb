' Handles the calendar form's events: info lookups, selection and double clicks from the grid and
' header, moving or resizing an appointment cell, grid scrolling, dialog accept callbacks, timer
' work, task-pane requests and menu commands. Scroll state lives in m_GridScrollTop, which
' GridScrollHandler, ScrollSet, ScrollReset and GridScrollSetHandler all read or write.
' SelectedIndexChangedHandler sets SelectedCalendar and SelectedCell, which the e-mail and print
' commands then read. Closed dialogs pass from FormClosingHandler into m_DisposeQueue, and
' TimerTickHandler later takes them out, detaches their handlers and disposes them.
Imports Priderex.Control
Imports Priderex.Common
Imports Priderex.TelteVex.Database

Partial Public Class CalendarForm
    Inherits FormBase

#Region "Fields"

#End Region

#Region "Form - Handler"

    ''' <summary>
    ''' Removes any closing FormBase from the main window's child list. Dialogs are only queued
    ''' here, not disposed, so disposal waits until the closing event has finished; TimerTickHandler
    ''' later detaches the handlers this form attached and disposes the dialog.
    ''' </summary>
    Friend Sub FormClosingHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If TypeOf (sender) Is FormBase Then
            MainWindow.RemoveChildForm(CType(sender, FormBase))
            'Queue Dialog
            If TypeOf (sender) Is DialogBase Then
                m_DisposeQueue.Enqueue(sender)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills row with the first record that dbcInfo returns for the id and the current login key.
    ''' When the query gives no rows, no TER_ID column or throws, row is left as the caller passed
    ''' it, so callers must cope with an unchanged row.
    ''' </summary>
    Private Sub GridCellInfoHandler(ByVal value As Object, ByRef row As DataRow) Handles CalendarGrid.AppointmentCellInfo, CalendarHeader.AppointmentCellInfo
        Try
            Dim lDbDataSet As New DbDataSet
            dbcInfo.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
            dbcInfo.GetParameter("@id").ValueObject = value
            dbcInfo.Fill(lDbDataSet.DataSet)
            If lDbDataSet.Rows IsNot Nothing AndAlso lDbDataSet.Rows.Count > 0 AndAlso lDbDataSet.DataTable.Columns.Contains("TER_ID") Then
                row = lDbDataSet.Rows(0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GridDoubleClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles CalendarGrid.DoubleClick
        Insert()
    End Sub

    ''' <summary>
    ''' Makes the panel's scroll range follow the grid's height. Width 0 keeps horizontal scrolling
    ''' out of it.
    ''' </summary>
    Private Sub GridHeightChangedHandler(ByVal value As Integer) Handles CalendarGrid.HeightChanged
        panGrid.AutoScrollMinSize = New Size(0, value)
    End Sub

    Private Sub GridMouseDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CalendarGrid.MouseDown
        ' Stored in screen coordinates, so the point stays meaningful whichever control raised the
        ' event.
        m_MouseLocation = CType(sender, System.Windows.Forms.Control).PointToScreen(New Point(e.X, e.Y))
    End Sub

    Private Sub GridScrollHandler() Handles CalendarGrid.Scrolled
        ' Reading AutoScrollPosition gives a negative Y when scrolled down, so it is negated to
        ' get a positive top offset; a position of -240 is stored as 240.
        m_GridScrollTop = -panGrid.AutoScrollPosition.Y
    End Sub

    ''' <summary>
    ''' A non-negative y asks for that offset to become the top of the view, but only if it lies
    ''' above the current top. A negative y marks the point -y, which must fit above the bottom edge
    ''' plus a margin of lHour. Example: HourHeight 60 and time scale base 4 give lHour = (60 + 2 +
    ''' 1) \ 4 = 15. With y = -900, top 400 and panel height 450, 915 &gt; 850, so the view scrolls
    ''' to 900 + 15 - 450 + 1 = 466. Every other y leaves the view where it is.
    ''' </summary>
    Private Sub GridScrollSetHandler(ByVal y As Integer) Handles CalendarGrid.ScrollSet
        Dim lHour As Integer
        Dim lTimeScale As Integer

        If y >= 0 AndAlso y < m_GridScrollTop Then
            ScrollSet(y)

        ElseIf y < 0 Then
            lTimeScale = CalendarGrid.GetTimeScaleBase
            lHour = (CalendarGrid.HourHeight + (lTimeScale \ 2) + 1) \ lTimeScale

            If (-y + lHour > m_GridScrollTop + panGrid.Height) Then
                ScrollSet(-y + lHour - panGrid.Height + 1)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Accepting callback for TerminDialog; TimerTickHandler detaches it. result starts as OK and
    ''' becomes Error only when the serie dialog is cancelled. That early exit also skips the
    ''' ShowTermine dialog, the Zuzahlung check and the reselect.
    ''' </summary>
    Private Sub RefreshAfterChangeHandler(ByVal form As DialogBase, _
                                          ByRef result As DialogBaseResult)

        result = DialogBaseResult.OK
        If TypeOf (form) Is TerminDialog Then
            If CType(form, TerminDialog).Serie IsNot DBNull.Value Then
                ' The Using block disposes the serie dialog on the Exit Sub path as well.
                Using lDialog As New SerieDialog
                    ' Copying TopMost keeps the serie dialog from opening behind a topmost edit
                    ' dialog.
                    lDialog.TopMost = form.TopMost
                    lDialog.IndexValue = CType(form, TerminDialog).Serie
                    lDialog.Sms = CType(form, TerminDialog).chkSMS.Checked
                    If lDialog.ShowDialog() = DialogResult.Cancel Then
                        result = DialogBaseResult.Error
                        Exit Sub
                    End If
                End Using
                ' The form and the three task panes are refreshed here only in the serie case.
                Refresh()
                AuftragTask.Refresh()
                GruppeTask.Refresh()
                TerminTask.Refresh()
            End If

            If CType(form, TerminDialog).ShowTermine Then
                ' The flag is cleared before showing, and the dialog reference is released after
                ' it closes, so each request shows the list once.
                CType(form, TerminDialog).ShowTermine = False
                If CType(form, TerminDialog).ShowTermineDialog IsNot Nothing Then
                    CType(form, TerminDialog).ShowTermineDialog.ShowDialog()
                    CType(form, TerminDialog).ShowTermineDialog = Nothing
                End If
            End If

            CheckZuzahlungsaufforderung(CType(form, TerminDialog).IdValue)
        End If
        ' Clearing SelectedIndex before setting NewSelectedIndex drops the old selection and
        ' targets the edited record's id. This runs for any dialog type, not only TerminDialog.
        CalendarGrid.SelectedIndex = Nothing
        CalendarGrid.NewSelectedIndex = form.IdValue
    End Sub

    ''' <summary>
    ''' Accepting callback for TerminInsertDialog and TerminSearchDialog. A search dialog skips the
    ''' type block and only reselects and refreshes. For inserts the checks run in order:
    ''' Hausbesuch, conflicts, then times. The first one that fails returns a non-OK result and
    ''' exits before the reselect and refresh.
    ''' </summary>
    Friend Sub RefreshAfterInsertHandler(ByVal form As DialogBase, _
                                         ByRef result As DialogBaseResult)

        result = DialogBaseResult.OK
        If TypeOf (form) Is TerminInsertDialog Then

            ' In VB a Nothing string compares equal to "", so this branch runs when Serienmuster
            ' is empty or Nothing; series inserts skip all three checks and the SMS update.
            If CType(form, TerminInsertDialog).Serienmuster <= "" Then
                If Not DbTermin.CheckHausbesuchAfterInsert(form.IdValue, True) Then
                    result = DialogBaseResult.Error
                    Exit Sub
                End If

                ' The conflict check's own result is returned unchanged, so the caller sees
                ' whatever non-OK value it gave.
                result = DbTermin.CheckKonfliktAfterInsert(form.IdValue, True)
                If result <> DialogBaseResult.OK Then
                    Exit Sub
                End If
                Select Case CType(form, TerminInsertDialog).Typ
                    ' These types skip the time check, as they do in CellUpdateHandler, which also
                    ' skips Memo.
                    Case TerminTyp.Besprechung, TerminTyp.Meeting, TerminTyp.Programmhinweis
                        'Nichts
                    Case Else
                        ' Only the new id is passed; the times and resources are left empty here,
                        ' while CellUpdateHandler passes the dropped cell's times and stored
                        ' resources.
                        If Not DbTermin.CheckZeitenAfterInsert(form.IdValue, DBNull.Value, Nothing, Nothing, Nothing, Nothing, Nothing, True, False) Then
                            result = DialogBaseResult.Error
                            Exit Sub
                        End If
                End Select
                ' The appointment is kept: its SMS reminder goes to the service, as after a drop.
                If Database.Database.AzureFlag = 1 AndAlso DbSms.IsActive Then
                    DbSms.UpdateTerminAsync(CType(form, TerminInsertDialog).Typ, form.IdValue, Nothing)
                End If
            End If

            If CType(form, TerminInsertDialog).ShowTermine Then
                CType(form, TerminInsertDialog).ShowTermine = False
                If CType(form, TerminInsertDialog).ShowTermineDialog IsNot Nothing Then
                    CType(form, TerminInsertDialog).ShowTermineDialog.ShowDialog()
                    CType(form, TerminInsertDialog).ShowTermineDialog = Nothing
                End If
            End If
        End If

        CalendarGrid.SelectedIndex = Nothing
        CalendarGrid.NewSelectedIndex = form.IdValue

        ' The full refresh happens only on the success path; each early exit above leaves the view
        ' as it was.
        Refresh()
        AuftragTask.Refresh()
        GruppeTask.Refresh()
        TerminTask.Refresh()
    End Sub

    Private Sub ScrollSet(ByVal y As Integer)
        If y <> -panGrid.AutoScrollPosition.Y Then
            m_GridScrollTop = y
            panGrid.AutoScrollPosition = New Point(0, m_GridScrollTop)
            CalendarGrid.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the stored top. If the panel has drifted from m_GridScrollTop it is moved back; if
    ''' not, ScrollSet does nothing.
    ''' </summary>
    Private Sub ScrollReset() Handles CalendarGrid.ScrollReset
        ScrollSet(m_GridScrollTop)
    End Sub

    ''' <summary>
    ''' The grid and the header both raise this event. The sender becomes SelectedCalendar and the
    ''' other one is cleared, so only one of them holds a selection at a time. A Blocker cell
    ''' disables Change and Delete whatever value is. Otherwise both are enabled exactly when value
    ''' is not Nothing.
    ''' </summary>
    Private Sub SelectedIndexChangedHandler(ByVal sender As CalendarBase, ByVal value As Object) Handles CalendarGrid.SelectedIndexChanged, CalendarHeader.SelectedIndexChanged
        SelectedCalendar = sender
        If TypeOf (SelectedCalendar) Is CalendarHeader Then
            CalendarGrid.ClearSelection()
        Else
            CalendarHeader.ClearSelection()
        End If

        Dim lSelectedCells As ArrayList = SelectedCalendar.SelectedCells
        If lSelectedCells.Count > 0 Then
            SelectedCell = lSelectedCells(0)
            If SelectedCell.Typ = TerminTyp.Blocker Then
                MainWindow.ToolBarForm.ChangeEnabled = False
                MainWindow.ToolBarForm.DeleteEnabled = False
                Exit Sub
            End If
        Else
            SelectedCell = Nothing
        End If

        MainWindow.ToolBarForm.ChangeEnabled = (value IsNot Nothing)
        MainWindow.ToolBarForm.DeleteEnabled = (value IsNot Nothing)
    End Sub

    Private Sub AppointmentDoubleClickHandler(ByVal value As Object) Handles CalendarGrid.AppointmentDoubleClick, CalendarHeader.AppointmentDoubleClick
        Change()
    End Sub

    ''' <summary>
    ''' Runs after a cell was moved or resized in the grid, with the new Beginn and Ende in the
    ''' cell. Steps: rights check, reload the stored record, conflict check, time check, then
    ''' update. A rejection calls Refresh, which redraws the grid and drops the dragged change.
    ''' </summary>
    Private Sub CellUpdateHandler(ByVal cell As CalendarCell) Handles CalendarGrid.CellUpdate
        If Not CheckTerminRights(cell.Mitarbeiter, True) Then
            'Termin updaten und Änderungen rückgänig machen
            Refresh()
            Exit Sub
        End If

        Dim lDataSet As New DbDataSet
        dbcGetTermin.GetParameter("@id").ValueObject = cell.IndexValue
        dbcGetTermin.Fill(lDataSet.DataSet)

        ' If the read fails, or the status is ABGESAGT, the handler ends without writing and
        ' without calling Refresh.
        If Not dbcGetTermin.HasErrors Then
            Dim lMitarbeiterId As Object
            Dim lRaumId As Object
            Dim lGeraetId As Object

            If lDataSet.GetString("TER_STATUS") <> TerminStatus.ABGESAGT.ToString() Then
                ' Resources come from the stored record, not from the cell, so only begin and end
                ' can change through a drag.
                lMitarbeiterId = lDataSet.GetValue("TER_MIT_ID")
                lRaumId = lDataSet.GetValue("TER_RAU_ID")
                lGeraetId = lDataSet.GetValue("TER_GER_ID")

                'Normale Termin auf Konflikte mit gleichem Patienten prüfen
                Dim lError As DbError
                ' A Besprechung is checked by its own command, which gets no resource ids; all
                ' other types are checked against Mitarbeiter, Raum and Geraet.
                If lDataSet.GetInteger("TER_TYP") = TerminTyp.Besprechung Then
                    dbcKonfliktBesprechung.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                    dbcKonfliktBesprechung.GetParameter("@id").ValueObject = cell.IndexValue
                    dbcKonfliktBesprechung.GetParameter("@beginn").ValueObject = cell.Beginn
                    dbcKonfliktBesprechung.GetParameter("@ende").ValueObject = cell.Ende
                    dbcKonfliktBesprechung.Execute()
                    If dbcKonfliktBesprechung.HasErrors Then
                        lError = dbcKonfliktBesprechung.GetLastError
                        ' Decision order, the same in both branches. With the strict setting any
                        ' conflict is shown and aborts. Otherwise a holiday warning aborts when
                        ' setCheckHoliday is on. Any other conflict asks Yes/No with No as the
                        ' default, and every answer but Yes aborts.
                        If setCheckStrict.GetBoolean Then
                            MessageBox.Show(lError.Text, _
                                            "Terminkonflikt", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Information)
                            Refresh()
                            Exit Sub
                        Else
                            If lError.Error = Fehler.ConflictHolidayWarning AndAlso setCheckHoliday.GetBoolean Then
                                MessageBox.Show(lError.Text, _
                                                "Terminkonflikt", _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Information)
                                Refresh()
                                Exit Sub
                            Else
                                If MessageBox.Show(lError.Text & vbCrLf & "Wollen Sie die Termine dennoch speichern?", _
                                                   "Terminkonflikt", _
                                                   MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Question, _
                                                   MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                                    'Termin updaten und Änderungen rückgänig machen
                                    Refresh()
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                Else
                    dbcKonflikt.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                    dbcKonflikt.GetParameter("@id").ValueObject = cell.IndexValue
                    dbcKonflikt.GetParameter("@beginn").ValueObject = cell.Beginn
                    dbcKonflikt.GetParameter("@ende").ValueObject = cell.Ende
                    dbcKonflikt.GetParameter("@mit_id").ValueObject = lMitarbeiterId
                    dbcKonflikt.GetParameter("@rau_id").ValueObject = lRaumId
                    dbcKonflikt.GetParameter("@ger_id").ValueObject = lGeraetId
                    dbcKonflikt.Execute()
                    If dbcKonflikt.HasErrors Then
                        lError = dbcKonflikt.GetLastError
                        If setCheckStrict.GetBoolean Then
                            MessageBox.Show(lError.Text, _
                                            "Terminkonflikt", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Information)
                            Refresh()
                            Exit Sub
                        Else
                            If (lError.Error = Fehler.ConflictHolidayWarning AndAlso setCheckHoliday.GetBoolean) Then
                                MessageBox.Show(lError.Text, _
                                                "Terminkonflikt", _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Information)
                                Refresh()
                                Exit Sub
                            Else
                                If MessageBox.Show(lError.Text & vbCrLf & "Wollen Sie den Termin dennoch speichern?", _
                                                   "Terminkonflikt", _
                                                   MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Question, _
                                                   MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                                    'Termin updaten und Änderungen rückgänig machen
                                    Refresh()
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If

                ' Memo is also excluded here, unlike the insert path.
                Select Case (CType(lDataSet.GetInteger("TER_TYP"), TerminTyp))
                    Case TerminTyp.Besprechung, TerminTyp.Meeting, TerminTyp.Programmhinweis, TerminTyp.Memo
                        'Nichts
                    Case Else
                        ' The new times from the cell go in together with the stored resources.
                        ' The flags differ from the insert call, which passes True, False.
                        If Not DbTermin.CheckZeitenAfterInsert(cell.IndexValue, DBNull.Value, cell.Beginn, cell.Ende, lMitarbeiterId, lRaumId, lGeraetId, False, False) Then
                            'Termin updaten und Änderungen rückgänig machen
                            Refresh()
                            Exit Sub
                        End If
                End Select

                ' These values are shared by every row written below. Category, series, text,
                ' status and the other flags are copied from the stored record, so only begin, end
                ' and duration change.
                dbcUpdateTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcUpdateTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcUpdateTermin.GetParameter("@init").ValueObject = setInit.GetBoolean
                dbcUpdateTermin.GetParameter("@beginn").ValueObject = cell.Beginn
                dbcUpdateTermin.GetParameter("@kat_id").ValueObject = lDataSet.GetValue("TER_KAT_ID")
                dbcUpdateTermin.GetParameter("@ende").ValueObject = cell.Ende
                dbcUpdateTermin.GetParameter("@dauer").ValueObject = cell.Dauer
                dbcUpdateTermin.GetParameter("@ser_id").ValueObject = lDataSet.GetValue("TER_SER_ID")
                dbcUpdateTermin.GetParameter("@hausbesuch").ValueObject = lDataSet.GetValue("TER_HAUSBESUCH")
                dbcUpdateTermin.GetParameter("@wegegeld").ValueObject = lDataSet.GetValue("TER_WEGEGELD")
                dbcUpdateTermin.GetParameter("@videobehandlung").ValueObject = lDataSet.GetValue("TER_VIDEOBEHANDLUNG")
                dbcUpdateTermin.GetParameter("@text").ValueObject = lDataSet.GetValue("TER_TEXT")
                dbcUpdateTermin.GetParameter("@status").ValueObject = lDataSet.GetValue("TER_STATUS")
                dbcUpdateTermin.GetParameter("@full").ValueObject = True
                dbcUpdateTermin.GetParameter("@terminprotokoll").ValueObject = Database.Database.TerminprotokollActive
                ' Minimum and maximum are sent only for Gruppe appointments.
                If lDataSet.GetInteger("TER_TYP") = TerminTyp.Gruppe Then
                    dbcUpdateTermin.GetParameter("@gru_minimum").ValueObject = lDataSet.GetValue("TER_GRU_MINIMUM")
                    dbcUpdateTermin.GetParameter("@gru_maximum").ValueObject = lDataSet.GetValue("TER_GRU_MAXIMUM")
                End If

                ' A Besprechung is written for every participant row; the question defaults to No,
                ' and any other answer redraws and aborts.
                If lDataSet.GetInteger("TER_TYP") = TerminTyp.Besprechung Then
                    If MessageBox.Show("Der geänderte Termin ist eine Besprechung. Wollen Sie die Termine aller Teilnehmer ändern?", _
                                       "Termin ändern", _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        Refresh()
                        Exit Sub
                    End If

                    ' With ShowErrors off, a failing row is not reported on its own. The first
                    ' failing row rolls back the transaction, shows its error once and stops the
                    ' loop.
                    dbcUpdateTermin.ShowErrors = False
                    dbcUpdateTermin.BeginTransaction()

                    Dim lChildDataSet As New DbDataSet
                    ' Participant rows are the non-deleted rows with the same TER_GUID; each one
                    ' keeps its own Mitarbeiter, Raum and Geraet.
                    DbCommand.Fill(lChildDataSet.DataSet, "select TER_ID, TER_MIT_ID, TER_RAU_ID, TER_GER_ID from ST_TERMIN where TER_GUID = " & DataConvert.Write(lDataSet.GetValue("TER_GUID")) & " and TER_DELETED = 0", True)
                    If lChildDataSet.Rows IsNot Nothing Then
                        For Each lChildRow As DataRow In lChildDataSet.Rows
                            dbcUpdateTermin.GetParameter("@id").ValueObject = lChildRow("TER_ID")
                            dbcUpdateTermin.GetParameter("@mit_id").ValueObject = lChildRow("TER_MIT_ID")
                            dbcUpdateTermin.GetParameter("@rau_id").ValueObject = lChildRow("TER_RAU_ID")
                            dbcUpdateTermin.GetParameter("@ger_id").ValueObject = lChildRow("TER_GER_ID")
                            dbcUpdateTermin.Execute()
                            If dbcUpdateTermin.HasErrors Then
                                dbcUpdateTermin.Rollback()
                                dbcUpdateTermin.ShowError(True)
                                Exit For
                            End If
                        Next
                    End If

                    ' HasErrors here reflects the last Execute, so the commit is made only when no
                    ' row failed. It is also made when no rows were found.
                    If Not dbcUpdateTermin.HasErrors Then
                        dbcUpdateTermin.Commit()
                    End If
                Else
                    ' A single record reports its own errors through the command.
                    dbcUpdateTermin.ShowErrors = True
                    dbcUpdateTermin.GetParameter("@id").ValueObject = cell.IndexValue
                    dbcUpdateTermin.GetParameter("@mit_id").ValueObject = lMitarbeiterId
                    dbcUpdateTermin.GetParameter("@rau_id").ValueObject = lRaumId
                    dbcUpdateTermin.GetParameter("@ger_id").ValueObject = lGeraetId
                    dbcUpdateTermin.Execute()
                End If

                ' On success the cache entry is updated and the moved cell is reselected in the
                ' calendar that holds it, header or grid.
                If Not dbcUpdateTermin.HasErrors Then
                    'Update Cache
                    DbTermin.Update(cell.IndexValue, Nothing)

                    'Select Changed Calendar
                    If TypeOf (cell) Is CalendarHeaderCell Then
                        CalendarHeader.SelectedIndex = Nothing
                        CalendarHeader.NewSelectedIndex = cell.IndexValue
                    Else
                        CalendarGrid.SelectedIndex = Nothing
                        CalendarGrid.NewSelectedIndex = cell.IndexValue
                    End If
                End If

                ' Redraws whether or not the update succeeded, so a failed write shows the stored
                ' times again.
                Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works only when Maus.GetAsyncKeyState(1) returns 0; otherwise the tick does nothing and the
    ''' timer keeps running. The timer is stopped while the work runs so that no second tick can
    ''' start it again. At most one queued dialog is disposed per tick.
    ''' </summary>
    Private Sub TimerTickHandler(ByVal sender As Object, ByVal e As EventArgs)
        If Maus.GetAsyncKeyState(1) = 0 Then
            m_Timer.Enabled = False
            'dispose Dialogs
            Try
                If m_DisposeQueue.Count > 0 Then
                    Dim lDialog As DialogBase = m_DisposeQueue.Dequeue
                    ' Detaches the same handlers that were attached by dialog type: insert and
                    ' search dialogs use the insert callback, TerminDialog the change callback.
                    ' This removes the links from the dialog to this form before Dispose.
                    If TypeOf (lDialog) Is TerminInsertDialog OrElse TypeOf (lDialog) Is TerminSearchDialog Then
                        RemoveHandler lDialog.Accepting, AddressOf RefreshAfterInsertHandler
                    End If
                    If TypeOf (lDialog) Is TerminDialog Then
                        RemoveHandler lDialog.Accepting, AddressOf RefreshAfterChangeHandler
                    End If

                    RemoveHandler lDialog.Closing, AddressOf FormClosingHandler
                    lDialog.Dispose()

                    'Wichtig für die Anzeige der Reports
                    DataSetFactory.FlushMemory()
                End If
            Catch

            End Try
            'TerminSynchronization aufrufen
            If FormBase.TimerInterval > 0 Then
                Try
                    TerminSynchronize()
                Catch
                End Try
            End If

            ' Both blocks above catch their exceptions, so this line is always reached and the
            ' timer is restarted.
            m_Timer.Enabled = True
        End If
    End Sub

    Private Sub AuftragSearchAppointmentHandler(ByVal contractId As Object, _
                                                ByVal patientId As Object) Handles m_AuftragTask.AppointmentContractSearch
        ' Requests from the task panes are acted on only while the form has a parent.
        If Parent IsNot Nothing Then
            SearchTermin(contractId, patientId, Nothing)
        End If
    End Sub

    Private Sub AuftragLeistungSearchAppointmentHandler(ByVal contractTaskId As Object, _
                                                        ByVal patientId As Object) Handles m_AuftragTask.AppointmentTaskSearch
        If Parent IsNot Nothing Then
            SearchTerminLeistung(contractTaskId, patientId)
        End If
    End Sub

    Private Sub PatientCreateAppointmentHandler(ByVal contractId As Object, _
                                                ByVal patientId As Object) Handles m_PatientTask.AppointmentSearch
        If Parent IsNot Nothing Then
            ' The patient pane takes the same search path as the contract search, with no third
            ' argument.
            SearchTermin(contractId, patientId, Nothing)
        End If
    End Sub

    Private Sub GruppeCreateAppointmentHandler() Handles m_GruppeTask.AppointmentCreate
        If Parent IsNot Nothing Then
            InsertFromGruppe(GruppeTask.SelectedId)
        End If
    End Sub

    Private Sub btnLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLeft.Click
        ' Steps Datum by seven days in week view and by one day otherwise.
        If CalendarGrid.IsWeek Then
            Datum = Datum.AddDays(-7)
        Else
            Datum = Datum.AddDays(-1)
        End If
    End Sub

    Private Sub btnRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRight.Click
        If CalendarGrid.IsWeek Then
            Datum = Datum.AddDays(7)
        Else
            Datum = Datum.AddDays(1)
        End If
    End Sub

    Private Sub menChange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menChange.Click
        Change()
    End Sub

    Private Sub menCustom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menCustom.Click
        Custom()
    End Sub

    Private Sub menChangeSerie_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menChangeSerie.Click
        ChangeSerie()
    End Sub

    Private Sub menDocument_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menDocument.Click
        Document()
    End Sub

    Private Sub menEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menEmail.Click
        ' The first selected cell's IndexValue, or the first element when it is an array, is used
        ' as the id to find the address. A value that does not convert gives 0.
        Dim lSelectedCells As ArrayList = SelectedCalendar.SelectedCells
        If lSelectedCells.Count > 0 Then
            Dim lAppointment As CalendarCell = lSelectedCells(0)

            'Patient Id holen
            Dim lPatientId As Integer
            Try
                If TypeOf (lAppointment.IndexValue) Is Object() Then
                    lPatientId = CInt(CType(lAppointment.IndexValue, Object())(0))
                Else
                    lPatientId = CInt(lAppointment.IndexValue)
                End If
            Catch
                lPatientId = 0
            End Try

            Try
                Dim lTo As String = DbMailSetting.GetPatientMailFromAppointment(lPatientId)
                ' A Nothing address also counts as "", so the else branch handles both a missing
                ' and an empty address.
                If lTo > "" Then
                    Dim lParser As New HtmlTemplateParser(lPatientId)
                    Dim lMail As New Mail
                    lMail.Mode = Mail.MailMode.Normal
                    lMail.Subject = DbMailSetting.Subject
                    lMail.Bcc = DbMailSetting.Bcc
                    lMail.Cc = DbMailSetting.Cc
                    lMail.To = lTo
                    lMail.Port = DbMailSetting.Port
                    lMail.SSL = DbMailSetting.SSL
                    lMail.Benutzer = DbMailSetting.Benutzer
                    lMail.Passwort = DbMailSetting.Passwort
                    lMail.Message = lParser.ParseTemplate(DbMailSetting.Template, DbMailSetting.Stencil)
                    ' An empty parsed template means no message is sent, and the user is told that
                    ' no matching future appointments were found.
                    If lMail.Message = "" Then
                        MessageBox.Show("Für " & Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " konnten keine zukünftigen Termine mit dem Status 'Terminiert' gefunden werden.",
                                        "E-Mail senden",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        lMail.Server = DbMailSetting.Server
                        lMail.From = DbMailSetting.From
                        If lMail.SendMail Then
                            'Termin auf E-Mail versandt setzen
                            dbcUpdateTerminMailed.GetParameter("@ben_kurz").Value = DbConnection.UserName
                            dbcUpdateTerminMailed.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                            ' The mailed flag is set using the cell's full IndexValue, not the
                            ' converted integer.
                            dbcUpdateTerminMailed.GetParameter("@id").ValueObject = lAppointment.IndexValue
                            dbcUpdateTerminMailed.GetParameter("@mailed").ValueObject = True
                            dbcUpdateTerminMailed.Execute()
                            If Not dbcUpdateTerminMailed.HasErrors Then
                                ' The success message appears only when the mailed flag was
                                ' stored, but the history entry and the refresh run even when that
                                ' update failed.
                                MessageBox.Show("Die Nachricht wurde erfolgreich gesendet.",
                                "E-Mail senden",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                            End If
                            'History wie bei SMS anpassen
                            InsertHistory()


                            Refresh()
                        End If
                        lMail = Nothing
                    End If
                Else
                    MessageBox.Show("Es wurde keine Nachricht gesendet, da keine E-Mail-Adresse angegeben ist.",
                                    "E-Mail senden",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                ' Any exception while looking up, building or sending the mail ends here with its
                ' message shown.
                MessageBox.Show("Es wurde keine Nachricht gesendet. Bitte überprüfen Sie die Einstellungen." & vbCrLf & vbCrLf & "Fehler: " & ex.Message,
                                "E-Mail senden",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            End Try
        End If
    End Sub

    Private Sub menInsert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menInsert.Click
        Insert()
    End Sub

    Private Sub menPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menPrint.Click
        Dim lSelectedCells As ArrayList = SelectedCalendar.SelectedCells
        If lSelectedCells.Count <> 0 Then
            'PAT_ID suchen
            Dim lCell As CalendarCell = lSelectedCells(0)
            ' Looks up the info row for the first selected cell. The cell's PatientMember names
            ' the column that holds the patient id, which is passed to the print dialog as
            ' @PAT_ID.
            Dim lRow As DataRow = SelectedCalendar.GetCellInfo(lCell.IndexValue)

            Dim lDialog As New TerminPrintDialog
            lDialog.Parameters.Add("@PAT_ID", lRow(lCell.PatientMember))
            lDialog.ShowDialog()
        End If
    End Sub

#End Region

End Class
