' Switches the main window's work area between embedded child forms: list grids, per-group grids,
' resource calendars and the start calendar. Each Show routine calls ClearForm, then picks a
' cached form or creates one, and docks it borderless into panArbeitsbereich or panKalender. It
' then rewires the shared ToolBarForm's buttons, help index, locator and handlers to that form.
' m_LastForm and the m_Last* keys record what is showing, so a repeated request for the same group
' or calendar only re-shows the cached form, and per-key dictionaries keep one form per group or
' calendar id.
Option Strict Off
Option Explicit On

Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports DotNetWidgets
Imports SmsDb

Partial Public Class MainForm
	Inherits FormBase

	''' <summary>
	''' With a non-Nothing tag, only the five keys listed are handled, each by its own Show routine,
	''' which sets m_LastForm itself; any other key with a tag does nothing.
	''' </summary>
	Public Sub ShowForm(ByVal key As String, ByVal tag As Object)
		If tag IsNot Nothing Then
			Select Case key
				Case "Kalender" : ShowKalender(tag, False)
				Case "Berufsgruppen" : ShowBerufsgruppe(tag)
				Case "Gruppen" : ShowGruppe(tag)
				Case "Raumgruppen" : ShowRaumgruppe(tag)
				Case "Gerätegruppen" : ShowGeraetegruppe(tag)
			End Select
			Exit Sub
		End If
		' For a key not listed below, form stays Nothing: ClearForm has still run and m_LastForm
		' is still set to key, but no form is docked.
		Dim form As GridBase = Nothing
		ClearForm(key, tag)
		Select Case key
			Case "Kalender"
				form = KalenderGrid
				' Clearing the remembered id makes the next ShowKalender for the same id take the
				' full rebuild path, because its short path compares against this field.
				m_LastKalender = Nothing
			Case "Termine"
				form = TerminGrid
			Case "Serien"
				form = SerieGrid
			Case "Verordnungen"
				form = AuftragGrid
			Case "Patienten"
				form = PatientGrid
			Case "Gruppen"
				form = GruppeGrid
				m_LastGruppe = Nothing
			Case "Kategorien"
				form = KategorieGrid
			Case "Mitarbeiter"
				form = MitarbeiterGrid
			Case "Räume"
				form = RaumGrid
			Case "Geräte"
				form = GeraetGrid
			Case "Berufsgruppen"
				form = BerufsgruppeGrid
				m_LastBerufsgruppe = Nothing
			Case "Qualifikationen"
				form = QualifikationGrid
			Case "Raumgruppen"
				form = RaumgruppeGrid
				m_LastRaumgruppe = Nothing
			Case "Gerätegruppen"
				form = GeraetegruppeGrid
				m_LastGeraetegruppe = Nothing
			Case "Leistungen"
				form = LeistungGrid
			Case "Leistungsgruppen"
				form = LeistungsgruppeGrid
			Case "Tarife"
				form = TarifGrid
		End Select
		If form IsNot Nothing Then
			' A WinForms Form must stop being top-level before it can be parented to a panel;
			' setting Parent first would throw.
			form.TopLevel = False
			form.Parent = panArbeitsbereich
			form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
			form.Dock = DockStyle.Fill
			panArbeitsbereich.Controls.Add(form)
			form.Show()
			ToolBarForm.HelpIndex = CType(form, FormBase).HelpIndex
			ToolBarForm.InsertEnabled = True
			ToolBarForm.ChangeEnabled = True
			If key = "Patienten" Then
				ToolBarForm.DeactivateVisible = True
				' Only the patient list gets the deactivate button and forwards item status
				' changes to the toolbar.
				AddHandler ToolBarForm.DeactivateClicked, AddressOf form.OnDeactivate
				AddHandler CType(form, PatientGrid).ItemStatusChanged, AddressOf ToolBarForm.ItemStatusChanged
			End If
			ToolBarForm.DeleteEnabled = True
			ToolBarForm.PrintEnabled = True
			ToolBarForm.SetHandlers(form, AddressOf SearchTermin)
			' In this single-line If, both statements after Else belong to the Else branch, so for
			' Termine the locator is hidden and LocatorControl is left unset, while the Locate
			' handler below is still attached.
			If key = "Termine" Then ToolBarForm.LocatorVisible = False Else ToolBarForm.LocatorVisible = True : form.LocatorControl = ToolBarForm.LocatorControl
			AddHandler ToolBarForm.LocatorChanged, AddressOf form.Locate
			form.AutoRefresh = True
			FolderForm.FocusControl = form.GridControl
		End If
		' For the start view, ShowHeute must succeed; if it returns False the tree jumps to the
		' Mitarbeiter node and m_LastForm keeps its old value.
		If key = m_FolderForm.StandardName AndAlso Not ShowHeute() Then
			FolderForm.SelectNode("Mitarbeiter", Nothing)
			Exit Sub
		End If
		m_LastForm = key
	End Sub

	''' <summary>
	''' Same group as last time: re-show the cached grid without ClearForm, and if the dictionary
	''' lacks the key the call does nothing. Otherwise: clear, fetch or create the grid, dock it and
	''' rewire the toolbar. Keys are compared by ToString here, so 5 and "5" match, but the
	''' dictionary uses the key's own equality. value must not be Nothing once a group has been
	''' shown.
	''' </summary>
	Public Sub ShowGeraetegruppe(ByVal value As Object)
		If m_LastForm = "Gerätegruppen" AndAlso m_LastGeraetegruppe IsNot Nothing AndAlso m_LastGeraetegruppe.ToString = value.ToString Then
			If m_Geraetegruppen.ContainsKey(m_LastGeraetegruppe) Then
				Dim form As GeraetGrid = m_Geraetegruppen(m_LastGeraetegruppe)
				form.Show()
				lblNavigation.Text = form.Text
				Exit Sub
			End If
		Else
			ClearForm("Gerätegruppen", value)
			Dim form As GeraetGrid
			If m_Geraetegruppen.ContainsKey(value) Then
				form = m_Geraetegruppen(value)
			Else
				form = New GeraetGrid
				' The group is assigned before caching, so the dictionary holds exactly one
				' configured grid per group key.
				form.Geraetegruppe = value
				m_Geraetegruppen.Add(value, form)
			End If
			lblNavigation.Text = form.Text
			form.TopLevel = False
			form.Parent = panArbeitsbereich
			form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
			form.Dock = DockStyle.Fill
			panArbeitsbereich.Controls.Add(form)
			form.Show()
			ToolBarForm.HelpIndex = CType(form, FormBase).HelpIndex
			ToolBarForm.InsertEnabled = True
			ToolBarForm.ChangeEnabled = True
			ToolBarForm.DeleteEnabled = True
			ToolBarForm.PrintEnabled = True
			ToolBarForm.SetHandlers(form, AddressOf SearchTermin)
			ToolBarForm.LocatorVisible = True
			form.LocatorControl = ToolBarForm.LocatorControl
			AddHandler ToolBarForm.LocatorChanged, AddressOf form.Locate
			form.AutoRefresh = True
			FolderForm.FocusControl = form.GridControl
			m_LastForm = "Gerätegruppen"
			m_LastGeraetegruppe = value
		End If
	End Sub

	''' <summary>
	''' Returns False without building anything when no opening hours or no resources exist; callers
	''' then leave the start view.
	''' </summary>
	Public Function ShowHeute() As Boolean
		ClearForm(m_FolderForm.StandardName, Nothing)
		' The start calendar is built once and afterwards only refreshed.
		If Heute Is Nothing Then
' Retry target: if the user saves the settings dialog with OK, the plan is queried again, so this
' repeats until a plan exists or the user cancels.
LoadMandantPlan:
			dtsMandantPlan.Clear()
			dbcMandantPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
			dbcMandantPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
			dbcMandantPlan.GetParameter("@wert").ValueObject = CInt(MandantPlanStatus.GEOEFFNET)
			dbcMandantPlan.Fill(dtsMandantPlan.DataSet)
			' A query error and an empty result are treated alike.
			If dbcMandantPlan.HasErrors OrElse dtsMandantPlan.Rows.Count = 0 Then
				If MessageBox.Show("Es sind noch keine Öffnungszeiten festgelegt. Klicken Sie auf OK, um jetzt die Öffnungszeiten einzugeben.", "Öffnungszeiten prüfen", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
					If ShowEinstellungen(True) = Windows.Forms.DialogResult.OK Then GoTo LoadMandantPlan
				End If
				Return False
			End If
			dtsHeute.Clear()
			dbcHeute.GetParameter("@ben_kurz").Value = DbConnection.UserName
			dbcHeute.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
			dbcHeute.Fill(dtsHeute.DataSet)
			If dbcHeute.HasErrors OrElse dtsHeute.Rows.Count = 0 Then
				If MessageBox.Show("Es sind noch keine Ressourcen vorhanden. Klicken Sie auf OK, um jetzt einen Mitarbeiter anzulegen.", "Ressourcen prüfen", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
					' Even after offering a new employee, the method returns False; the calendar
					' is built on a later call.
					MitarbeiterGrid.Insert()
				End If
				Return False
			End If
			Heute = New Priderex.TelteVex.CalendarForm(dtsHeute.GetInteger("KAL_ID"), False)
			AddHandler Heute.DateChanged, AddressOf FormDateChangedHandler
		Else
			Heute.Refresh()
		End If
		Heute.TopLevel = False
		Heute.Parent = panKalender
		Heute.FormBorderStyle = Windows.Forms.FormBorderStyle.None
		Heute.Dock = DockStyle.Fill
		panKalender.Controls.Add(Heute)
		' Datum = Nothing tests for the Date default value. The date is reset to today when it is
		' unset or when setHeute is on, so with that setting each return to the start view jumps
		' to today.
		If Datum = Nothing OrElse setHeute.GetBoolean Then Datum = Today
		Heute.Datum = Datum
		Heute.Show()
		btnHeute.Visible = True
		ToolBarForm.HelpIndex = Heute.HelpIndex
		ToolBarForm.InsertEnabled = True
		ToolBarForm.SearchVisible = menTerminSuche.Visible
		' The document button appears only when Akte reports itself installed; the handler is
		' attached on every call.
		If New Global.Priderex.Common.Akte().IsInstalled() Then ToolBarForm.DocumentVisible = True : AddHandler ToolBarForm.DocumentClicked, AddressOf Heute.Document
		If setCalendarRefresh.GetString = "Manual" Then ToolBarForm.RefreshVisible = True : AddHandler ToolBarForm.RefreshCalendarClicked, AddressOf Heute.TerminSynchronize
		ToolBarForm.SetHandlers(Heute)
		ToolBarForm.LocatorVisible = False
		' The same four task panel instances are handed to every calendar form, and each gets auto
		' refresh switched on.
		Heute.AuftragTask = AuftragTask : Heute.AuftragTask.AutoRefresh = True
		Heute.PatientTask = PatientTask : Heute.PatientTask.AutoRefresh = True
		Heute.GruppeTask = GruppeTask : Heute.GruppeTask.AutoRefresh = True
		Heute.TerminTask = TerminTask : Heute.TerminTask.AutoRefresh = True
		Heute.AutoRefresh = True
		panKalender.Visible = True
		splArbeitsbereich.Visible = True
		panAufgaben.Visible = True
		FolderForm.SelectHeute()
		FolderForm.FocusControl = Heute.CalendarGrid
		m_LastForm = m_FolderForm.StandardName
		Return True
	End Function

	''' <summary>
	''' Looks up the calendar belonging to an employee, room or device id and opens it by selecting
	''' its folder node; on error or no match nothing changes.
	''' </summary>
	Public Sub ShowKalender(ByVal mitarbeiter As Object, ByVal raum As Object, ByVal geraet As Object)
		dtsKalender.Clear()
		dbcKalender.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcKalender.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		dbcKalender.GetParameter("@mit_id").ValueObject = DataConvert.ReadInteger(mitarbeiter)
		dbcKalender.GetParameter("@rau_id").ValueObject = DataConvert.ReadInteger(raum)
		dbcKalender.GetParameter("@ger_id").ValueObject = DataConvert.ReadInteger(geraet)
		dbcKalender.GetParameter("@name").Value = ""
		dbcKalender.Fill(dtsKalender.DataSet)
		If Not dbcKalender.HasErrors AndAlso dtsKalender.Rows.Count > 0 Then
			FolderForm.SelectNode("Kalender", dtsKalender.Rows(0)("KAL_ID"))
		End If
	End Sub

	''' <summary>
	''' Looks up a calendar by name; the three resource filters are sent as empty strings.
	''' </summary>
	Public Sub ShowKalender(ByVal name As String)
		dtsKalender.Clear()
		dbcKalender.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcKalender.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		dbcKalender.GetParameter("@mit_id").Value = ""
		dbcKalender.GetParameter("@rau_id").Value = ""
		dbcKalender.GetParameter("@ger_id").Value = ""
		dbcKalender.GetParameter("@name").Value = name
		dbcKalender.Fill(dtsKalender.DataSet)
		If Not dbcKalender.HasErrors AndAlso dtsKalender.Rows.Count > 0 Then
			' For the standard name before the start calendar exists, the Kalender node is
			' selected without an id.
			If name = m_FolderForm.StandardName AndAlso Heute Is Nothing Then
				FolderForm.SelectNode("Kalender", Nothing)
			Else
				FolderForm.SelectNode("Kalender", dtsKalender.Rows(0)("KAL_ID"))
			End If
		End If
	End Sub

	''' <summary>
	''' Patient calendars skip the short path and the cache: a new form is built each time, stored
	''' in m_Patientenkalender, the tree selection is cleared and the navigation label shows the
	''' patient name read by a direct scalar query.
	''' </summary>
	Public Sub ShowKalender(ByVal value As Object, ByVal isPatient As Boolean)
		If Not isPatient AndAlso m_LastForm = "Kalender" AndAlso m_LastKalender IsNot Nothing AndAlso m_LastKalender.ToString = value.ToString Then
			If m_Kalender.ContainsKey(m_LastKalender) Then
				Dim form As CalendarForm = m_Kalender(m_LastKalender)
				form.Show()
				Exit Sub
			End If
		Else
			ClearForm("Kalender", value)
			Dim form As CalendarForm
			' Cached calendars are refreshed before reuse so they show current data.
			If Not isPatient AndAlso m_Kalender.ContainsKey(value) Then
				form = m_Kalender(value)
				form.Refresh()
			Else
				form = New CalendarForm(value, isPatient)
				AddHandler form.DateChanged, AddressOf FormDateChangedHandler
				If isPatient Then
					m_Patientenkalender = form
					m_FolderForm.SelectNode("", Nothing)
					lblNavigation.Text = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT PAT_NAME FROM ST_PATIENT WHERE PAT_ID = " & DataConvert.Write(value), True))
				Else
					m_Kalender.Add(value, form)
				End If
			End If
			form.TopLevel = False
			form.Parent = panKalender
			form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
			form.Dock = DockStyle.Fill
			panKalender.Controls.Add(form)
			' Unlike ShowHeute, setHeute is not applied here, so the date carries over when
			' switching calendars.
			If Datum = Nothing Then Datum = Today
			form.Datum = Datum
			form.Show()
			btnHeute.Visible = True
			ToolBarForm.HelpIndex = form.HelpIndex
			ToolBarForm.InsertEnabled = True
			ToolBarForm.SearchVisible = menTerminSuche.Visible
			If New Global.Priderex.Common.Akte().IsInstalled() Then ToolBarForm.DocumentVisible = True : AddHandler ToolBarForm.DocumentClicked, AddressOf form.Document
			If setCalendarRefresh.GetString = "Manual" Then ToolBarForm.RefreshVisible = True : AddHandler ToolBarForm.RefreshCalendarClicked, AddressOf form.TerminSynchronize
			ToolBarForm.SetHandlers(form)
			ToolBarForm.LocatorVisible = False
			form.AuftragTask = AuftragTask : form.AuftragTask.AutoRefresh = True
			form.PatientTask = PatientTask : form.PatientTask.AutoRefresh = True
			form.GruppeTask = GruppeTask : form.GruppeTask.AutoRefresh = True
			form.TerminTask = TerminTask : form.TerminTask.AutoRefresh = True
			form.AutoRefresh = True
			panKalender.Visible = True
			splArbeitsbereich.Visible = True
			panAufgaben.Visible = True
			FolderForm.FocusControl = form.CalendarGrid
			' m_LastKalender is not set for patients, so a later ordinary calendar with the same
			' id still takes the full path.
			If isPatient Then
				m_LastForm = "Patientenkalender"
			Else
				m_LastForm = "Kalender"
				m_LastKalender = value
			End If
		End If
	End Sub

	''' <summary>
	''' Same two-path logic as ShowGeraetegruppe, using RaumGrid and m_Raumgruppen.
	''' </summary>
	Public Sub ShowRaumgruppe(ByVal value As Object)
		If m_LastForm = "Raumgruppen" AndAlso m_LastRaumgruppe IsNot Nothing AndAlso m_LastRaumgruppe.ToString = value.ToString Then
			If m_Raumgruppen.ContainsKey(m_LastRaumgruppe) Then
				Dim form As RaumGrid = m_Raumgruppen(m_LastRaumgruppe)
				form.Show()
				lblNavigation.Text = form.Text
				Exit Sub
			End If
		Else
			ClearForm("Raumgruppen", value)
			Dim form As RaumGrid
			If m_Raumgruppen.ContainsKey(value) Then
				form = m_Raumgruppen(value)
			Else
				form = New RaumGrid
				form.Raumgruppe = value
				m_Raumgruppen.Add(value, form)
			End If
			lblNavigation.Text = form.Text
			form.TopLevel = False
			form.Parent = panArbeitsbereich
			form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
			form.Dock = DockStyle.Fill
			panArbeitsbereich.Controls.Add(form)
			form.Show()
			ToolBarForm.HelpIndex = CType(form, FormBase).HelpIndex
			ToolBarForm.InsertEnabled = True
			ToolBarForm.ChangeEnabled = True
			ToolBarForm.DeleteEnabled = True
			ToolBarForm.PrintEnabled = True
			ToolBarForm.SetHandlers(form, AddressOf SearchTermin)
			ToolBarForm.LocatorVisible = True
			form.LocatorControl = ToolBarForm.LocatorControl
			AddHandler ToolBarForm.LocatorChanged, AddressOf form.Locate
			form.AutoRefresh = True
			FolderForm.FocusControl = form.GridControl
			m_LastForm = "Raumgruppen"
			m_LastRaumgruppe = value
		End If
	End Sub

	''' <summary>
	''' Does nothing unless web sync is active. A stored value of "Done" marks the bar finished, and
	''' any other value shows the preparation state; the panel is made visible either way.
	''' </summary>
	Public Sub ShowSyncProgress()
		If Database.Database.WebSyncActive Then
			Dim state As String = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT AUS_WERT FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'WebApiSync' AND AUS_NAME = 'Initializing'", True))
			If state = "Done" Then
				MainWindow.ToolBarForm.SyncProgressBar.Done = True
			Else
				MainWindow.ToolBarForm.SyncProgressBar.IsPreparationVisible = True
			End If
			MainWindow.ToolBarForm.SyncProgressPanel.Visible = True
		End If
	End Sub

#Region "Ansichtsmenü"

	''' <summary>
	''' The menu state is stored in setShowDeleted before every grid form and the three task panels
	''' are refreshed.
	''' </summary>
	Private Sub CheckDeleted()
		setShowDeleted.SetValue(menGeloeschte.Checked)
		For Each i As FormBase In GetForms()
			If TypeOf i Is GridBase Then
				CType(i, GridBase).Refresh()
			End If
		Next i
		RefreshAuftragTask()
		RefreshPatientTask()
		RefreshGruppeTask()
	End Sub

	''' <summary>
	''' The splitter's visibility follows its panel, so no splitter is left beside a hidden bar.
	''' </summary>
	Private Sub CheckButtonBar()
		panSchnellzugriffsleiste.Visible = menSchnellzugriffsleiste.Checked
		splMain.Visible = panSchnellzugriffsleiste.Visible
	End Sub

	''' <summary>
	''' As with the button bar, the splitter is shown only together with the folder list.
	''' </summary>
	Private Sub CheckFolder()
		panOrdnerliste.Visible = menOrdnerliste.Checked
		splDesktop.Visible = panOrdnerliste.Visible
	End Sub

	Private Sub CheckNavigation()
		panNavigation.Visible = menNavigationsleiste.Checked
	End Sub

	Private Sub CheckToolBar()
		panSymbolleiste.Visible = menSymbolleiste.Checked
	End Sub

#End Region

End Class
