' Declares the parts of a Mitarbeiter dialog derived from Priderex.Control.DialogBase: tab pages,
' panels, text boxes, calendar and multi-column combo controls, plus the DbCommand, DbParameter
' and DbDataSet objects beside them, then private member fields. Nearly every control and database
' object is a Friend WithEvents field, so code anywhere in the assembly can reach it and Handles
' clauses can bind to its events. The database objects are grouped by name prefix, one command
' with its parameters. A second data set, dtsAdresse, sits beside the GetAdresse and UpdateAdresse
' commands.
Imports DevExpress.XtraPrinting
Imports DotNetWidgets

Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Partial Public Class MitarbeiterDialog
    Inherits Priderex.Control.DialogBase

    ''' <summary>
    ''' Unlike the fields below, this container is Private and not WithEvents, so only code inside
    ''' MitarbeiterDialog can use it and no Handles clause can bind to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Assigning a new object to a WithEvents field moves its Handles-based handlers to that
    ''' object, and assigning Nothing detaches them; this holds for every WithEvents field in this
    ''' list.
    ''' </summary>
    Friend WithEvents tabAllgemein As System.Windows.Forms.TabPage
    Friend WithEvents tabData As Priderex.Control.TabControlBase
    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents panAllgemein As Priderex.Control.PanelBase
    Friend WithEvents panAllgemeinLeft As System.Windows.Forms.Panel
    Friend WithEvents panAllgemeinRight As Priderex.Control.PanelBase
    Friend WithEvents txtKurzname As Priderex.Control.TextBoxBase
    ''' <summary>
    ''' The only parameter declared for dbcLoad is an Id. Every other command group here also has
    ''' BenKurz and AnmZeit parameters.
    ''' </summary>
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbcDelete As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    ''' <summary>
    ''' The update parameters are spread through the list. Id, BenKurz and AnmZeit come first, then
    ''' Nachname, Vorname, Geburtsdatum, Text, Geschlecht, Titel and Namenszusatz further down.
    ''' Searching for the dbpUpdate prefix finds them all, but note that the dbpUpdateAdresse fields
    ''' share that prefix and belong to dbcUpdateAdresse.
    ''' </summary>
    Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    ''' <summary>
    ''' The delete group has only Id, BenKurz and AnmZeit and no field-value parameters.
    ''' </summary>
    Friend WithEvents dbpDeleteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteAnmZeit As Priderex.Common.DbParameter
    ''' <summary>
    ''' The insert group has no Id parameter, while update and delete each declare one. Apart from
    ''' that, its parameters mirror the update group one for one.
    ''' </summary>
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As Priderex.Control.TextBoxBase
    Friend WithEvents lblKurzname As System.Windows.Forms.Label
    Friend WithEvents tabAdresse As System.Windows.Forms.TabPage
    Friend WithEvents txtNachname As Priderex.Control.TextBoxBase
    Friend WithEvents lblNachname As System.Windows.Forms.Label
    Friend WithEvents panAdresse As Priderex.Control.PanelBase
    Friend WithEvents dtsMitarbeiter As Priderex.Common.DbDataSet
    Friend WithEvents lblVorname As System.Windows.Forms.Label
    Friend WithEvents txtVorname As Priderex.Control.TextBoxBase
    Friend WithEvents lblGeburtsdatum As System.Windows.Forms.Label
    Friend WithEvents calGeburtsdatum As Priderex.Control.CalendarComboBase
    Friend WithEvents dbpUpdateNachname As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateVorname As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateGeburtsdatum As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNachname As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertVorname As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGeburtsdatum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertText As Priderex.Common.DbParameter
    Friend WithEvents lblGeschlecht As System.Windows.Forms.Label
    Friend WithEvents cboGeschlecht As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcGeschlecht As Priderex.Common.DbCommand
    Friend WithEvents dbpGeschlechtBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGeschlechtAnmZeit As Priderex.Common.DbParameter
    ''' <summary>
    ''' Each of the four lookup commands, for Geschlecht, Titel, Namenszusatz and AnredeKurz,
    ''' declares the same three parameters: BenKurz, AnmZeit and Gruppe. Gruppe appears on no other
    ''' command here.
    ''' </summary>
    Friend WithEvents dbpGeschlechtGruppe As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateGeschlecht As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGeschlecht As Priderex.Common.DbParameter
    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents cboTitel As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents lblNamenszusatz As System.Windows.Forms.Label
    Friend WithEvents cboNamenszusatz As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcTitel As Priderex.Common.DbCommand
    Friend WithEvents dbpTitelBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpTitelAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpTitelGruppe As Priderex.Common.DbParameter
    Friend WithEvents dbcNamenszusatz As Priderex.Common.DbCommand
    Friend WithEvents dbpNamenszusatzBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpNamenszusatzAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpNamenszusatzGruppe As Priderex.Common.DbParameter
    Friend WithEvents lblTelefon As System.Windows.Forms.Label
    Friend WithEvents txtTelefon As Priderex.Control.TextBoxBase
    Friend WithEvents lblFirma As System.Windows.Forms.Label
    Friend WithEvents txtFirma As Priderex.Control.TextBoxBase
    Friend WithEvents lblMobil As System.Windows.Forms.Label
    Friend WithEvents txtMobil As Priderex.Control.TextBoxBase
    Friend WithEvents dbpUpdateTitel As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateNamenszusatz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTitel As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNamenszusatz As Priderex.Common.DbParameter
    Friend WithEvents panAdresseLeft As System.Windows.Forms.Panel
    Friend WithEvents panAdresseRight As Priderex.Control.PanelBase
    Friend WithEvents lblAnredeKurz As System.Windows.Forms.Label
    Friend WithEvents lblAnredeLang As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblZusatz As System.Windows.Forms.Label
    Friend WithEvents lblStrasse As System.Windows.Forms.Label
    Friend WithEvents lblOrt As System.Windows.Forms.Label
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblWeb As System.Windows.Forms.Label
    Friend WithEvents cboAnredeKurz As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcAnredeKurz As Priderex.Common.DbCommand
    Friend WithEvents dbpAnredeKurzBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpAnredeKurzAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpAnredeKurzGruppe As Priderex.Common.DbParameter
    Friend WithEvents lblLandPlz As System.Windows.Forms.Label
    Friend WithEvents txtAnredeLang As Priderex.Control.TextBoxBase
    Friend WithEvents txtName As Priderex.Control.TextBoxBase
    Friend WithEvents txtZusatz As Priderex.Control.TextBoxBase
    Friend WithEvents txtStrasse As Priderex.Control.TextBoxBase
    Friend WithEvents txtLand As Priderex.Control.TextBoxBase
    Friend WithEvents cboPlz As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents txtOrt As Priderex.Control.TextBoxBase
    Friend WithEvents txtFax As Priderex.Control.TextBoxBase
    Friend WithEvents txtEmail As Priderex.Control.TextBoxBase
    Friend WithEvents txtWeb As Priderex.Control.TextBoxBase
    ''' <summary>
    ''' The key parameter of this command is named MitId, not Id as in the load, update and delete
    ''' groups.
    ''' </summary>
    Friend WithEvents dbcGetAdresse As Priderex.Common.DbCommand
    Friend WithEvents dbpGetAdresseBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGetAdresseAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGetAdresseMitId As Priderex.Common.DbParameter
    Friend WithEvents dtsAdresse As Priderex.Common.DbDataSet
    ''' <summary>
    ''' With eighteen parameters, this is the widest command here. It includes Telefon, Firma and
    ''' Mobil, whose text boxes are declared among the person fields rather than next to the address
    ''' controls. It also has its own Text parameter, separate from dbpUpdateText.
    ''' </summary>
    Friend WithEvents dbcUpdateAdresse As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateAdresseBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseAnredeKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseAnredeLang As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseName As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseZusatz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseStrasse As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseLand As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdressePlz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseOrt As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseTelefon As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseFirma As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseMobil As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseFax As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseEmail As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseWeb As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAdresseText As Priderex.Common.DbParameter

#Region "Member"

    ''' <summary>
    ''' Because this field is Shared, one value serves all MitarbeiterDialog instances: a value set
    ''' through one dialog is seen by every other. It stays Nothing until something assigns it.
    ''' </summary>
    Private Shared m_SelectTermine As String
    ''' <summary>
    ''' DateTime fields start at DateTime.MinValue and the Integer starts at 0 until assigned. The
    ''' Date type used for m_SaveBeginn below is Visual Basic's name for the same System.DateTime.
    ''' </summary>
    Private m_Beginn As DateTime
    Private m_Ende As DateTime
    Private m_Jahr As Integer

    ''' <summary>
    ''' Both flags are per instance and start as False.
    ''' </summary>
    Private m_Deactivated As Boolean
    Private m_Initialized As Boolean

    'Variablen für das Speichern
    Private m_SaveBeginn As Date
    ''' <summary>
    ''' Until assigned, the String fields in this group are Nothing, m_SaveTakt is 0 and m_Save5in2
    ''' is False.
    ''' </summary>
    Private m_SaveKurzname As String
    Private m_SaveTakt As Integer
    Private m_Save5in2 As Boolean
    Private m_SaveNachname As String
    Private m_SaveVorname As String
    Private m_SaveGeschlecht As String
    Private m_SaveTitel As String
    Private m_SaveNamenszusatz As String
    Private m_SaveAnredeKurz As String
    Private m_SaveLand As String
    ''' <summary>
    ''' Like m_Deactivated and m_Initialized, these two flags are per instance and start as False.
    ''' </summary>
    Private m_Refill As Boolean
    Private m_Reinit As Boolean

#End Region

End Class
