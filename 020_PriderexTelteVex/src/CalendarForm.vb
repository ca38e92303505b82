' Declares the members of the partial CalendarForm class. These are a calendar grid, panels,
' context menus with their menu items, database commands with their parameters and result
' datasets, database-backed settings and time-status markers. It also holds the private state of
' the form and two public events. Each WithEvents field lets a Handles clause elsewhere in the
' class bind to that object's events, and reassigning the field moves those bindings to the new
' object. The aliases fix DbCommand, DbDataSet and DbParameter to Priderex.Common and DbSetting to
' Priderex.TelteVex.Database, so each name resolves to a single type even though both namespaces
' are imported whole.
#Region "Imports"
Imports DbCommand = Priderex.Common.DbCommand
Imports DbDataSet = Priderex.Common.DbDataSet
Imports DbParameter = Priderex.Common.DbParameter
Imports DbSetting = Priderex.TelteVex.Database.DbSetting
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports System.Windows.Forms
Imports System.Threading
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports Serilog
#End Region

''' <summary>
''' Form zur Anzeige und Bearbeitung von Terminen
''' </summary>
Partial Public Class CalendarForm
  Inherits FormBase

#Region "Declarations"
  ''' <summary>
  ''' The grid type is written out in full. Because the field is WithEvents, any handler declared
  ''' for it stops firing once the field is set to Nothing.
  ''' </summary>
  Friend WithEvents CalendarGrid As Priderex.Control.CalendarGrid
  ''' <summary>
  ''' This command is grouped by name with the four dbpTimer parameters below it: a table name, a
  ''' prefix, a timestamp and an AnmId.
  ''' </summary>
  Friend WithEvents dbcTimer As DbCommand
  Friend WithEvents dbpTimerTableName As DbParameter
  Friend WithEvents dbpTimerPrefix As DbParameter
  Friend WithEvents dbpTimerTimestamp As DbParameter
  Friend WithEvents dbpTimerAnmId As DbParameter
  ''' <summary>
  ''' This is the only member declared Private here, so event handlers cannot bind to it. It holds
  ''' an IContainer, not a concrete container.
  ''' </summary>
  Private components As System.ComponentModel.IContainer
  Friend WithEvents panCalendar As System.Windows.Forms.Panel
  ''' <summary>
  ''' The form has two separate context menus, one for the grid and one for a cell, each with its
  ''' own set of MenuItem fields.
  ''' </summary>
  Friend WithEvents menContextGrid As System.Windows.Forms.ContextMenu
  Friend WithEvents menInsert As System.Windows.Forms.MenuItem
  Friend WithEvents menGridBreak1 As System.Windows.Forms.MenuItem
  Friend WithEvents menContextCell As System.Windows.Forms.ContextMenu
  Friend WithEvents menChange As System.Windows.Forms.MenuItem
  Friend WithEvents menCustom As System.Windows.Forms.MenuItem
  Friend WithEvents menDelete As System.Windows.Forms.MenuItem
  Friend WithEvents menCellBreak1 As System.Windows.Forms.MenuItem
  Friend WithEvents menPrint As System.Windows.Forms.MenuItem
  Friend WithEvents menZuzahlung As System.Windows.Forms.MenuItem
  Friend WithEvents menCellBreak2 As System.Windows.Forms.MenuItem
  Friend WithEvents menAbgesagt As System.Windows.Forms.MenuItem
  Friend WithEvents menAusgefallen As System.Windows.Forms.MenuItem
  Friend WithEvents menFrei As System.Windows.Forms.MenuItem
  Friend WithEvents menReserviert As System.Windows.Forms.MenuItem
  Friend WithEvents menTerminiert As System.Windows.Forms.MenuItem
  Friend WithEvents menWahrgenommen As System.Windows.Forms.MenuItem
  Friend WithEvents panHeader As System.Windows.Forms.Panel
  Friend WithEvents panGrid As System.Windows.Forms.Panel
  ''' <summary>
  ''' The dbpLoad parameters below take the BenKurz, AnmZeit, Id and Name values for this command,
  ''' and dtsKalender is declared right after them.
  ''' </summary>
  Friend WithEvents dbcLoad As DbCommand
  Friend WithEvents dbpLoadBenKurz As DbParameter
  Friend WithEvents dbpLoadAnmZeit As DbParameter
  Friend WithEvents dbpLoadId As DbParameter
  Friend WithEvents dbpLoadName As DbParameter
  Friend WithEvents dtsKalender As Priderex.Common.DbDataSet
  ''' <summary>
  ''' dbcTermin and dbcSpalte below declare the same parameter names: BenKurz, AnmZeit, KalId, PatId
  ''' and Datum. A change to one set may need the same change in the other.
  ''' </summary>
  Friend WithEvents dbcTermin As DbCommand
  Friend WithEvents dbpTerminBenKurz As DbParameter
  Friend WithEvents dbpTerminAnmZeit As DbParameter
  Friend WithEvents dbpTerminKalId As DbParameter
  Friend WithEvents dbpTerminPatId As DbParameter
  Friend WithEvents dbpTerminDatum As DbParameter
  Friend WithEvents dtsGrid As DbDataSet
  Friend WithEvents dbcSpalte As Priderex.Common.DbCommand
  Friend WithEvents dbpSpalteBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpSpalteAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpSpalteKalId As Priderex.Common.DbParameter
  Friend WithEvents dbpSpaltePatId As Priderex.Common.DbParameter
  Friend WithEvents dbpSpalteDatum As Priderex.Common.DbParameter
  Friend WithEvents staPraxisGeoeffnet As Priderex.Control.TimeStatus
  Friend WithEvents staPraxisGeschlossen As Priderex.Control.TimeStatus
  Friend WithEvents staPraxisReserve As Priderex.Control.TimeStatus
  Friend WithEvents staMitarbeiterArbeitszeit As Priderex.Control.TimeStatus
  Friend WithEvents staMitarbeiterPause As Priderex.Control.TimeStatus
  Friend WithEvents staMitarbeiterBereitschaft As Priderex.Control.TimeStatus
  Friend WithEvents dbpCheckRessourceTerminGerId As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateTerminSerId As Priderex.Common.DbParameter
  Friend WithEvents dbpStatusInit As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateTerminAufId As Priderex.Common.DbParameter
  Friend WithEvents dbpInfoAnmId As Priderex.Common.DbParameter
  Friend WithEvents dbpKonfliktAnmId As Priderex.Common.DbParameter
  Friend WithEvents menCellBreak3 As System.Windows.Forms.MenuItem
  Friend WithEvents menAlleWahrnehmen As System.Windows.Forms.MenuItem
  Friend WithEvents menPlanBearbeiten As System.Windows.Forms.MenuItem
  Friend WithEvents dbpPlanBeginn As DbParameter
  Friend WithEvents dbpPlanEnde As DbParameter
  Friend WithEvents menGridBreak2 As System.Windows.Forms.MenuItem
  Friend WithEvents dbcPatient As DbCommand
  Friend WithEvents dbpPatientId As DbParameter
  Friend WithEvents dtsPatient As DbDataSet
  ''' <summary>
  ''' The dbpInsertTerminGruppe parameters carry BenKurz, AnmZeit, TerId, GruId, PatId, AufId and
  ''' ManId values.
  ''' </summary>
  Friend WithEvents dbcInsertTerminGruppe As DbCommand
  Friend WithEvents dbpInsertTerminGruppeBenKurz As DbParameter
  Friend WithEvents dbpInsertTerminGruppeAnmZeit As DbParameter
  Friend WithEvents dbpInsertTerminGruppeTerId As DbParameter
  Friend WithEvents dbpInsertTerminGruppeGruId As DbParameter
  Friend WithEvents dbpInsertTerminGruppePatId As DbParameter
  Friend WithEvents dbpUpdateTerminGruMinimum As DbParameter
  Friend WithEvents dbpUpdateTerminGruMaximum As DbParameter
  Friend WithEvents dbpInsertTerminGruppeAufId As DbParameter
  Friend WithEvents dbcAuftrag As DbCommand
  Friend WithEvents dbpAuftragId As DbParameter
  Friend WithEvents dtsAuftrag As DbDataSet
  ''' <summary>
  ''' Each DbSetting is typed from Priderex.TelteVex.Database through the DbSetting alias, not from
  ''' Priderex.Common.
  ''' </summary>
  Friend WithEvents setAutoFillPatient As DbSetting
  Friend WithEvents setCalendarPrinter As DbSetting
  Friend WithEvents dbpInsertTerminGruppeManId As DbParameter
  Friend WithEvents setConfirmDrag As DbSetting
  Friend WithEvents menChangeSerie As System.Windows.Forms.MenuItem
  Friend WithEvents setCalendarPrinterDevice As DbSetting
  Friend WithEvents setCalendarPrinterPage As DbSetting
  Friend WithEvents dbcKonfliktBesprechung As DbCommand
  Friend WithEvents dbpKonfliktBesprechungAnmId As DbParameter
  Friend WithEvents dbpKonfliktBesprechungId As DbParameter
  Friend WithEvents dbpKonfliktBesprechungBeginn As DbParameter
  Friend WithEvents dbpKonfliktBesprechungEnde As DbParameter
  Friend WithEvents dbpKonfliktBesprechungStatus As DbParameter
  Friend WithEvents dbpUpdateTerminMulti As DbParameter
  Friend WithEvents dbpStatusMulti As DbParameter
  Friend WithEvents dbpKonfliktMulti As DbParameter
  ''' <summary>
  ''' The setIcon fields from here to setIconZuzahlung form one group of twelve settings: two for
  ''' gender, three for preparation phases, and one each for series, exception, info, group, meeting
  ''' and co-payment.
  ''' </summary>
  Friend WithEvents setZeitspalten As DbSetting
  Friend WithEvents setIconMaennlich As DbSetting
  Friend WithEvents setIconWeiblich As DbSetting
  Friend WithEvents setIconVorbereitung As DbSetting
  Friend WithEvents setIconNachbereitung As DbSetting
  Friend WithEvents setIconVornachbereitung As DbSetting
  Friend WithEvents setIconSerie As DbSetting
  Friend WithEvents setIconAusnahme As DbSetting
  Friend WithEvents setIconInfo As DbSetting
  Friend WithEvents setIconGruppe As DbSetting
  Friend WithEvents setIconBesprechung As DbSetting
  Friend WithEvents setIconZuzahlung As DbSetting
  Friend WithEvents menUserHeight As System.Windows.Forms.MenuItem
  Friend WithEvents setUserHeight As DbSetting
  Friend WithEvents setModal As DbSetting
  Friend WithEvents setShowAbgesagt As DbSetting
  Friend WithEvents setShowAusgefallen As DbSetting
  Friend WithEvents menSearch As System.Windows.Forms.MenuItem
  Friend WithEvents dbcKategorie As DbCommand
  Friend WithEvents dbpKategorieBenKurz As DbParameter
  Friend WithEvents dbpKategorieAnmZeit As DbParameter
  Friend WithEvents dbpKategorieDeleted As DbParameter
  Friend WithEvents dbpKategorieIK As DbParameter
#End Region

#Region "Properties & Attributes"

  ''' <summary>
  ''' Being typed As Object, this field can hold Nothing, DBNull or a boxed value, so reads need a
  ''' type check before use.
  ''' </summary>
  Private m_Auftrag As Object

  Private m_AutoFillPatient As Boolean

  ''' <summary>
  ''' The ArrayList is untyped, so items taken from it must be cast.
  ''' </summary>
  Private m_ContextPrintInfo As System.Collections.ArrayList

  ''' <summary>
  ''' Date is a value type, so this field starts at Date's default value rather than Nothing.
  ''' </summary>
  Private m_Datum As Date

  ''' <summary>
  ''' The Queue is untyped and stays Nothing until it is assigned.
  ''' </summary>
  Private m_DisposeQueue As System.Collections.Queue

  Private m_EmailVisible As Boolean
  ''' <summary>
  ''' An Integer field that starts at 0 until assigned.
  ''' </summary>
  Private m_GridScrollTop As Integer

  ''' <summary>
  ''' Like m_Auftrag, this is typed As Object and can hold Nothing or DBNull.
  ''' </summary>
  Private m_Gruppe As Object

  Private m_MouseLocation As System.Drawing.Point

  Private m_PanelWidth As Integer
  ''' <summary>
  ''' An Integer that starts at 0, so 0 cannot be told apart from "never set" unless the code
  ''' assigns it explicitly.
  ''' </summary>
  Private m_Patient As Integer

  ''' <summary>
  ''' Both selection fields start as Nothing, so readers must check for Nothing before dereferencing
  ''' them.
  ''' </summary>
  Private m_SelectedCalendar As CalendarBase
  Private m_SelectedCell As CalendarCell

  ''' <summary>
  ''' Like m_Datum, this starts at Date's default value, not Nothing.
  ''' </summary>
  Private m_Timestamp As Date

  ''' <summary>
  ''' In Visual Basic, RaiseEvent on an event with no subscribers does nothing, so raising these two
  ''' events needs no null check.
  ''' </summary>
  Public Event DateChanged As DateChangedEventHandler
  Public Event SynchronizeCells As SynchronizeCellsEventHandler
#End Region

End Class
