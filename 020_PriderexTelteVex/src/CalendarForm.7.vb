' Drives the appointment calendar view at run time: refreshing one cell or reloading the plan from
' the database, opening the appointment and group search dialogs, selecting cells, applying
' tooltip and icon settings, and changing appointment status. A status change starts in SetStatus,
' which decides whether it applies to the selected entry alone or to every entry sharing its
' TER_GUID. SetStatus runs dbcStatus and then calls SetCellStatus for each affected row to handle
' series, order and external-update follow-up. RefreshCell and TerminSynchronize rebuild the grid
' through OnFill, saving the selected index before the refill and writing it back afterwards. Show
' reads the hour-height setting for this view before the form is displayed, then scrolls to the
' grid start point.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Database
Partial Public Class CalendarForm
	Inherits FormBase

	''' <summary>
	''' Looks up the cell by id, and an id not on the grid is ignored. It stores the new change time
	''' and sync data, then either redraws only that cell or refills the whole grid. The refill
	''' happens when the sync status, read as an integer, is at least 2 and the status is
	''' "GELOESCHT" in any letter case.
	''' </summary>
	Public Sub RefreshCell(ByVal id As Integer, ByVal timestamp As Date, ByVal syncStatus As Integer, ByVal syncSent As Date)
		Dim cell As CalendarCell
		cell = CalendarGrid.Cells.GetById(id)
		If cell IsNot Nothing Then
			cell.LastChange = timestamp
			cell.RefreshSyncData(syncStatus, syncSent)
			If DataConvert.ReadInteger(cell.SyncStatus) >= 2 AndAlso cell.Status.ToUpper = "GELOESCHT" Then
				Dim indexObject As Object
				' The selected index is held as a plain Object so the same key can be reapplied
				' after OnFill rebuilds the cells.
				indexObject = CalendarGrid.SelectedIndex
				OnFill()
				CalendarGrid.SelectedIndex = indexObject
			Else
				cell.Draw()
			End If
		End If
	End Sub

	''' <summary>
	''' Clears the plan table, then runs dbcLoadPlan once for each row of ST_KALENDERSPALTE. Begin
	''' and end are both that column's KSP_DATUM, and the column's KSP_MIT_ID, KSP_RAU_ID and
	''' KSP_GER_ID are passed along. Results build up in dtsGrid's data set across the loop. The
	''' first failing fill exits at once, which leaves the rows of earlier columns loaded and skips
	''' Me.Refresh.
	''' </summary>
	Public Sub ReloadPlan()
		dtsGrid.ClearTable(dbcLoadPlan.TableName)
		' User name and login time are set once before the loop because every column uses the same
		' values.
		dbcLoadPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcLoadPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		' Jahrensprung
		For Each row As DataRow In dtsGrid.DataSet.Tables("ST_KALENDERSPALTE").Rows
			dbcLoadPlan.GetParameter("@beginn").ValueObject = row("KSP_DATUM")
			dbcLoadPlan.GetParameter("@ende").ValueObject = row("KSP_DATUM")
			dbcLoadPlan.GetParameter("@mit_id").ValueObject = row("KSP_MIT_ID")
			dbcLoadPlan.GetParameter("@rau_id").ValueObject = row("KSP_RAU_ID")
			dbcLoadPlan.GetParameter("@ger_id").ValueObject = row("KSP_GER_ID")
			dbcLoadPlan.Fill(dtsGrid.DataSet)
			If dbcLoadPlan.HasErrors Then Exit Sub
		Next
		Me.Refresh()
	End Sub

	Public Sub SearchTermin()
		' Without a parent the call does nothing; with one, every id is passed as DBNull.
		If Me.Parent IsNot Nothing Then
			SearchTermin(DBNull.Value, DBNull.Value, DBNull.Value)
		End If
	End Sub

	''' <summary>
	''' The rights check for "T" runs before anything else. Ids passed as Nothing become
	''' DBNull.Value, so the dialogs never receive Nothing. The mode setting picks the dialog: the
	''' literal value compared here opens TerminSearchDialog seeded with a start date, and any other
	''' value opens PatientTerminSearchDialog with patient and order. AutoFillPatient is cleared
	''' after the dialog closes.
	''' </summary>
	Private Sub SearchTermin(ByVal auf_id As Object, ByVal pat_id As Object, ByVal gru_id As Object)
		If Not CheckRights("T", True) Then Exit Sub
		If pat_id Is Nothing Then
			pat_id = DBNull.Value
		End If
		If auf_id Is Nothing Then
			auf_id = DBNull.Value
		End If
		If setTerminsucheModus.GetString = "Selnonia" Then
			Dim dlg As New TerminSearchDialog
			' The default is today at the next full hour. For example, at 14:25 Beginn becomes
			' today 15:00. At 23:40, AddHours(24) gives the next day 00:00 while Datum stays
			' today.
			dlg.Datum = Now().Date
			dlg.Beginn = Now().Date.AddHours(DateAndTime.Now.Hour + 1)
			Try
				Dim info As CalendarColumnInfo
				' The grid position at point (0,0) is preferred when it lies in the future.
				' Failing that, the grid's Datum is used if it is in the future, with the
				' next-hour offset added to that date. Any exception from the lookup keeps the
				' defaults set above.
				info = CalendarGrid.PointToInfo(New Point(0, 0), False)
				If info.DateTime > Now() Then
					dlg.Datum = info.Date
					dlg.Beginn = info.DateTime
				ElseIf CalendarGrid.Datum > Now() Then
					dlg.Datum = CalendarGrid.Datum
					dlg.Beginn = CalendarGrid.Datum.AddHours(DateAndTime.Now.Hour + 1)
				End If
			Catch
			End Try
			dlg.Patient = pat_id
			dlg.ShowDialog()
		Else
			Dim dlg As PatientTerminSearchDialog
			dlg = New PatientTerminSearchDialog
			dlg.Patient = pat_id
			dlg.Auftrag = auf_id
			dlg.ShowDialog()
		End If
		AutoFillPatient = False
	End Sub

	''' <summary>
	''' Follows the same flow as SearchTermin but for a single order service. Before any dialog
	''' opens, it reads ALE_OFFEN for ale_id, with NULL counted as 0, and stops with an information
	''' message when the result is 0. The non-literal mode hands the service id to the dialog
	''' instead of an order id.
	''' </summary>
	Private Sub SearchTerminLeistung(ByVal ale_id As Object, ByVal pat_id As Object)
		If Not CheckRights("T", True) Then Exit Sub
		If pat_id Is Nothing Then
			pat_id = DBNull.Value
		End If
		If ale_id Is Nothing Then
			ale_id = DBNull.Value
		End If
		If DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT ISNULL(ALE_OFFEN, 0) FROM ST_AUFTRAG_LEISTUNG WHERE ALE_ID = " & DataConvert.Write(ale_id), True)) = 0 Then
			Dim msg As String
			msg = "Für die ausgewählte Leistung sind bereits alle Termine geplant."
			MessageBox.Show(msg, "Termine suchen", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If
		If setTerminsucheModus.GetString = "Selnonia" Then
			Dim dlg As New TerminSearchDialog
			dlg.Datum = Now().Date
			dlg.Beginn = Now().Date.AddHours(DateAndTime.Now.Hour + 1)

			Try
				Dim info As CalendarColumnInfo
				info = CalendarGrid.PointToInfo(New Point(0, 0), False)
				If info.DateTime > Now() Then
					dlg.Datum = info.Date
					dlg.Beginn = info.DateTime
				ElseIf CalendarGrid.Datum > Now() Then
					dlg.Datum = CalendarGrid.Datum
					dlg.Beginn = CalendarGrid.Datum.AddHours(DateAndTime.Now.Hour + 1)
				End If
			Catch
			End Try
			dlg.Patient = pat_id
			dlg.ShowDialog()
		Else
			Dim dlg As New PatientTerminSearchDialog
			dlg.Patient = pat_id
			dlg.AuftragLeistung = ale_id
			dlg.ShowDialog()
		End If
		AutoFillPatient = False
	End Sub

	''' <summary>
	''' Runs dbcTimer for ST_TERMIN with prefix TER, this login's key and the stored m_Timestamp.
	''' The first value of the result is read as an integer, and any positive value triggers a full
	''' refill with the selection kept. A failed query leaves the grid untouched. m_Timestamp is not
	''' changed here.
	''' </summary>
	Public Sub TerminSynchronize()
		Dim dbs As DbDataSet
		dbs = New DbDataSet
		dbcTimer.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
		dbcTimer.GetParameter("@tablename").Value = "ST_TERMIN"
		dbcTimer.GetParameter("@prefix").Value = "TER"
		dbcTimer.GetParameter("@timestamp").ValueObject = m_Timestamp
		dbcTimer.Fill(dbs.DataSet)
		If dbcTimer.HasErrors Then Exit Sub
		If CInt(dbs.GetValue(0)) > 0 Then
			Dim indexObject As Object
			indexObject = CalendarGrid.SelectedIndex
			OnFill()
			CalendarGrid.SelectedIndex = indexObject
		End If
	End Sub

	Public Sub GroupSearch()
		GroupSearch(DBNull.Value, DBNull.Value, DBNull.Value)
	End Sub

	''' <summary>
	''' Seeds date and begin from the grid slot under m_MouseLocation, unlike SearchTermin, which
	''' uses point (0,0). A begin in the past is replaced with today at the next full hour, while
	''' Datum keeps the slot's value. The Accepting and Closing handlers are attached before
	''' ShowDialog so that they fire during the modal session.
	''' </summary>
	Private Sub GroupSearch(ByVal auf_id As Object, ByVal pat_id As Object, ByVal gru_id As Object)
		If Not CheckRights("T", True) Then Exit Sub
		Dim dlg As New GruppeTerminSearchDialog
		dlg.Patient = pat_id
		Dim start As CalendarColumnInfo
		start = CalendarGrid.PointToInfo(m_MouseLocation, False)
		dlg.Datum = start.DateTime
		dlg.Beginn = start.DateTime
		If dlg.Beginn < Now() Then
			dlg.Beginn = Today.Date.AddHours(DateAndTime.Now.Hour + 1)
		End If
		AddHandler dlg.Accepting, AddressOf RefreshAfterInsertHandler ' Neutermin
		AddHandler dlg.Closing, AddressOf FormClosingHandler ' Neutermin
		dlg.ShowDialog()
		AutoFillPatient = False
	End Sub

	Private Sub SearchFromPatient(ByVal pat_id As Object)
		SearchTermin(DBNull.Value, pat_id, DBNull.Value)
	End Sub

	''' <summary>
	''' Both grid and header selections are cleared first, then the key is selected in whichever
	''' holds it, with the grid checked first. Nothing or DBNull returns True with nothing selected.
	''' A key found in neither returns False, also with both selections cleared.
	''' </summary>
	Public Function SelectCell(ByVal indexValue As Object) As Boolean
		CalendarGrid.ClearSelection()
		CalendarHeader.ClearSelection()
		If indexValue IsNot Nothing AndAlso indexValue IsNot DBNull.Value Then
			If CalendarGrid.Cells.ContainsKey(indexValue) Then
				CalendarGrid.SelectedIndex = indexValue
			ElseIf CalendarHeader.Cells.ContainsKey(indexValue) Then
				CalendarHeader.SelectedIndex = indexValue
			Else
				Return False
			End If
		End If
		Return True
	End Function

	Public Sub SetToolTip()
		setTimeToolTip.Read()
		CalendarGrid.UhrzeitToolTip = setTimeToolTip.GetBoolean
	End Sub

	''' <summary>
	''' Each icon setting is read from storage before its icon's visibility is taken from it.
	''' </summary>
	Public Sub SetIcons()
		Dim icon As CalendarIcon
		setIconVorbereitung.Read()
		setIconNachbereitung.Read()
		setIconVornachbereitung.Read()
		setIconMaennlich.Read()
		setIconWeiblich.Read()
		setIconSerie.Read()
		setIconAusnahme.Read()
		setIconGruppe.Read()
		setIconBesprechung.Read()
		setIconInfo.Read()
		setIconMail.Read()
		setIconZuzahlung.Read()
		icoVorbereitung.Visible = setIconVorbereitung.GetBoolean
		icoNachbereitung.Visible = setIconNachbereitung.GetBoolean
		icoVornachbereitung.Visible = setIconVornachbereitung.GetBoolean
		icoMaennlich.Visible = setIconMaennlich.GetBoolean
		icoWeiblich.Visible = setIconWeiblich.GetBoolean
		icoSerie.Visible = setIconSerie.GetBoolean
		icoAusnahme.Visible = setIconAusnahme.GetBoolean
		icoGruppe.Visible = setIconGruppe.GetBoolean
		icoBesprechung.Visible = setIconBesprechung.GetBoolean
		icoInfo.Visible = setIconInfo.GetBoolean
		icoMail.Visible = setIconMail.GetBoolean
		icoZuzahlung.Visible = setIconZuzahlung.GetBoolean

		' The grid's category list is emptied before MainWindow's refreshed icons are copied in
		' one by one, so repeated calls start from an empty list.
		CalendarGrid.ClearCategoryIcons()
		MainWindow.RefreshCategoryIcons()
		For Each icon In MainWindow.GetCategoryIcons
			CalendarGrid.CategoryIcons.Add(icon)
		Next
	End Sub

	''' <summary>
	''' Acts only when the selected calendar has a selected index, and uses the first selected cell.
	''' For multi entries, a meeting always prompts, while other entries prompt unless WebSyncActive
	''' is set, in which case multi is forced on. Cancel aborts the change, and No changes the
	''' selected entry alone. dbcStatus then runs with the multi flag, and an error stops before any
	''' follow-up step.
	''' </summary>
	Private Sub SetStatus(status As String)
		Dim cell As CalendarCell
		Dim ter_id As Integer
		Dim tertyp As Integer
		Dim terGuid As Guid
		Dim multi As Boolean
		Dim prompt As Boolean

		If SelectedCalendar.SelectedIndex IsNot Nothing Then
			cell = SelectedCalendar.SelectedCells.Item(0)
			ter_id = SelectedCalendar.SelectedIndex
			terGuid = Guid.Empty
			multi = False
			prompt = True
			If DbTermin.IsMulti(ter_id) Then
				Dim msg As String: msg = ""
				If cell.Typ = CalendarCell.EnumZeitart.Besprechung Then
					msg = "Die Besprechung ist bei mehreren Teilnehmern eingetragen. Wollen Sie den Status für alle Teilnehmer ändern?"
				Else
					msg = "Der Termin besteht aus mehreren Leistungen. Wollen Sie den Status für alle Leistungen ändern?"
					If Database.Database.WebSyncActive Then
						prompt = False
					End If
				End If
				If prompt Then
					Select Case MessageBox.Show(msg, "Status ändern", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
						Case Windows.Forms.DialogResult.Cancel
							Exit Sub
						Case Windows.Forms.DialogResult.Yes
							multi = True
					End Select
				Else
					multi = True
				End If
			End If

			dbcStatus.GetParameter("@ben_kurz").Value = DbConnection.UserName
			dbcStatus.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
			dbcStatus.GetParameter("@id").ValueObject = SelectedCalendar.SelectedIndex
			dbcStatus.GetParameter("@status").Value = status
			dbcStatus.GetParameter("@init").ValueObject = setInit.GetBoolean
			dbcStatus.GetParameter("@multi").ValueObject = multi
			dbcStatus.Execute()
			If dbcStatus.HasErrors Then Exit Sub
			If Database.Database.TerminprotokollActive Then
				DbTermin.InsertProtokollStatus(SelectedCalendar.SelectedIndex, status)
			End If
			' For multi changes, tertyp ends as the type of the last row looped, and that value
			' reaches the SMS calls. For single changes terGuid stays Guid.Empty.
			tertyp = 0
			If multi Then
				Dim sql As String
				sql = "SELECT TER_GUID FROM ST_TERMIN WHERE TER_ID = " & ter_id.ToString
				terGuid = DataConvert.ReadGuid(DbCommand.ExecuteScalar(sql, True))

				Dim dbs As DbDataSet
				' Rows with TER_DELETED = 1 are skipped. The selected entry shares the guid, so it
				' is handled inside this loop too.
				sql = "SELECT TER_ID, TER_TYP, TER_SER_ID, TER_GRU_NAME FROM ST_TERMIN WHERE TER_GUID = '" & terGuid.ToString & "' AND TER_DELETED <> 1"
				dbs = New DbDataSet
				DbCommand.Fill(dbs.DataSet, sql, False)
				For Each row As DataRow In dbs.Rows
					Dim rowId As Integer = DataConvert.ReadInteger(row("TER_ID"))
					tertyp = DataConvert.ReadInteger(row("TER_TYP"))
					Dim serId As Integer = DataConvert.ReadInteger(row("TER_SER_ID"))
					Dim gruName As String = DataConvert.ReadString(row("TER_GRU_NAME"))
					SetCellStatus(status, rowId, tertyp, serId, gruName)
				Next
			Else
				cell = SelectedCalendar.SelectedCells.Item(0)
				SetCellStatus(status, SelectedCalendar.SelectedIndex, cell.Typ, cell.Serie, cell.Gruppe)
				tertyp = cell.Typ
			End If

			' SMS reminders are touched only when AzureFlag is 1 and SMS is active. TERMINIERT
			' updates the reminder, and every other status deletes it.
			If Database.Database.AzureFlag = 1 AndAlso DbSms.IsActive Then
				'nur im Neuzustand aktualisieren
				If status = TerminStatus.TERMINIERT.ToString Then
					DbSms.UpdateTerminAsync(tertyp, ter_id, terGuid)
				Else
					DbSms.DeleteTerminAsync(tertyp, ter_id, terGuid)
				End If
			End If

			' The payment prompt needs every condition to hold: a positive Zuzahlung,
			' ZuzahlungStatus below 3, the payment icon setting on, status Wahrgenommen, and the
			' cell info's order-count member equal to 2.
			If cell.Zuzahlung > 0 AndAlso cell.ZuzahlungStatus < 3 AndAlso setIconZuzahlung.GetBoolean Then
				If status = TerminStatus.Wahrgenommen.ToString Then
					If DataConvert.ReadInteger(SelectedCalendar.GetCellInfo(ter_id)(cell.OrderCountMember)) = 2 Then
						Dim msg As String: msg = "Die Zuzahlung für die Verordnung ist noch nicht bezahlt." & vbCrLf & "Wollen Sie jetzt eine Zuzahlungsaufforderung drucken?"
						If MessageBox.Show(msg, "Zuzahlung prüfen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
							PrintZuzahlungsaufforderung(cell)
						End If
					End If
				End If
			End If

			' The index is copied to NewSelectedIndex before SelectedIndex is cleared and the form
			' refreshed.
			SelectedCalendar.NewSelectedIndex = SelectedCalendar.SelectedIndex
			SelectedCalendar.SelectedIndex = Nothing
			Me.Refresh()

			' The order and group task panes refresh only when the grid itself is the selected
			' calendar, while the appointment task pane refreshes in every case.
			If TypeOf SelectedCalendar Is Priderex.Control.CalendarGrid Then
				AuftragTask.Refresh()
				GruppeTask.Refresh()
			End If
			TerminTask.Refresh()
		End If
	End Sub

	''' <summary>
	''' Runs the follow-up for one entry after its status is stored. For any status other than
	''' Abgesagt or Ausgefallen on a series entry, it checks whether the series now has too many
	''' appointments and offers to cancel the last one.
	''' </summary>
	Private Sub SetCellStatus(status As String, ter_id As Object, typ As Integer, ser_id As Object, gru_name As String)

		If status <> TerminStatus.Abgesagt.ToString And status <> TerminStatus.Ausgefallen.ToString AndAlso DataConvert.ReadInteger(ser_id) > 0 Then
			Dim serie As New DbSerie
			serie.Id = DataConvert.ReadInteger(ser_id)
			If serie.HatFehler = DbSerie.SerienFehlerEnum.ZuVieleTermine Then
				If MessageBox.Show("Durch die Änderung hat die Serie zu viele Termine. Möchten Sie den letzten Termin absagen?", "Serie prüfen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
					serie.CancelAppointments()
				End If
			End If
		End If

		Select Case status
			Case TerminStatus.Abgesagt.ToString, TerminStatus.Ausgefallen.ToString
				' wird Serie vervollständigt?
				If DataConvert.ReadInteger(ser_id) > 0 Then
					Dim serie As New DbSerie()
					serie.Id = DataConvert.ReadInteger(ser_id)
					If serie.HasData AndAlso serie.DauerTyp = DbSerie.DauerTypEnum.Anzahl AndAlso serie.AnzahlFehlendeTermine < serie.AnzahlTermine AndAlso serie.AnzahlFehlendeTermine > 0 Then
						If MessageBox.Show(serie.Message, "Serie vervollständigen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
							Dim serienDlg As New SerieInfoDialog()
							serienDlg.TopMost = Me.TopMost
							serienDlg.SerienDaten = serie.Complete
							serienDlg.ShowDialog()
						End If
					End If
				End If

				' Single appointments sync the order from TER_AUF_ID, and group appointments sync
				' each distinct positive TER_AUF_ID in ST_TERMIN_GRUPPE. Exceptions are swallowed
				' so that the status follow-up continues.
				Select Case typ
					Case CalendarCell.EnumZeitart.Termin
						Try
							Dim auf_id As Integer
							auf_id = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT TER_AUF_ID FROM ST_TERMIN WHERE TER_ID = " & DataConvert.Write(ter_id), True))
							If auf_id > 0 Then
								XmlAuftrag.SyncLeistung(auf_id, "", True, Date.MinValue, False)
							End If
						Catch ex As Exception
						End Try
					Case CalendarCell.EnumZeitart.Gruppe
						Try
							Dim auftraege As New DataSet
							DbCommand.Fill(auftraege, "SELECT DISTINCT TER_AUF_ID FROM ST_TERMIN_GRUPPE WHERE TER_ID = " & DataConvert.Write(ter_id) & " AND TER_AUF_ID > 0", True)
							For Each row As DataRow In auftraege.Tables(0).Rows
								Dim auf_id As Integer = DataConvert.ReadInteger(row(0))
								If auf_id > 0 Then
									XmlAuftrag.SyncLeistung(auf_id, "", True, Date.MinValue, False)
								End If
							Next
						Catch ex As Exception
						End Try
				End Select

				' Update runs for both statuses, but the warning appears only for Ausgefallen when
				' Update returns False.
				If Not DbTermin.Update(ter_id, Nothing) AndAlso status = TerminStatus.Ausgefallen.ToString Then
					MessageBox.Show("Die Änderung wurde nicht in Starke Praxis übertragen. Bitte überprüfen Sie den Termin in Starke Praxis.", "Termin ausgefallen", MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
			Case TerminStatus.Wahrgenommen.ToString
				If XmlPatient.GdtActive Then
					Dim cells As ArrayList
					cells = SelectedCalendar.SelectedCells
					If cells.Count > 0 Then
						Dim cell As CalendarCell
						cell = cells.Item(0)
						' This check reads the first selected cell, not the row for ter_id, so in
						' the multi loop the export runs only on the pass for the selected entry,
						' and only while that cell is not yet "Wahrgenommen".
						If cell.Status.ToUpper <> TerminStatus.Wahrgenommen.ToString.ToUpper AndAlso DataConvert.ReadInteger(ter_id) = DataConvert.ReadInteger(SelectedCalendar.SelectedIndex) Then
							DoGdtExport(cell, 6310)
						End If
					End If
				End If
				' The group attendance dialog opens only for entries that carry a group name.
				If gru_name > "" Then
					Dim dlg As New TerminGruppeWahrnehmenDialog()
					dlg.IndexValue = ter_id
					dlg.ShowDialog()
				End If
				If Not DbTermin.Update(ter_id, Nothing) Then
					MessageBox.Show("Der Termin wurde nicht in Starke Praxis übertragen. Bitte überprüfen Sie, ob der Termin weiterhin als ""Wahrgenommen"" gekennzeichnet sein soll.", "Termin wahrnehmen", MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
				' This branch and the Else branch both call CheckAuftragCount after Update. The
				' Else branch ignores the result of Update.
				DbAuftrag.CheckAuftragCount(ter_id)
			Case Else
				DbTermin.Update(ter_id, Nothing)
				DbAuftrag.CheckAuftragCount(ter_id)
		End Select
	End Sub

	''' <summary>
	''' The hour-height setting is keyed by IndexValue when Patient is 0, and otherwise by the
	''' shared name "-1". If reading it throws, Fill runs and the read is retried once, and a second
	''' failure propagates to the caller.
	''' </summary>
	Public Overrides Sub Show(Optional ByVal doCustomize As Boolean = True)
		Select Case Patient
			Case 0
				setHourHeight.SettingName = IndexValue.ToString
			Case Else
				setHourHeight.SettingName = "-1"
		End Select
		Try
			CalendarGrid.HourHeight = setHourHeight.GetInteger
		Catch
			Fill()
			CalendarGrid.HourHeight = setHourHeight.GetInteger
		End Try
		' The user-height entry is checked only while it is visible.
		If menUserHeight.Visible Then
			menUserHeight.Checked = CalendarGrid.HourHeight = setUserHeight.GetInteger
		End If
		' Each fixed menu entry is checked only on an exact match with its height, so a height
		' matching none of them leaves all of them unchecked.
		menSechzig.Checked = CalendarGrid.HourHeight = 24
		menDreissig.Checked = CalendarGrid.HourHeight = 48
		menZwanzig.Checked = CalendarGrid.HourHeight = 72
		menFuenfzehn.Checked = CalendarGrid.HourHeight = 96
		menZehn.Checked = CalendarGrid.HourHeight = 144
		menFuenf.Checked = CalendarGrid.HourHeight = 288
		' Scrolling, clearing selections and focusing happen after the base Show, once the grid is
		' displayed.
		MyBase.Show(doCustomize)
		ScrollSet(CalendarGrid.StartPoint)
		CalendarHeader.ClearSelection()
		CalendarGrid.ClearSelection()
		CalendarGrid.Focus()
		MainWindow.ToolBarForm.PrintEnabled = True
	End Sub

End Class
