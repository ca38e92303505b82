' Sets up the main window: the constructor initialises the form's lookup tables and child-form
' list, builds the designer controls, and then applies configured captions, menu visibility,
' calendar cell display options, holiday and vacation data and, for Azure databases, the timers.
' The order matters because every control access needs InitializeComponent to have run first.
' Dispose releases the designer component container before the base class cleans up.
Imports Priderex.Common
Imports [Priderex].Control
Imports [Priderex].TelteVex.Database
Imports [Priderex].TelteVex.Config
Imports Janus.Windows.ButtonBar
Imports Janus.Windows.Schedule

Partial Public Class MainForm
    Inherits Priderex.Control.FormBase

    ''' <summary>
    ''' The collection fields are created before InitializeComponent, so they already exist when
    ''' designer-built controls are set up.
    ''' </summary>
    Public Sub New()
        DurationString = ""
        UserString = ""
        m_Berufsgruppen = New System.Collections.Hashtable()
        m_ChildForms = New System.Collections.ArrayList()
        m_Geraetegruppen = New System.Collections.Hashtable()
        m_MouseLocation = New System.Drawing.Point(0, 0)
        m_Gruppen = New System.Collections.Hashtable()
        m_Raumgruppen = New System.Collections.Hashtable()
        m_SkipBackup = False
        m_CategoryIcons = Nothing
        InitializeComponent()
        ' The calendar cache is bounded by the configured size, and flushing follows the memory
        ' setting.
        DataSetFactory.AutoFlush = setFlushMemory.GetBoolean()
        m_Kalender = New LimitedHashtable(setCalendarCache.GetInteger())
        ' Menu and tab captions are built from configurable term strings, so the UI follows the
        ' configured wording instead of fixed German nouns.
        menImportAuftrag.Text = "Offene " & Config.Config.Auftrag.P1
        menImportAuftragAlle.Text = "Alle " & Config.Config.Auftrag.P1
        menImportAuftragCheck.Text = Config.Config.Auftrag.P1 & " prüfen"
        menPatient.Text = Config.Config.Patient.M1
        menKategorie.Text = Config.Config.Kategorie.M1
        menLeistungsgruppe.Text = Config.Config.Leistungsgruppe.M1
        menAuftrag.Text = Config.Config.Auftrag.M1
        tabAuftrag.Text = Config.Config.Auftrag.P1
        tabPatient.Text = Config.Config.Patient.P1
        setHausbesuchColor.Read()
        SetHomeColor()
        ' The navigation button sits 3 pixels left of its label.
        btnNavigation.Left = lblNavigation.Left - 3
        panKalender.Visible = False
        splArbeitsbereich.Visible = False
        panAufgaben.Visible = False
        MyBase.MaximizeBox = True
        MyBase.MinimizeBox = True
        MyBase.ShowInTaskbar = True
        ' Import is enabled only when the default XML interface is active and order sync succeeds,
        ' and then only outside Express mode or with Schnittstelle set. For example, Express on
        ' with Schnittstelle off leaves the menu in its designer state.
        If XmlInterface.Active("default") AndAlso XmlInterface.SyncAuftrag("") Then
            If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                menImport.Enabled = True
            End If
        End If
        If Config.Config.ImportFormat > "" Then
            menConvert.Visible = True
        End If
        If Database.Database.DebugFlag Then
            menImportAuftragAlle.Visible = True
            menExport.Visible = True
            menImportTheorg.Visible = True
        End If
        CheckAuftrag()
        CheckExpress()
        CheckInternet()
        CheckSchnittstelle()
        Dim count As Integer
        ' The scalar is the first matching aus_ben_id, not a row count, so "count > 0" means a
        ' stored Custom cell-display choice with a positive user id exists.
        Dim sql As String = "select top 1 aus_ben_id from st_auswahl where aus_name = 'Mode' AND aus_gruppe = 'CellDisplay' AND aus_wert = 'Custom' "
        Dim cmd As New DbCommand() With {.CommandText = sql}
        count = DataConvert.ReadInteger(cmd.ExecuteScalar())
        cmd.Dispose()
        ' Custom cell fields are applied only in Custom mode, but DisplayImage below is set in
        ' every mode.
        If setCellMode.GetString() = "Custom" OrElse count > 0 Then
            CalendarGridCell.DisplayMode = CalendarGridCell.CellDisplayMode.Custom
            CalendarGridCell.DisplayLastName = setCellLastName.GetBoolean()
            CalendarGridCell.DisplayFirstName = setCellFirstName.GetBoolean()
            CalendarGridCell.DisplayTime = setCellTime.GetBoolean()
            CalendarGridCell.DisplayActivity = setCellActivity.GetBoolean()
            CalendarGridCell.DisplayTerminText = setCellTerminText.GetBoolean()
        End If
        CalendarGridCell.DisplayImage = setCellTerminZahl.GetBoolean()
        SetPatientKatgorieVisible()
        ' TrimEnd prevents a doubled backslash when building the executable path in the startup
        ' folder.
        If Not System.IO.File.Exists(Application.StartupPath.TrimEnd(New Char() {"\"c}) & "\pcvisit_Support_15_Kunden_Modul.exe") Then
            menFernwartung.Visible = False
        End If
        GetHolidays()
        GetVacations()
        ' AzureStart marks when the one-second timer began. The SMS timer falls back to 60000 ms
        ' (one minute) when the setting is 0.
        If Database.Database.AzureFlag = 1 Then
            AzureStart = DateTime.Now
            AzureTimer = New System.Windows.Forms.Timer()
            AzureTimer.Interval = 1000
            AzureTimer.Start()
            If DbSms.IsActive Then
                SmsTimer = New System.Windows.Forms.Timer()
                Dim interval As Integer = My.Settings.SmsTimerInterval
                If interval = 0 Then
                    interval = 60000
                End If
                SmsTimer.Interval = interval
                SmsTimer.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The designer container is released only on explicit disposal, not during finalisation.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
