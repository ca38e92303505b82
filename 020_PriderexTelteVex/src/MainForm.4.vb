' Lazily creates the grid and task views, wraps the button bar, folder, toolbar and calendar
' forms, and adapts menus and tabs to the configuration. ClearForm uses m_LastForm to find the
' view currently shown and detaches it from the toolbar events and its panel. Its key and tag
' arguments decide whether the calendar panels stay visible. FillKalenderMenu, GetHolidays and
' GetVacations load database rows into the calendar menu and into shared lists on CalendarBase.
' Logout ends the session and either closes the form or re-initialises it after a new login. The
' Azure timer tick rewrites the elapsed-time string shown in the title.
Option Explicit On
Option Strict On

Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config

Partial Public Class MainForm
  Inherits FormBase

  Private WithEvents m_ButtonBarForm As ButtonBarForm
  Private WithEvents m_FolderForm As FolderForm
  ''' <summary>
  ''' Holds calendar forms keyed by the value kept in m_LastKalender; ClearForm casts each entry to
  ''' CalendarForm when detaching a named calendar.
  ''' </summary>
  Private WithEvents m_Kalender As LimitedHashtable
  Private WithEvents m_ToolBarForm As ToolBarForm

  ''' <summary>
  ''' Ticks are handled by OnAzureTimerTick, which rebuilds DurationString on each tick.
  ''' </summary>
  Protected WithEvents AzureTimer As Timer
  Protected WithEvents SmsTimer As Timer

#Region "Properties"

  ''' <summary>
  ''' Each grid and task property creates its view on first access and returns that same instance
  ''' afterwards. ClearForm relies on this, because RemoveHandler only matches a delegate built on
  ''' the exact instance that was hooked up.
  ''' </summary>
  Public ReadOnly Property AuftragGrid() As AuftragGrid
    Get
      If m_AuftragGrid Is Nothing Then
        m_AuftragGrid = new AuftragGrid
      End If
      Return m_AuftragGrid
    End Get
  End Property
  Public ReadOnly Property AuftragTask() As AuftragTask
    Get
      If m_AuftragTask Is Nothing Then
        m_AuftragTask = new AuftragTask
      End If
      Return m_AuftragTask
    End Get
  End Property
  Public ReadOnly Property BenutzerGrid() As BenutzerGrid
    Get
      If m_BenutzerGrid Is Nothing Then
        m_BenutzerGrid = new BenutzerGrid
      End If
      Return m_BenutzerGrid
    End Get
  End Property
  Public ReadOnly Property BerufsgruppeGrid() As BerufsgruppeGrid
    Get
      If m_BerufsgruppeGrid Is Nothing Then
        m_BerufsgruppeGrid = new BerufsgruppeGrid
      End If
      Return m_BerufsgruppeGrid
    End Get
  End Property

  Public Property ButtonBarForm() As ButtonBarForm
    Get
      Return m_ButtonBarForm
    End Get
    Set(ByVal Value As ButtonBarForm)
      m_ButtonBarForm = Value
    End Set
  End Property

  ''' <summary>
  ''' Scans the controls docked in panKalender and returns the first CalendarForm found, or Nothing
  ''' when none is docked, for example after ClearForm removed it.
  ''' </summary>
  Public ReadONly Property Calendar() As CalendarForm
    Get
      For Each child As FormBase In panKalender.Controls
        If TypeOf child Is CalendarForm Then
          Return DirectCast(child, CalendarForm)
        End IF
      Next
      Return Nothing
    End Get
  End Property
  Public ReadOnly Property ChildForms() As ArrayList
    Get
      Return m_ChildForms
    End Get
  End Property

  ''' <summary>
  ''' Date.MinValue acts as "no date" and is ignored, as is a value equal to the current date.
  ''' Otherwise FirstMonth is moved along with CurrentDate, so the navigation calendar's displayed
  ''' months follow the new selection.
  ''' </summary>
  Public Property Datum() As Date
    Get
      Return calNavigation.CurrentDate
    End Get
    Set(ByVal Value As Date)
      If (Value <> Date.MinValue) AndAlso (Value <> calNavigation.CurrentDate) Then
        calNavigation.FirstMonth = Value
        calNavigation.CurrentDate = Value
      End If
    End Set
  End Property

  Public Property FolderForm() As FolderForm
    Get
      Return m_FolderForm
    End Get
    Set(ByVal Value As FolderForm)
      m_FolderForm = Value
    End Set
  End Property
  Public ReadOnly Property GeraetegruppeGrid() As GeraetegruppeGrid
    Get
      If m_GeraetegruppeGrid Is Nothing Then
        m_GeraetegruppeGrid = new GeraetegruppeGrid
      End If
      Return m_GeraetegruppeGrid
    End Get
  End Property
  Public ReadOnly Property GeraetGrid() As GeraetGrid
    Get
      If m_GeraetGrid Is Nothing Then
        m_GeraetGrid = new GeraetGrid
      End If
      Return m_GeraetGrid
    End Get
  End Property
  Public ReadOnly Property GruppeGrid() As GruppeGrid
    Get
      If m_GruppeGrid Is Nothing Then
        m_GruppeGrid = new GruppeGrid
      End If
      Return m_GruppeGrid
    End Get
  End Property
  Public ReadOnly Property GruppeTask() As GruppeTask
    Get
      If m_GruppeTask Is Nothing Then
        m_GruppeTask = new GruppeTask
      End If
      Return m_GruppeTask
    End Get
  End Property

  Public Property Heute() As CalendarForm
    Get
      Return m_Heute
    End Get
    Set(ByVal Value As CalendarForm)
      m_Heute = Value
    End Set
  End Property

  Public ReadOnly Property KalenderGrid As KalenderGrid
    Get
      If m_KalenderGrid Is Nothing Then
        m_KalenderGrid = new KalenderGrid
      End If
      Return m_KalenderGrid
    End Get
  End Property
  Public ReadOnly Property KategorieGrid() As KategorieGrid
    Get
      If m_KategorieGrid Is Nothing Then
        m_KategorieGrid = new KategorieGrid
      End If
      Return m_KategorieGrid
    End Get
  End Property
  Public ReadOnly Property LeistungGrid() As LeistungGrid
    Get
      If m_LeistungGrid Is Nothing Then
        m_LeistungGrid = new LeistungGrid
      End If
      Return m_LeistungGrid
    End Get
  End Property
  Public ReadOnly Property LeistungsgruppeGrid() As LeistungsgruppeGrid
    Get
      If m_LeistungsgruppeGrid Is Nothing Then
        m_LeistungsgruppeGrid = new LeistungsgruppeGrid
      End If
      Return m_LeistungsgruppeGrid
    End Get
  End Property

  Public Property LogoutVisible() As Boolean
    Get
      Return m_LogoutVisible
    End Get
    Set(ByVal Value As Boolean)
      m_LogoutVisible = Value
    End Set
  End Property

  Public ReadOnly Property MitarbeiterGrid() As MitarbeiterGrid
    Get
      If m_MitarbeiterGrid Is Nothing Then
        m_MitarbeiterGrid = new MitarbeiterGrid
      End If
      Return m_MitarbeiterGrid
    End Get
  End Property

  Public Property Patientenkalender() As CalendarForm
    Get
      Return m_Patientenkalender
    End Get
    Set(ByVal Value As CalendarForm)
      m_Patientenkalender = Value
    End Set
  End Property

  Public ReadOnly Property PatientGrid() As PatientGrid
    Get
      If m_PatientGrid Is Nothing Then
        m_PatientGrid = new PatientGrid
      End If
      Return m_PatientGrid
    End Get
  End Property
  Public ReadOnly Property PatientTask() As PatientTask
    Get
      If m_PatientTask Is Nothing Then
        m_PatientTask = new PatientTask
      End If
      Return m_PatientTask
    End Get
  End Property
  Public ReadOnly Property QualifikationGrid() As QualifikationGrid
    Get
      If m_QualifikationGrid Is Nothing Then
        m_QualifikationGrid = new QualifikationGrid
      End If
      Return m_QualifikationGrid
    End Get
  End Property

  Public ReadOnly Property RaumGrid() As RaumGrid
    Get
      If m_RaumGrid Is Nothing Then
        m_RaumGrid = new RaumGrid
      End If
      Return m_RaumGrid
    End Get
  End Property

  Public ReadOnly Property RaumgruppeGrid() As RaumgruppeGrid
    Get
      If m_RaumgruppeGrid Is Nothing Then
        m_RaumgruppeGrid = new RaumgruppeGrid
      End If
      Return m_RaumgruppeGrid
    End Get
  End Property
  Public ReadOnly Property SerieGrid() As SerieGrid
    Get
      If m_SerieGrid Is Nothing Then
        m_SerieGrid = new SerieGrid
      End If
      Return m_SerieGrid
    End Get
  End Property
  Public ReadOnly Property TarifGrid() As TarifGrid
    Get
      If m_TarifGrid Is Nothing Then
        m_TarifGrid = new TarifGrid
      End If
      Return m_TarifGrid
    End Get
  End Property

  Public ReadOnly Property TerminGrid As TerminGrid
    Get
      If m_TerminGrid Is Nothing Then
        m_TerminGrid = new TerminGrid
      End If
      Return m_TerminGrid
    End Get
  End Property
  Public ReadOnly Property TerminTask As TerminTask
    Get
      If m_TerminTask Is Nothing Then
        m_TerminTask = new TerminTask
      End If
      Return m_TerminTask
    End Get
  End Property

  Public Property ToolBarForm() As ToolBarForm
    Get
      Return m_ToolBarForm
    End Get
    Set(ByVal Value As ToolBarForm)
      m_ToolBarForm = Value
    End Set
  End Property

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Duplicates are ignored; ArrayList.Contains compares with Equals, so a form is listed once
  ''' however often it is added.
  ''' </summary>
  Public Sub AddChildForm(ByVal form As FormBase)
    If Not ChildForms.Contains(form) Then
      ChildForms.Add(form)
    End If
  End Sub
  ''' <summary>
  ''' The order tab is only removed, never re-added here, so turning Auftrag visible later does not
  ''' restore it without rebuilding the tab control.
  ''' </summary>
  Private Sub CheckAuftrag()
    menAuftrag.Visible = Config.Config.Auftrag.Visible
    If Not menAuftrag.Visible Then
      menImport.Enabled = False
      tabAufgaben.TabPages.Remove(tabAuftrag)
    End If
  End Sub
  ''' <summary>
  ''' Sets the window title and the setExpress value from the Express flag, and hides the group,
  ''' extras and search menus in Express mode. The group tab is removed in Express mode and is not
  ''' restored when the flag turns off.
  ''' </summary>
  Private Sub CheckExpress()
    If Config.Config.Express Then
      Text = "TelteVex Express"
      setExpress.SetValue(True)
    Else
      Text = "TelteVex"
      setExpress.SetValue(False)
    End If
    menBenutzer.Visible = Not Config.Config.Express
    menGruppe.Visible = Not Config.Config.Express
    menRaumgruppe.Visible = Not Config.Config.Express
    menGeraetegruppe.Visible = Not Config.Config.Express
    menLeistungsgruppe.Visible = Not Config.Config.Express
    menExtras.Visible = Not Config.Config.Express
    menTerminSuche.Visible = Not Config.Config.Express
    menGruppenTerminsuche.Visible = Not Config.Config.Express
    If Config.Config.Express Then tabAufgaben.TabPages.Remove(tabGruppe)
  End Sub
  ''' <summary>
  ''' Sets the Internet flag unconditionally. The search menu and its separator are shown only
  ''' outside Express mode; in Express mode they keep the state CheckExpress gave them.
  ''' </summary>
  Private Sub CheckInternet()
    Config.Config.Internet = True
    If Not Config.Config.Express Then
      menExtrasBreak1.Visible = True
      menTerminSuche.Visible = True
    End If
  End Sub
  Private Sub CheckSchnittstelle()
    ' Tariffs need an active XmlInterface, and in Express mode additionally the Schnittstelle
    ' flag. For example, Express on with Schnittstelle off hides the menu.
    menTarif.Visible = XmlInterface.Active AndAlso (Not Config.Config.Express OrElse Config.Config.Schnittstelle)
  End Sub
  ''' <summary>
  ''' First resets every toolbar button, then finds the control that m_LastForm last put on screen.
  ''' List views resolve to their lazy grid. Group-type views with a selected group resolve to the
  ''' per-group grid from their dictionary. When that group key is missing, grid stays Nothing and
  ''' the calendar branch below does nothing for those names.
  ''' </summary>
  Public Sub ClearForm(byval key as string, ByVal tag As Object)
    ToolBarForm.InsertEnabled = False
    ToolBarForm.ChangeEnabled = False
    ToolBarForm.DeactivateVisible = False
    ToolBarForm.DeleteEnabled = False
    ToolBarForm.PrintEnabled = False
    ToolBarForm.DocumentVisible = False
    ToolBarForm.RefreshVisible = False
    btnHeute.Visible = False
    Dim grid as GridBase = Nothing
    Dim currentCalendar as CalendarForm
    Select Case m_LastForm
      Case "Kalender"
        ' A named calendar (m_LastKalender set) is not a grid; it is handled by the calendar
        ' branch further down.
        If m_LastKalender Is Nothing then grid=KalenderGrid
      Case "Termine"
        Grid=TerminGrid         
      Case "Serien"
        Grid=SerieGrid 
      Case "Verordnungen"
        Grid=AuftragGrid         
      Case "Patienten"
        Grid=PatientGrid 
      Case "Gruppen"
        If m_LastGruppe IsNot Nothing Then
          If m_Gruppen.ContainsKey(m_LastGruppe) Then grid=DirectCast(m_Gruppen(m_LastGruppe), PatientGrid)
        Else
          grid=GruppeGrid
        End If
      Case "Kategorien"
        Grid=KategorieGrid         
      Case "Mitarbeiter"
        Grid=MitarbeiterGrid 
      Case "Räume"
        Grid=RaumGrid 
      Case "Geräte"
        Grid=GeraetGrid         
      Case "Berufsgruppen"
        If m_LastBerufsgruppe IsNot Nothing Then
          If m_Berufsgruppen.ContainsKey(m_LastBerufsgruppe) Then grid=DirectCast(m_Berufsgruppen(m_LastBerufsgruppe), QualifikationGrid)
        Else
          grid=BerufsgruppeGrid
        End If
      Case "Qualifikationen"
        Grid=QualifikationGrid         
      Case "Raumgruppen"
        If m_LastRaumgruppe IsNot Nothing Then
          If m_Raumgruppen.ContainsKey(m_LastRaumgruppe) Then grid=DirectCast(m_Raumgruppen(m_LastRaumgruppe), RaumGrid)
        Else
          grid=RaumgruppeGrid
        End If
      Case "Gerätegruppen"
        If m_LastGeraetegruppe IsNot Nothing Then
          If m_Geraetegruppen.ContainsKey(m_LastGeraetegruppe) Then grid=DirectCast(m_Geraetegruppen(m_LastGeraetegruppe), GeraetGrid)
        Else
          grid=GeraetegruppeGrid
        End If
      Case "Leistungen"
        Grid=LeistungGrid         
      Case "Leistungsgruppen"
        Grid=LeistungsgruppeGrid
      Case "Tarife"
        Grid=TarifGrid         
    End Select
    ' Detaching mirrors how the grid was attached: auto refresh stops, the locator is unhooked,
    ' and for patients the deactivate and item-status handlers are removed as well. The grid is
    ' then taken out of the work panel.
    If grid IsNot Nothing Then
      Grid.AutoRefresh = False
      RemoveHandler ToolBarForm.LocatorChanged, AddressOf Grid.Locate
      If m_LastForm = "Patienten" Then
        RemoveHandler ToolBarForm.DeactivateClicked, AddressOf Grid.OnDeactivate
        RemoveHandler DirectCast(Grid, PatientGrid).ItemStatusChanged, AddressOf ToolBarForm.ItemStatusChanged
      End If 
      panArbeitsbereich.Controls.Remove(Grid)
    Else
      currentCalendar = Nothing
      Select Case m_LastForm
        ' The case expression is evaluated at run time, so m_FolderForm must be assigned before a
        ' non-grid view is cleared.
        Case m_FolderForm.StandardName
          currentCalendar = Heute
        Case "Kalender"  
          If (m_LastKalender IsNot Nothing AndAlso m_Kalender.ContainsKey(m_LastKalender)) Then currentCalendar = CType(m_Kalender(m_LastKalender), CalendarForm)
       Case "Patientenkalender"
          currentCalendar = Patientenkalender
      End Select
      Select Case m_LastForm
        ' A calendar view is stopped by switching off auto refresh on the form and on its order,
        ' group and appointment tasks, then unhooking its document handler before removing it from
        ' panKalender.
        Case m_FolderForm.StandardName, "Kalender", "Patientenkalender"
          If currentCalendar IsNot Nothing Then 
            currentCalendar.AutoRefresh = False   
            currentCalendar.AuftragTask.AutoRefresh = False    
            currentCalendar.GruppeTask.AutoRefresh = False    
            currentCalendar.TerminTask.AutoRefresh = False    
            RemoveHandler ToolBarForm.DocumentClicked, AddressOf currentCalendar.Document
            panKalender.Controls.Remove(currentCalendar)
            ' The calendar area stays visible only if the next key is the standard view, or is
            ' Kalender or Patientenkalender with a non-null tag. For example, "Termine" hides it,
            ' and "Kalender" with tag Nothing also hides it.
            If (key <> m_FolderForm.StandardName) AndAlso _
               ((key <> "Kalender" AndAlso key <> "Patientenkalender") OrElse tag Is Nothing) Then
              panKalender.Visible = false
              splArbeitsbereich.Visible = false
              panAufgaben.Visible = false
            End If 
          End If
      End Select
    End If
  End Sub
  ''' <summary>
  ''' Rebuilds the calendar menu from scratch: the first system calendar, a separator, the
  ''' appointment, print and series entries, another separator, then every non-system calendar in
  ''' row order. When the query fails or returns no rows, the menu is left empty.
  ''' </summary>
  Public Sub FillKalenderMenu()

    ' remove all calendars
    menKalenderTop.MenuItems.Clear()

    ' refill all calendars
    dtsKalender.Clear()
    ' The query is bound to the logged-in user and login time; the four remaining filter
    ' parameters are passed as empty strings.
    dbcKalender.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
    dbcKalender.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
    dbcKalender.GetParameter("@mit_id").Value = ""
    dbcKalender.GetParameter("@rau_id").Value = ""
    dbcKalender.GetParameter("@ger_id").Value = ""
    dbcKalender.GetParameter("@name").Value = ""
    dbcKalender.Fill(dtsKalender.DataSet)
    If Not dbcKalender.HasErrors AndAlso dtsKalender.Rows.Count > 0 Then
      Dim row As DataRow
      For Each row In dtsKalender.Rows
        Dim kalenderName As String = DataConvert.ReadString(row("KAL_NAME"))
        If DataConvert.ReadBoolean(row("KAL_SYSTEM")) Then
          menKalenderTop.MenuItems.Add(New MenuItem(DataConvert.ReadString(row("KAL_NAME")), AddressOf CalendarClickHandler))
          ' Exit For keeps only the first system calendar row, even if more are returned.
          Exit For
        End If
      Next
      menKalenderTop.MenuItems.Add(New MenuItem("-"))
      menKalenderTop.MenuItems.Add("&Termine", AddressOf menTermine_Click)
      menKalenderTop.MenuItems.Add("Termine &drucken", AddressOf menTerminliste_Click)
      menKalenderTop.MenuItems.Add("&Serien", AddressOf menSerien_Click)
      menKalenderTop.MenuItems.Add(New MenuItem("-"))
      ' The second pass reuses the same rows, so non-system calendars appear in query order. All
      ' calendar items share CalendarClickHandler.
      For Each row in dtsKalender.rows
        Dim kalenderName As String = DataConvert.ReadString(row("KAL_NAME"))
          If Not DataConvert.ReadBoolean(row("KAL_SYSTEM")) Then
            menKalenderTop.MenuItems.Add(New MenuItem(DataConvert.ReadString(row("KAL_NAME")), AddressOf CalendarClickHandler))
         End If
      Next
    End If

  End Sub
  ''' <summary>
  ''' Refills the shared CalendarBase.Holidays list in place with the distinct start times of
  ''' undeleted type 7 entries. Errors are not shown, and because the list is cleared first, a
  ''' failed query leaves it empty. Values are stored as full DateTime values read from TER_BEGINN.
  ''' </summary>
  Public Sub GetHolidays()

    Dim holidays As ArrayList = CalendarBase.Holidays
    holidays.Clear()
    Dim dbcTermine As New DbCommand("SELECT DISTINCT TER_BEGINN FROM ST_TERMIN WHERE TER_DELETED = 0 AND TER_TYP = 7")
    dbcTermine.ShowErrors = False
    Dim dtsTermine As New DbDataSet
    dbcTermine.Fill(dtsTermine.DataSet)
    If Not dbcTermine.HasErrors AndAlso dtsTermine.Rows.Count > 0 Then
      Dim row As DataRow
      For Each row In dtsTermine.Rows
        Dim date1 As Date = DataConvert.ReadDateTime(row("TER_BEGINN"))
        holidays.Add(date1)
      Next
    End If

  End Sub
  ''' <summary>
  ''' Refills CalendarBase.Vacations in place from undeleted type 6 entries, with errors suppressed
  ''' and an empty list on failure. Each key is the employee id, a space, and the short date. For
  ''' example, id 12 gives "12 " followed by the date in the current culture's short format, so
  ''' lookups must build keys the same way.
  ''' </summary>
  Public Sub GetVacations()

    Dim vacations As ArrayList = CalendarBase.Vacations
    vacations.Clear()
    Dim dbcTermine As New DbCommand("SELECT DISTINCT TER_MIT_ID, TER_BEGINN FROM ST_TERMIN WHERE TER_DELETED = 0 AND TER_TYP = 6")
    dbcTermine.ShowErrors = False
    Dim dtsTermine As New DbDataSet
    dbcTermine.Fill(dtsTermine.DataSet)
    If Not dbcTermine.HasErrors AndAlso dtsTermine.Rows.Count > 0 Then
      Dim row As DataRow
      For Each row In dtsTermine.Rows
        Dim intMitarbeiter As Integer = DataConvert.ReadInteger(row("TER_MIT_ID"))
        Dim dateBeginn As Date = DataConvert.ReadDateTime(row("TER_BEGINN"))
        Dim key As String = intMitarbeiter.ToString & " " & dateBeginn.ToShortDateString
        vacations.Add(key)
      Next
    End If

  End Sub
  ''' <summary>
  ''' The stored login record is deleted through PRC_DELETE_ANMELDUNG while the key is still set,
  ''' before it is overwritten with -1. The login timer and the user name, rights and login time are
  ''' then cleared.
  ''' </summary>
  Private Sub Logout()

    ButtonBarForm.Update()

    CheckExpress()

    ' remote anmelden
    If DbConnection.LoginKey IsNot Nothing Then
      Dim dbcAnmelden As New DbCommand(CommandType.StoredProcedure, "PRC_DELETE_ANMELDUNG")
      dbcAnmelden.Parameters.Add(New DbParameter("@id", DbConnection.LoginKey))
      dbcAnmelden.HasResult = False
      dbcAnmelden.ShowErrors = False
      dbcAnmelden.Execute()
    End If
    DbConnection.LoginKey = -1
    timLogin.Enabled = False

    ' Benutzer abmelden
    DbConnection.LoginTime = Date.MinValue
    DbConnection.UserName = ""
    DbConnection.UserRights = ""

    ' Dialog um neu anmelden
    Dim dialog As New AnmeldungDialog
    ' Cancelling the new login closes the main form. A successful login refills the button bar
    ' before Init(True) rebuilds the rest.
    If dialog.ShowDialog() <> DialogResult.OK Then
      Close()
    Else
      ButtonBarForm.Fill()
      Init(True)
    End If
  End Sub
  Private Sub OnAzureTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AzureTimer.Tick
    ' Whole seconds since AzureStart are split into hours, minutes and seconds. For example, 3725
    ' s gives h=1, min=2, sec=5 and the string "1:02:05", while 125 s gives "02:05" because the
    ' hour part is left out when it is zero.
    Dim elapsed As TimeSpan = DateTime.Now.Subtract(AzureStart)
    Dim sec As Long = CLng(Math.Floor(elapsed.TotalSeconds))
    Dim min As Long = sec \ 60
    sec = sec Mod 60
    Dim h As Long = min \ 60
    min = min Mod 60
    DurationString = ""
    If h > 0 Then DurationString = h.ToString & ":"
    DurationString &= min.ToString("00") & ":" & sec.ToString("00")
    SetTitle()
  End Sub

#End Region

End Class
