' A partial piece of the main window class: it declares the window's designer-built menus, panels,
' splitters, tabs, calendar, timer and DbSetting fields, and the working state the form keeps.
' That state includes the grids and tasks it holds, the lookup tables, the last selections made,
' and the start time, user and duration text. It also declares two kernel32 entry points for
' reading and writing INI-style profile files. No methods appear here, so the order in which these
' fields are filled and used is set by the rest of the class and its FormBase base.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Database
Imports Serilog
Partial Public Class MainForm
	Inherits FormBase

#Region "Designer Variables"

	''' <summary>
	''' In the Windows Forms designer pattern, this container gathers the non-visual components the
	''' designer creates, so that they can be disposed together with the form.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' MainMenu is the classic Windows Forms menu bar, so the MenuItem fields below are its entries
	''' and subentries rather than ToolStrip items.
	''' </summary>
	Friend WithEvents menMain As System.Windows.Forms.MainMenu
	Friend WithEvents menDatei As System.Windows.Forms.MenuItem
	Friend WithEvents panMain As System.Windows.Forms.Panel
	Friend WithEvents panSymbolleiste As System.Windows.Forms.Panel
	Friend WithEvents panSchnellzugriffsleiste As System.Windows.Forms.Panel
	Friend WithEvents panDesktop As System.Windows.Forms.Panel
	Friend WithEvents panNavigation As System.Windows.Forms.Panel
	Friend WithEvents panOrdnerliste As System.Windows.Forms.Panel
	Friend WithEvents panArbeitsbereich As System.Windows.Forms.Panel
	Friend WithEvents panAufgaben As System.Windows.Forms.Panel
	Friend WithEvents panKalender As System.Windows.Forms.Panel
	Friend WithEvents splArbeitsbereich As System.Windows.Forms.Splitter
	Friend WithEvents splDesktop As System.Windows.Forms.Splitter
	Friend WithEvents splMain As System.Windows.Forms.Splitter
	Friend WithEvents menAnsicht As System.Windows.Forms.MenuItem
	Friend WithEvents menBearbeiten As System.Windows.Forms.MenuItem
	Friend WithEvents menOrdnerliste As System.Windows.Forms.MenuItem
	Friend WithEvents lblNavigation As Label
	Friend WithEvents btnNavigation As Button
	Friend WithEvents picNavigation As PictureBox
	Friend WithEvents panAufgabenKalender As Panel
	Friend WithEvents splAufgaben As Splitter
	Friend WithEvents panAufgabenBottom As Panel
	Friend WithEvents tabAufgaben As TabControl
	Friend WithEvents tabAuftrag As TabPage
	Friend WithEvents tabPatient As TabPage
	Friend WithEvents tabGruppe As TabPage
	''' <summary>
	''' A calendar control from the Janus Schedule library; it is a third-party control, not part of
	''' Windows Forms.
	''' </summary>
	Friend WithEvents calNavigation As Janus.Windows.Schedule.Calendar
	Friend WithEvents menVerwaltung As System.Windows.Forms.MenuItem
	Friend WithEvents menAuftrag As System.Windows.Forms.MenuItem
	Friend WithEvents menBeenden As System.Windows.Forms.MenuItem
	Friend WithEvents menSchnellzugriffsleiste As System.Windows.Forms.MenuItem
	Friend WithEvents menLeistung As System.Windows.Forms.MenuItem
	Friend WithEvents menLeistungsgruppe As System.Windows.Forms.MenuItem
	Friend WithEvents menVerwaltungBreak2 As System.Windows.Forms.MenuItem
	Friend WithEvents menEinstellungen As System.Windows.Forms.MenuItem
	Friend WithEvents menVerwaltungBreak1 As System.Windows.Forms.MenuItem
	Friend WithEvents menGeloeschte As System.Windows.Forms.MenuItem
	Friend WithEvents menAnsichtBreak As System.Windows.Forms.MenuItem
	''' <summary>
	''' Declared WithEvents like every designer field here, so Handles clauses in this class can
	''' bind to each DbSetting's events without explicit AddHandler calls.
	''' </summary>
	Friend WithEvents setShowDeleted As DbSetting
	Friend WithEvents menPatient As System.Windows.Forms.MenuItem
	Friend WithEvents menGruppe As System.Windows.Forms.MenuItem
	Friend WithEvents setTaskWidth As DbSetting
	Friend WithEvents setToolBarVisible As DbSetting
	Friend WithEvents setFolderVisible As DbSetting
	Friend WithEvents setFolderWidth As DbSetting
	Friend WithEvents setTaskTabPage As DbSetting
	Friend WithEvents setButtonBarVisible As DbSetting
	Friend WithEvents setButtonBarWidth As DbSetting
	Friend WithEvents menDateiImportBreak As MenuItem
	Friend WithEvents menImportAuftragCheck As MenuItem
	Friend WithEvents menImport As MenuItem
	Friend WithEvents setRefresh As DbSetting
	Friend WithEvents menFernwartung As MenuItem
	''' <summary>
	''' A Windows Forms timer raises Tick on the UI thread, so its handlers may touch controls
	''' directly, but a long handler stalls the window.
	''' </summary>
	Friend WithEvents timRefresh As System.Windows.Forms.Timer
	Friend WithEvents btnHeute As Janus.Windows.EditControls.UIButton
	Friend WithEvents menAuslastung As MenuItem
	Friend WithEvents menExtras As MenuItem
	Friend WithEvents menExtrasBreak1 As MenuItem
	Friend WithEvents menInternet As MenuItem
	Friend WithEvents setCellMode As DbSetting
	Friend WithEvents setCellFirstName As DbSetting
	Friend WithEvents setCellLastName As DbSetting
	Friend WithEvents setCellTime As DbSetting
	Friend WithEvents setCellActivity As DbSetting
	Friend WithEvents setHeute As DbSetting
	Friend WithEvents setCalendarCache As DbSetting
	Friend WithEvents setFlushMemory As DbSetting
	Friend WithEvents menKategorie As MenuItem
	Friend WithEvents setTerminsuche As DbSetting
	Friend WithEvents setTerminsucheModus As DbSetting
	Friend WithEvents menConvert As MenuItem
	Friend WithEvents menUrlaub As MenuItem
	Friend WithEvents menExport As MenuItem
	Friend WithEvents menImportTheorg As MenuItem
	Friend WithEvents menGruppenTerminsuche As MenuItem
	Friend WithEvents setCalendarRefresh As DbSetting
	Friend WithEvents menRefresh As MenuItem
	Friend WithEvents setCellTerminText As DbSetting
	Friend WithEvents setCellTerminZahl As DbSetting
	Friend WithEvents menTerminSuche As MenuItem
	Friend WithEvents menSupportWebsite As MenuItem
	Friend WithEvents menSichern As MenuItem
	Friend WithEvents MenuItem1 As MenuItem
	Friend WithEvents setHausbesuchColor As DbSetting
#End Region

#Region "Form Variables"

   ''' <summary>
   ''' These three fields are Protected rather than Private, so forms derived from MainForm can read
   ''' and set them directly.
   ''' </summary>
   Protected AzureStart As Date
   Protected DurationString As String
   Protected UserString As String
   Private m_AuftragGrid As AuftragGrid
   Private m_AuftragTask As AuftragTask
   Private m_BenutzerGrid As BenutzerGrid
   Private m_BerufsgruppeGrid As BerufsgruppeGrid
   ''' <summary>
   ''' Each Hashtable here is untyped, so keys and values are Object and readers must cast; a lookup
   ''' of a missing key returns Nothing rather than throwing.
   ''' </summary>
   Private m_Berufsgruppen As Hashtable
   Private m_ChildForms As ArrayList
   ''' <summary>
   ''' This constant and the next are fixed at 150 and 134 at compile time and are shared by all
   ''' instances, so changing the calendar's size means editing them here.
   ''' </summary>
   Private Const m_CalendarWidth As Integer = 150
   Private Const m_CalendarHeight As Integer = 134
   Private m_GeraetegruppeGrid As GeraetegruppeGrid
   Private m_Geraetegruppen As Hashtable
   Private m_GeraetGrid As GeraetGrid
   Private m_GruppeTask As GruppeTask
   Private m_Heute As CalendarForm
   Private m_KalenderGrid As KalenderGrid
   Private m_KategorieGrid As KategorieGrid
   ''' <summary>
   ''' The m_Last fields are typed Object, so they can hold a value of any type or Nothing, which is
   ''' their state until something assigns them.
   ''' </summary>
   Private m_LastBerufsgruppe As Object
   Private m_LastForm As String
   Private m_LastGeraetegruppe As Object
   Private m_LastGruppe As Object
   Private m_LastKalender As Object
   Private m_LastRaumgruppe As Object
   Private m_LeistungGrid As LeistungGrid
   Private m_LeistungsgruppeGrid As LeistungsgruppeGrid
   Private m_LogoutVisible As Boolean
   Private m_MitarbeiterGrid As MitarbeiterGrid
   ''' <summary>
   ''' Point is a value type, so until it is assigned this field holds (0, 0) rather than Nothing.
   ''' </summary>
   Private m_MouseLocation As System.Drawing.Point
   Private m_Patientenkalender As CalendarForm
   Private m_PatientGrid As PatientGrid
   Private m_PatientTask As PatientTask
   Private m_GruppeGrid As GruppeGrid
   Private m_Gruppen As Hashtable
   Private m_QualifikationGrid As QualifikationGrid
   Private m_RaumGrid As RaumGrid
   Private m_RaumgruppeGrid As RaumgruppeGrid
   Private m_Raumgruppen As Hashtable
   Private m_SerieGrid As SerieGrid
   ''' <summary>
   ''' A Boolean field starts as False, so any code that reads it behaves as if the backup step is
   ''' not skipped until it is set.
   ''' </summary>
   Private m_SkipBackup As Boolean
   Private m_TarifGrid As TarifGrid
   Private m_TerminGrid As TerminGrid
   Private m_TerminTask As TerminTask
   Private m_CategoryIcons As CalendarIconCollection


#End Region

#Region "Imports"

	''' <summary>
	''' Declare Auto marshals the strings as Unicode and binds to the wide version of the call on
	''' Windows NT systems. The StringBuilder needs a capacity of at least nSize. The return value
	''' is the number of characters copied, without the terminating null. When the value is cut
	''' short, the return is nSize minus 1.
	''' </summary>
	Public Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" (ByVal lpAppName As String, _
		ByVal lpKeyName As String, _
		ByVal lpDefault As String, _
		ByVal lpReturnedString As StringBuilder, _
		ByVal nSize As Integer, _
		ByVal lpFileName As String) As Integer

	''' <summary>
	''' Declare Ansi with an explicit alias converts every string to the ANSI code page, so
	''' characters outside it are lost on write. The call returns zero on failure. Passing Nothing
	''' as the key removes the whole section, and Nothing as the value removes that key.
	''' </summary>
	Public Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
		ByVal lpKeyName As String, _
		ByVal lpString As String, _
		ByVal lpFileName As String) As Integer

#End Region

End Class
