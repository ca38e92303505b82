' Runs the main window: on load it restores per-host layout settings, embeds the toolbar, button
' bar, folder and task forms as borderless docked children, and then calls Init to apply the
' user's state. Clicks in the folder tree set the navigation label and open views through
' ShowForm, and button bar clicks are passed to the folder tree. The navigation calendar and the
' CalendarForm hosted in panKalender keep each other's date in step. Closing writes the layout
' back to the same settings, can ask for a backup, deletes the login row and ends the thread. A
' login timer checks the session and clears the DbConnection fields when it fails, and a logout
' timer then calls Logout.
Imports Serilog
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Database

Partial Public Class MainForm
  Inherits FormBase

#Region "Event handler"

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Dim refresh As Integer
    ' The host suffix has to be added before any of these settings is read below, so each
    ' workstation keeps its own window layout. With an empty host name the shared setting names
    ' are used, and setRefresh is never suffixed.
    If DbConnection.HostName > "" Then
      setButtonBarVisible.SettingName &= "." & DbConnection.HostName
      setButtonBarWidth.SettingName &= "." & DbConnection.HostName
      setLeft.SettingName &= "." & DbConnection.HostName
      setFolderVisible.SettingName &= "." & DbConnection.HostName
      setFolderWidth.SettingName &= "." & DbConnection.HostName
      setHeight.SettingName &= "." & DbConnection.HostName
      setMaximized.SettingName &= "." & DbConnection.HostName
      setNavigationVisible.SettingName &= "." & DbConnection.HostName
      setTaskTabPage.SettingName &= "." & DbConnection.HostName
      setTaskWidth.SettingName &= "." & DbConnection.HostName
      setToolBarVisible.SettingName &= "." & DbConnection.HostName
      setTop.SettingName &= "." & DbConnection.HostName
      setWidth.SettingName &= "." & DbConnection.HostName
    End If
    ' A refresh value of zero or less keeps the timLogin interval set in the designer.
    refresh = setRefresh.GetInteger
    If refresh > 0 Then timLogin.Interval = refresh
    FillKalenderMenu()
    ' Bounds are restored only for a normal window, and each one only when it has been stored (not
    ' DBNull), so a first start keeps the designer bounds.
    If setMaximized.GetBoolean Then
      WindowState = FormWindowState.Maximized
    Else
      WindowState = FormWindowState.Normal
      If Not setLeft.GetValue Is DBNull.Value Then Me.Left = setLeft.GetInteger
      If Not setTop.GetValue Is DBNull.Value Then Me.Top = setTop.GetInteger
      If Not setWidth.GetValue Is DBNull.Value Then Me.Width = setWidth.GetInteger
      If Not setHeight.GetValue Is DBNull.Value Then Me.Height = setHeight.GetInteger
    End If
    menSymbolleiste.Checked = setToolBarVisible.GetBoolean
    CheckToolBar()
    menNavigationsleiste.Checked = setNavigationVisible.GetBoolean
    CheckNavigation()
    menSchnellzugriffsleiste.Checked = setButtonBarVisible.GetBoolean
    CheckButtonBar()
    panSchnellzugriffsleiste.Width = setButtonBarWidth.GetInteger
    menOrdnerliste.Checked = setFolderVisible.GetBoolean
    CheckFolder()
    panOrdnerliste.Width = setFolderWidth.GetInteger
    panAufgaben.Width = setTaskWidth.GetInteger
    ' Only these two stored names pick a tab. Any other value keeps the designer's selected tab,
    ' and CloseHandler never writes any other name.
    Select Case setTaskTabPage.GetString
      Case "Verordnungen"
        tabAufgaben.SelectedTab = tabAuftrag
      Case "Patienten"
        tabAufgaben.SelectedTab = tabPatient
    End Select
    ' Each hosted form is made non-top-level, borderless and fill-docked, and is then added to its
    ' panel's controls, so it behaves like an embedded control.
    ToolBarForm = New ToolBarForm(menRefresh)
    ToolBarForm.TopLevel = False
    ToolBarForm.Parent = panSymbolleiste
    ToolBarForm.FormBorderStyle = FormBorderStyle.None
    ToolBarForm.Dock = DockStyle.Fill
    ToolBarForm.LogoutVisible = LogoutVisible
    panSymbolleiste.Controls.Add(ToolBarForm)
    ToolBarForm.Show()
    ShowSyncProgress()

    ' Card clicks are always handled. Logout is wired only when LogoutVisible is set; otherwise
    ' the logout menu item and its separator are hidden.
    AddHandler ToolBarForm.CardClicked, AddressOf ReadCard
    If LogoutVisible Then
      AddHandler ToolBarForm.LogoutClicked, AddressOf Logout
    Else
      menAbmelden.Visible = False
      menDateiBreak1.Visible = False
    End If
    ButtonBarForm = New ButtonBarForm
    ButtonBarForm.TopLevel = False
    ButtonBarForm.Parent = panSchnellzugriffsleiste
    ButtonBarForm.FormBorderStyle = FormBorderStyle.None
    ButtonBarForm.Dock = DockStyle.Fill
    panSchnellzugriffsleiste.Controls.Add(ButtonBarForm)
    ButtonBarForm.Show()
    FolderForm = New FolderForm
    FolderForm.TopLevel = False
    FolderForm.Parent = panOrdnerliste
    FolderForm.FormBorderStyle = FormBorderStyle.None
    FolderForm.Dock = DockStyle.Fill
    panOrdnerliste.Controls.Add(FolderForm)
    FolderForm.Show()
    AuftragTask.TopLevel = False
    AuftragTask.Parent = tabAuftrag
    AuftragTask.FormBorderStyle = FormBorderStyle.None
    AuftragTask.Dock = DockStyle.Fill
    tabAuftrag.Controls.Add(AuftragTask)
    AuftragTask.Show()
    PatientTask.TopLevel = False
    PatientTask.Parent = tabPatient
    PatientTask.FormBorderStyle = FormBorderStyle.None
    PatientTask.Dock = DockStyle.Fill
    tabPatient.Controls.Add(PatientTask)
    PatientTask.Show()
    ' tabGruppe gets GruppeTask only outside Express mode and stays empty otherwise.
    If Not Config.Config.Express Then
      GruppeTask.TopLevel = False
      GruppeTask.Parent = tabGruppe
      GruppeTask.FormBorderStyle = FormBorderStyle.None
      GruppeTask.Dock = DockStyle.Fill
      tabGruppe.Controls.Add(GruppeTask)
      GruppeTask.Show()
    End If
    TerminTask.TopLevel = False
    TerminTask.Parent = tabTermin
    TerminTask.FormBorderStyle = FormBorderStyle.None
    TerminTask.Dock = DockStyle.Fill
    tabTermin.Controls.Add(TerminTask)
    TerminTask.Show()
    ' Init comes last because it selects a FolderForm node, and FolderForm exists only from this
    ' point. False skips CheckDeleted.
    Init(False)
  End Sub

  ''' <summary>
  ''' Only a CalendarForm value is closed and disposed, followed by DataSetFactory.FlushMemory;
  ''' removed values of any other type are ignored.
  ''' </summary>
  Private Sub CalendarRemoveHandler(ByVal value As Object) _
      Handles m_Kalender.RemoveValue
    If TypeOf value Is CalendarForm Then
      With CType(value, CalendarForm)
        .Close()
        .Dispose()
        DataSetFactory.FlushMemory()
      End With
    End If
  End Sub

  ''' <summary>
  ''' Updates the label and image and then hands the key and tag to FolderForm.SelectNode.
  ''' </summary>
  Private Sub ButtonBarClickHandler(ByVal key As String, ByVal tag As Object, ByVal text As String, ByVal image As Image) _
      Handles m_ButtonBarForm.ItemClick
    lblNavigation.Text = text
    picNavigation.Image = image
    FolderForm.SelectNode(key, tag)
  End Sub

  ''' <summary>
  ''' Expects text such as "TERMIN=&lt;id&gt;;...", where the prefix is case-insensitive. The part
  ''' between "=" and the first ";" (or the end) becomes the id, e.g. "termin=42;x" gives 42. A
  ''' default Date (no date under the cursor), a non-string payload or another prefix does nothing,
  ''' and a non-numeric id makes CInt throw.
  ''' </summary>
  Private Sub CalendarDragDropHandler(ByVal sender As Object, ByVal e As DragEventArgs) _
      Handles calNavigation.DragDrop
    Dim position As Date = CType(sender, Janus.Windows.Schedule.Calendar).GetDateAt()
    If position <> Nothing Then
      Dim data As String = CStr(e.Data.GetData(GetType(String)))
      If data Is Nothing Then Exit Sub
      Dim index As Integer = data.IndexOf("=")
      If index >= 0 Then
        If data.Substring(0, index).ToUpper = "TERMIN" Then
          data = data.Substring(index + 1)
          index = data.IndexOf(";")
          If index >= 0 Then
            data = data.Substring(0, index)
          End If
          Calendar.Move(CInt(data), position, DBNull.Value, DBNull.Value, DBNull.Value)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Every drag is shown as droppable; the payload is checked only when it is dropped.
  ''' </summary>
  Private Sub CalendarDragOverHandler(ByVal sender As Object, ByVal e As DragEventArgs) _
      Handles calNavigation.DragOver
    e.Effect = e.AllowedEffect
  End Sub

  Private Sub CloseHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
      Handles Me.Closing
    ' The order matters: confirm the upload, close the children, save the layout, back up, remove
    ' the login. A cancel at any step leaves the later steps undone.
    If (SyncWorker IsNot Nothing) AndAlso (SyncWorker.IsUploadActive) Then
      If MessageBox.Show("Die Schnittstelle zu TERMINHELD überträgt noch Daten. Wollen Sie die Anwendung dennoch beenden?", "Schnittstelle TERMINHELD", MessageBoxButtons.YesNo, _
                         MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
        e.Cancel = True
        Exit Sub
      End If
    End If
    ' Closes the first child again and again. If a close leaves the count unchanged (that child
    ' refused), the loop stops and the main close is cancelled. Example: with 3 children where the
    ' second refuses, the count goes 3→2, stays at 2, and the close is cancelled.
    Do While ChildForms.Count > 0
      Dim count As Integer = ChildForms.Count
      ChildForms(0).Close()
      If ChildForms.Count = count Then Exit Do
    Loop
    If ChildForms.Count > 0 Then
      e.Cancel = True
      Exit Sub
    End If
    ' Bounds are saved only in the Normal state. A minimized window writes neither the flag nor
    ' the bounds, so the earlier values stay.
    Select Case WindowState
      Case FormWindowState.Normal
        setMaximized.SetValue(False)
        setLeft.SetValue(Me.Left)
        setTop.SetValue(Me.Top)
        setWidth.SetValue(Me.Width)
        setHeight.SetValue(Me.Height)
      Case FormWindowState.Maximized
        setMaximized.SetValue(True)
    End Select
    setToolBarVisible.SetValue(panSymbolleiste.Visible)
    setNavigationVisible.SetValue(panNavigation.Visible)
    setButtonBarVisible.SetValue(panSchnellzugriffsleiste.Visible)
    setButtonBarWidth.SetValue(panSchnellzugriffsleiste.Width)
    setFolderVisible.SetValue(panOrdnerliste.Visible)
    setFolderWidth.SetValue(panOrdnerliste.Width)
    setTaskWidth.SetValue(panAufgaben.Width)
    If tabAufgaben.SelectedTab Is tabAuftrag Then
      setTaskTabPage.SetValue("Verordnungen")
    ElseIf tabAufgaben.SelectedTab Is tabPatient Then
      setTaskTabPage.SetValue("Patienten")
    End If
    ButtonBarForm.Update()
    ' The backup dialog needs all of these: no skip flag (set by the database change), right "D",
    ' the backup setting re-read from storage, a local server and a passing CheckLocal. Cancelling
    ' it aborts the close after the layout has already been saved.
    If Not m_SkipBackup AndAlso CheckRights("D", False) Then
      setBackup.Read()
      If setBackup.GetBoolean Then
        If Database.Database.IsLocalServer(DbCommand.DefaultConnection.DataSource) Then
          If DbCommand.DefaultConnection.CheckLocal Then
            If New SicherungDialog().ShowDialog = DialogResult.Cancel Then
              e.Cancel = True
              Exit Sub
            End If
          End If
        End If
      End If
    End If
    ' Errors are suppressed so that a failed delete of the login row does not stop the exit.
    ' ExitThread ends the UI message loop.
    Dim cmd As New DbCommand(CommandType.StoredProcedure, "PRC_DELETE_ANMELDUNG")
    cmd.Parameters.Add(New DbParameter("@id", DbConnection.LoginKey))
    cmd.HasResult = False
    cmd.ShowErrors = False
    cmd.Execute()
    Application.ExitThread()
  End Sub

  Private Sub DateChangedHandler(ByVal sender As Object, ByVal e As EventArgs) _
      Handles calNavigation.CurrentDateChanged
    Try
      ' Scrolls the calendar so that the current date is the first month when it falls outside the
      ' selection or before the visible months.
      If (calNavigation.CurrentDate < calNavigation.SelectionRange.Start) OrElse _
         (calNavigation.CurrentDate > calNavigation.SelectionRange.End) OrElse _
         (calNavigation.CurrentDate < calNavigation.FirstMonth) Then
        calNavigation.FirstMonth = calNavigation.CurrentDate
      End If
      ' Exceptions are swallowed, e.g. when panKalender is empty or its first control is not a
      ' CalendarForm.
      Dim frm As CalendarForm = CType(panKalender.Controls(0), CalendarForm)
      If (frm.Datum <> calNavigation.CurrentDate) Then
        frm.Datum = calNavigation.CurrentDate
      End If
    Catch
      ' ignore error
    End Try
  End Sub

  Private Sub FormDateChangedHandler(ByVal form As CalendarForm)
    Try
      ' This is the reverse of DateChangedHandler. Both handlers compare before they assign, so
      ' the assignment here triggers DateChangedHandler once, finds the dates equal and stops.
      If form.Datum <> calNavigation.CurrentDate Then calNavigation.CurrentDate = form.Datum
      SetZeitraum(form)
    Catch
      ' ignore error
    End Try
  End Sub

  Private Sub HeuteButtonClickHandler(ByVal sender As Object, ByVal e As EventArgs) _
      Handles btnHeute.Click
    ' Setting CurrentDate raises CurrentDateChanged, which passes today on to the hosted calendar
    ' form.
    calNavigation.CurrentDate = Today
  End Sub

  Private Sub Init(ByVal reload As Boolean)
    ' With AzureFlag = 1 the database, backup and update menus are hidden. With vServerFlag = 1,
    ' only online update is hidden, and only when DebugFlag is off.
    If Database.Database.AzureFlag = 1 Then
      menDatenbank.Enabled = False
      menDatenbank.Visible = False
      menSichern.Enabled = False
      menSichern.Visible = False
      menOnlineUpdate.Enabled = False
      menOnlineUpdate.Visible = False
    End If
    If Database.Database.vServerFlag = 1 Then
      If Database.Database.DebugFlag = False Then
        menOnlineUpdate.Enabled = False
        menOnlineUpdate.Visible = False
      End If
    End If
    ' ShowDeleted is stored per user. Only a reload applies it through CheckDeleted.
    If DbConnection.UserName > "" Then setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
    setShowDeleted.Read()
    menGeloeschte.Checked = setShowDeleted.GetBoolean
    If reload Then
      CheckDeleted()
    End If
    UserString = ""
    ' For users other than SUPER the title gets "[<short> - <last name>, <first name>]", with the
    ' first name left out when it is null. An inactive or unknown user gives no suffix.
    If DbConnection.UserName <> "SUPER" Then
      Dim name As String = DataConvert.ReadString(DbCommand.ExecuteScalar("select case when BEN_VORNAME is null then BEN_NACHNAME else BEN_NACHNAME + ', ' + BEN_VORNAME end from ST_BENUTZER where BEN_STATUS = 'A' and BEN_KURZ = " & DataConvert.Write(DbConnection.UserName), True))
      If name > "" Then
        UserString = "[" & DbConnection.UserName & " - " & name & "]"
      End If
    End If
    SetTitle()
    Dim cal As String = ""
    ' Opens the user's calendar only when BEN_KAL_ID is positive and that calendar is active with
    ' a non-empty name; otherwise the standard folder node is selected.
    Dim id As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT BEN_KAL_ID FROM ST_BENUTZER WHERE BEN_KURZ = " & DataConvert.WriteString(DbConnection.UserName), True))
    If id > 0 Then cal = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT KAL_NAME FROM ST_KALENDER WHERE KAL_ID = " & id.ToString & " And KAL_STATUS = 'A'", True))
    If cal > "" Then
      FolderForm.SelectNode("Kalender", id)
    Else
      FolderForm.SelectNode(m_FolderForm.StandardName, Nothing)
    End If
    ' The rights are evaluated here, so a reload re-applies them to all three import items.
    Dim enable As Boolean = CheckRights("V", False)
    menImportAuftrag.Enabled = enable
    menImportAuftragAlle.Enabled = enable
    menImportAuftragCheck.Enabled = enable
  End Sub

  Private Sub LoginTickHandler(ByVal sender As Object, ByVal e As EventArgs) _
      Handles timLogin.Tick
    ' Runs only for a positive login key. If PRC_CHECK_ANMELDUNG reports an error or VALID is
    ' false, all four session fields are cleared, which LogoutTickHandler takes as the signal to
    ' call Logout.
    If (DbConnection.LoginKey IsNot Nothing) AndAlso (CInt(DbConnection.LoginKey) > 0) Then
      Dim data As New DbDataSet()
      Dim cmd As New DbCommand(CommandType.StoredProcedure, "PRC_CHECK_ANMELDUNG")
      cmd.HasResult = False
      cmd.Parameters.Add(New DbParameter("@id", CInt(DbConnection.LoginKey)))
      Dim param As New DbParameter("@ben_kurz", GetType(String))
      param.Value = DbConnection.UserName
      cmd.Parameters.Add(param)
      param = New DbParameter("@anm_zeit", GetType(DateTime))
      param.ValueObject = DbConnection.LoginTime
      cmd.Parameters.Add(param)
      cmd.ShowErrors = False
      data.DataSet = cmd.Execute()
      If cmd.HasErrors OrElse (Not data.GetBoolean("VALID")) Then
        DbConnection.UserName = ""
        DbConnection.LoginTime = Nothing
        DbConnection.LoginKey = Nothing
        DbConnection.HostName = ""
      End If
    End If
  End Sub

  Private Sub LogoutTickHandler(ByVal sender As Object, ByVal e As EventArgs) _
      Handles timLogout.Tick
    If DbConnection.LoginKey Is Nothing Then
      Logout()
    End If
  End Sub

  Private Sub NavigationClickHandler(ByVal sender As Object, ByVal e As EventArgs) _
       Handles btnNavigation.Click
    ' Reopens the folder list that TreeviewCloseHandler hid.
    btnNavigation.Visible = False
    menOrdnerliste.Checked = True
    panOrdnerliste.Visible = True
    splDesktop.Visible = True
  End Sub

  Private Sub NavigationEnterHandler(ByVal sender As Object, ByVal e As EventArgs) _
      Handles lblNavigation.MouseEnter
    ' The label is swapped for a clickable button only while the folder list is hidden.
    If Not panOrdnerliste.Visible Then btnNavigation.Visible = True
  End Sub

  Private Sub NavigationLeaveHandler(ByVal sender As Object, ByVal e As EventArgs) _
      Handles btnNavigation.MouseLeave
    btnNavigation.Visible = False
  End Sub

  Private Sub NavigationResizeHandler(ByVal sender As Object, ByVal e As EventArgs) _
      Handles lblNavigation.Resize
    ' The button stays 16 pixels wider than the label it covers.
    btnNavigation.Width = lblNavigation.Width + 16
  End Sub

  Private Sub NavigationTextChangedHandler(ByVal sender As Object, ByVal e As EventArgs) _
      Handles lblNavigation.TextChanged
    btnNavigation.Text = lblNavigation.Text
  End Sub

  Private Sub NavigationVisibleChangedHandler(ByVal sender As Object, ByVal e As EventArgs) _
      Handles btnNavigation.VisibleChanged
    ' The label and the button take turns, so only one of them is visible at a time.
    lblNavigation.Visible = Not btnNavigation.Visible
  End Sub

  Private Sub SetTitle()
    Dim version As String = Application.ProductVersion
    Dim pos As Integer
    pos = version.LastIndexOf(".")
    If pos >= 0 Then version = version.Substring(0, pos)
    pos = version.LastIndexOf(".")
    If pos >= 0 Then version = version.Substring(0, pos) & " (Build " & version.Substring(pos + 1) & ")"
    Text = "TelteVex " & version
    If UserString > "" Then Text &= " - " & UserString
    If DurationString > "" Then Text &= " - " & DurationString
  End Sub

  Private Sub TaskPanelLayoutHandler(ByVal sender As Object, ByVal e As LayoutEventArgs) _
      Handles panAufgaben.Layout
    Dim add As Integer = 0
    ' Rounds the width down to m_CalendarWidth plus whole steps of 148 and the height down to
    ' m_CalendarHeight plus steps of 132; sizes below the base grow to the base. Example: with a
    ' base of 200 and a width of 520, (320 \ 148) = 2 gives 496. Assigning only on a change stops
    ' the re-layout from setting the size again.
    If panAufgaben.Width > m_CalendarWidth Then add = (panAufgaben.Width - m_CalendarWidth) \ 148
    Dim newWidth As Integer = m_CalendarWidth + add * 148
    If newWidth <> panAufgaben.Width Then panAufgaben.Width = newWidth
    add = 0
    If panAufgabenKalender.Height > m_CalendarHeight Then add = (panAufgabenKalender.Height - m_CalendarHeight) \ 132
    Dim newHeight As Integer = m_CalendarHeight + add * 132
    If newHeight <> panAufgabenKalender.Height Then panAufgabenKalender.Height = newHeight
  End Sub

  Private Sub TreeviewCloseHandler() _
      Handles m_FolderForm.CloseClick
    ' Hides the panel and its splitter, so NavigationEnterHandler will offer btnNavigation to
    ' reopen it.
    panOrdnerliste.Visible = False
    splDesktop.Visible = False
    menOrdnerliste.Checked = False
  End Sub

  Private Sub TreeviewAddHandler(ByVal key As String, ByVal tag As Object, ByVal text As String) _
      Handles m_FolderForm.ItemAdd
    ' Items added to the folder tree are copied to the button bar, and the standard node is stored
    ' under the key "Tagesansicht".
    If key = FolderForm.StandardName Then key = "Tagesansicht"
    ButtonBarForm.Add(key, tag, text)
  End Sub

  Private Sub TreeviewClickHandler(ByVal key As String, ByVal tag As Object, ByVal text As String, ByVal image As Image) _
      Handles m_FolderForm.ItemClick
    ' The four fixed folder texts are shown with their configured captions (P1); any other text is
    ' shown as it is.
    Select Case text
      Case "Verordnungen"
        lblNavigation.Text = Config.Config.Auftrag.P1
      Case "Kategorien"
        lblNavigation.Text = Config.Config.Kategorie.P1
      Case "Leistungsgruppen"
        lblNavigation.Text = Config.Config.Leistungsgruppe.P1
      Case "Patienten"
        lblNavigation.Text = Config.Config.Patient.P1
      Case Else
        lblNavigation.Text = text
    End Select
    picNavigation.Image = image
    ShowForm(key, tag)
  End Sub

  ' Menüeinträge Ansicht
  Private Sub menRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) _
      Handles menRefresh.Click
    ToolBarForm.RefreshCalendar()
  End Sub

  Private Sub MouseDownHandler(ByVal sender As Object, ByVal e As MouseEventArgs) _
      Handles Me.MouseDown
    ' Converts the click point from the sender's client coordinates to screen coordinates before
    ' storing it.
    m_MouseLocation = CType(sender, System.Windows.Forms.Control).PointToScreen(New Point(e.X, e.Y))
  End Sub

  Private Sub CalendarClickHandler(ByVal sender As Object, ByVal e As EventArgs)
    ' The menu item's text is used as the calendar name.
    ShowKalender(CType(sender, MenuItem).Text)
  End Sub


  ' Menüeinträge Datei
  Private Sub menAbmelden_Click(ByVal sender As Object, ByVal e As EventArgs) _
      Handles menAbmelden.Click
    Logout()
  End Sub

  Private Sub menDatenbank_Click(ByVal sender As Object, ByVal e As EventArgs) _
      Handles menDatenbank.Click
    ' Right "A" is checked with a message. When Change returns Abort, m_SkipBackup is set before
    ' Close so that CloseHandler skips the backup dialog.
    If CheckRights("A", True) Then
      If Database.Database.Change() = DialogResult.Abort Then
        m_SkipBackup = True
        Close()
      End If
    End If
  End Sub

  Private Sub menLizenz_Click(ByVal sender As Object, ByVal e As EventArgs) _
      Handles menLizenz.Click
    ' After a confirmed license the Express and interface state are checked again and the folder
    ' tree is refilled, since both can change what is shown.
    If New LizenzDialog().ShowDialog = DialogResult.OK Then
      CheckExpress()
      CheckSchnittstelle()
      FolderForm.Fill()
    End If
  End Sub


  ' Menüeinträge Import
  ''' <summary>
  ''' Offene Verordnungen imports the orders that are new here or have no services yet; Alle
  ''' Verordnungen processes every order the interface lists.
  ''' </summary>
  Private Sub menImportAuftrag_Click(ByVal sender As Object, ByVal e As EventArgs) _
      Handles menImportAuftrag.Click, menImportAuftragAlle.Click
    ' One handler serves both items; the sender decides whether every order is imported. The
    ' ImportForm is registered as Database.Splash while the import runs on the UI thread and is
    ' unregistered before it closes.
    Dim frm As New ImportForm
    frm.Show()
    frm.StatusText = Config.Config.Auftrag.P1 & " importieren..."
    frm.InfoText = ""
    Database.Database.Splash = frm
    DbAuftrag.Import(sender Is menImportAuftragAlle)
    Database.Database.Splash = Nothing
    frm.Close()
    AuftragGrid.Refresh()
    FolderForm.SelectNode("Verordnungen", Nothing)
  End Sub

  Private Sub menImportAuftragCheck_Click(ByVal sender As Object, ByVal e As EventArgs) _
      Handles menImportAuftragCheck.Click
    Dim frm As New ImportForm
    frm.Show()
    frm.StatusText = Config.Config.Auftrag.P1 & " prüfen..."
    frm.InfoText = ""
    Database.Database.Splash = frm
    ' Same flow as the import, but DbAuftrag.Check runs instead of Import.
    DbAuftrag.Check()
    Database.Database.Splash = Nothing
    frm.Close()
    AuftragGrid.Refresh()
    FolderForm.SelectNode("Verordnungen", Nothing)
  End Sub

  Private Sub menConvert_Click(ByVal sender As Object, ByVal e As EventArgs) _
      Handles menConvert.Click
    Dim form As New ImportForm
    form.Show()
    form.StatusText = "Daten übernehmen..."
    form.InfoText = ""
    Database.Database.Splash = form
    ' The configured format name is parsed by name into ImportFormat; an unknown name makes
    ' Enum.Parse throw before the import starts.
    Dim format As DbImport.ImportFormat = CType(CInt([Enum].Parse(GetType(DbImport.ImportFormat), Config.Config.ImportFormat)), DbImport.ImportFormat)
    Dim imp As New DbImport(format)
    imp.Import()
    Database.Database.Splash = Nothing
    form.Close()
    ' Data taken over can touch patients and appointments, so their grids and task view are
    ' refreshed before the Patienten node is selected.
    PatientGrid.Refresh()
    PatientTask.Refresh()
    TerminGrid.Refresh()
    FolderForm.SelectNode("Patienten", Nothing)
  End Sub

#End Region

End Class
