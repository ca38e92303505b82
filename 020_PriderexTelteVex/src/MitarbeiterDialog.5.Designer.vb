Partial Public Class MitarbeiterDialog
    Inherits Priderex.Control.DialogBase

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MitarbeiterDialog))
        Dim GridEXLayout11 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout4 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout5 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout6 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout12 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout13 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout9 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.tabData = New Priderex.Control.TabControlBase()
        Me.tabAllgemein = New System.Windows.Forms.TabPage()
        Me.panAllgemein = New Priderex.Control.PanelBase()
        Me.panAllgemeinRight = New Priderex.Control.PanelBase()
        Me.btnInfoKurz = New System.Windows.Forms.Button()
        Me.chkDeaktiviert = New Priderex.Control.CheckBoxBase()
        Me.btnRaum = New Priderex.Control.FormLink()
        Me.cboRaum = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcRaum = New Priderex.Common.DbCommand()
        Me.dbpRaumBenKurz = New Priderex.Common.DbParameter()
        Me.dbpRaumAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpRaumDeleted = New Priderex.Common.DbParameter()
        Me.dbpRaumRgrId = New Priderex.Common.DbParameter()
        Me.chk5in2 = New Priderex.Control.CheckBoxBase()
        Me.chkHausbesuch = New Priderex.Control.CheckBoxBase()
        Me.lblTakt2 = New System.Windows.Forms.Label()
        Me.numTakt = New Priderex.Control.IntegerUpDownBase()
        Me.txtMobil = New Priderex.Control.TextBoxBase()
        Me.txtFirma = New Priderex.Control.TextBoxBase()
        Me.lblFirma = New System.Windows.Forms.Label()
        Me.txtTelefon = New Priderex.Control.TextBoxBase()
        Me.cboNamenszusatz = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcNamenszusatz = New Priderex.Common.DbCommand()
        Me.dbpNamenszusatzBenKurz = New Priderex.Common.DbParameter()
        Me.dbpNamenszusatzAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpNamenszusatzGruppe = New Priderex.Common.DbParameter()
        Me.lblNamenszusatz = New System.Windows.Forms.Label()
        Me.cboTitel = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcTitel = New Priderex.Common.DbCommand()
        Me.dbpTitelBenKurz = New Priderex.Common.DbParameter()
        Me.dbpTitelAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpTitelGruppe = New Priderex.Common.DbParameter()
        Me.cboGeschlecht = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcGeschlecht = New Priderex.Common.DbCommand()
        Me.dbpGeschlechtBenKurz = New Priderex.Common.DbParameter()
        Me.dbpGeschlechtAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpGeschlechtGruppe = New Priderex.Common.DbParameter()
        Me.lblGeschlecht = New System.Windows.Forms.Label()
        Me.calGeburtsdatum = New Priderex.Control.CalendarComboBase()
        Me.txtVorname = New Priderex.Control.TextBoxBase()
        Me.txtText = New Priderex.Control.TextBoxBase()
        Me.txtNachname = New Priderex.Control.TextBoxBase()
        Me.txtKurzname = New Priderex.Control.TextBoxBase()
        Me.panAllgemeinLeft = New System.Windows.Forms.Panel()
        Me.lblRaum = New System.Windows.Forms.Label()
        Me.lblTakt = New System.Windows.Forms.Label()
        Me.lblMobil = New System.Windows.Forms.Label()
        Me.lblTelefon = New System.Windows.Forms.Label()
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.lblGeburtsdatum = New System.Windows.Forms.Label()
        Me.lblVorname = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblNachname = New System.Windows.Forms.Label()
        Me.lblKurzname = New System.Windows.Forms.Label()
        Me.tabAdresse = New System.Windows.Forms.TabPage()
        Me.panAdresse = New Priderex.Control.PanelBase()
        Me.panAdresseRight = New Priderex.Control.PanelBase()
        Me.txtWeb = New Priderex.Control.TextBoxBase()
        Me.txtEmail = New Priderex.Control.TextBoxBase()
        Me.txtFax = New Priderex.Control.TextBoxBase()
        Me.txtOrt = New Priderex.Control.TextBoxBase()
        Me.cboPlz = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcPlz = New Priderex.Common.DbCommand()
        Me.dbpPlzLand = New Priderex.Common.DbParameter()
        Me.txtLand = New Priderex.Control.TextBoxBase()
        Me.txtStrasse = New Priderex.Control.TextBoxBase()
        Me.txtZusatz = New Priderex.Control.TextBoxBase()
        Me.txtName = New Priderex.Control.TextBoxBase()
        Me.txtAnredeLang = New Priderex.Control.TextBoxBase()
        Me.cboAnredeKurz = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcAnredeKurz = New Priderex.Common.DbCommand()
        Me.dbpAnredeKurzBenKurz = New Priderex.Common.DbParameter()
        Me.dbpAnredeKurzAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpAnredeKurzGruppe = New Priderex.Common.DbParameter()
        Me.panAdresseLeft = New System.Windows.Forms.Panel()
        Me.lblWeb = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblFax = New System.Windows.Forms.Label()
        Me.lblOrt = New System.Windows.Forms.Label()
        Me.lblLandPlz = New System.Windows.Forms.Label()
        Me.lblStrasse = New System.Windows.Forms.Label()
        Me.lblZusatz = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblAnredeLang = New System.Windows.Forms.Label()
        Me.lblAnredeKurz = New System.Windows.Forms.Label()
        Me.tabArbeitszeit = New System.Windows.Forms.TabPage()
        Me.panArbeitszeitBottom = New System.Windows.Forms.Panel()
        Me.grpSettings = New Priderex.Control.GroupBoxBase()
        Me.btnAbwesend = New System.Windows.Forms.Button()
        Me.radAbwesend = New System.Windows.Forms.RadioButton()
        Me.radBereitschaft = New System.Windows.Forms.RadioButton()
        Me.btnBereitschaft = New System.Windows.Forms.Button()
        Me.btnPause = New System.Windows.Forms.Button()
        Me.btnArbeitszeit = New System.Windows.Forms.Button()
        Me.radPause = New System.Windows.Forms.RadioButton()
        Me.radArbeitszeit = New System.Windows.Forms.RadioButton()
        Me.panArbeitszeitTop2 = New System.Windows.Forms.Panel()
        Me.panZeitContainer = New System.Windows.Forms.Panel()
        Me.grdPlan = New Priderex.Control.TimeStatusGrid()
        Me.panArbeitszeitTop1 = New Priderex.Control.PanelBase()
        Me.panArbeitszeitRight = New Priderex.Control.PanelBase()
        Me.lblBeginn = New System.Windows.Forms.Label()
        Me.calBeginn = New Priderex.Control.CalendarComboBase()
        Me.lblBeginn2 = New System.Windows.Forms.Label()
        Me.calTimestamp = New Priderex.Control.CalendarComboBase()
        Me.lblTimestamp = New System.Windows.Forms.Label()
        Me.lblStunden2 = New System.Windows.Forms.Label()
        Me.txtStunden = New Priderex.Control.TextBoxBase()
        Me.panArbeitszeitLeft = New System.Windows.Forms.Panel()
        Me.lblStunden = New System.Windows.Forms.Label()
        Me.tabBerufsgruppe = New System.Windows.Forms.TabPage()
        Me.panBerufsgruppeRight = New System.Windows.Forms.Panel()
        Me.lblQualifikation = New System.Windows.Forms.Label()
        Me.grdQualifikation = New Priderex.Control.GridExBase()
        Me.panBerufsgruppeLeft = New System.Windows.Forms.Panel()
        Me.grdBerufsgruppe = New Priderex.Control.GridExBase()
        Me.lblBerufsgruppe = New System.Windows.Forms.Label()
        Me.tabUrlaub = New System.Windows.Forms.TabPage()
        Me.panUrlaubRight = New System.Windows.Forms.Panel()
        Me.panUrlaubRight3 = New Priderex.Control.PanelBase()
        Me.btnUrlaubstermineLoeschen = New System.Windows.Forms.Button()
        Me.btnUrlaubstermineBearbeiten = New System.Windows.Forms.Button()
        Me.btnUrlaubstermineNeu = New System.Windows.Forms.Button()
        Me.grdUrlaubstermine = New Priderex.Control.GridExBase()
        Me.cmUrlaubstermine = New System.Windows.Forms.ContextMenu()
        Me.menUrlaubstermineNew = New System.Windows.Forms.MenuItem()
        Me.menUrlaubstermineEdit = New System.Windows.Forms.MenuItem()
        Me.menUrlaubstermineDel = New System.Windows.Forms.MenuItem()
        Me.panUrlaubRight2 = New Priderex.Control.PanelBase()
        Me.radBuchungsjahr = New System.Windows.Forms.RadioButton()
        Me.radTerminJahr = New System.Windows.Forms.RadioButton()
        Me.cboUrlaubsJahr = New Priderex.Control.ComboBoxBase()
        Me.panUrlaubRight1 = New Priderex.Control.PanelBase()
        Me.btnUrlaubsdatenLoeschen = New System.Windows.Forms.Button()
        Me.btnUrlaubsdatenBearbeiten = New System.Windows.Forms.Button()
        Me.btnUrlaubsdatenNeu = New System.Windows.Forms.Button()
        Me.grdUrlaubsdaten = New Priderex.Control.GridExBase()
        Me.cmUrlaubsdaten = New System.Windows.Forms.ContextMenu()
        Me.menUrlaubsdatenNew = New System.Windows.Forms.MenuItem()
        Me.menUrlaubsdatenEdit = New System.Windows.Forms.MenuItem()
        Me.menUrlaubsdatenDel = New System.Windows.Forms.MenuItem()
        Me.panUrlaubLeft = New System.Windows.Forms.Panel()
        Me.lblUrlaubsTermine = New System.Windows.Forms.Label()
        Me.lblUrlaubsdaten = New System.Windows.Forms.Label()
        Me.lblUrlaubsjahr = New System.Windows.Forms.Label()
        Me.panData = New Priderex.Control.PanelBase()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dtsMitarbeiter = New Priderex.Common.DbDataSet()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateNachname = New Priderex.Common.DbParameter()
        Me.dbpUpdateVorname = New Priderex.Common.DbParameter()
        Me.dbpUpdateGeburtsdatum = New Priderex.Common.DbParameter()
        Me.dbpUpdateGeschlecht = New Priderex.Common.DbParameter()
        Me.dbpUpdateTitel = New Priderex.Common.DbParameter()
        Me.dbpUpdateNamenszusatz = New Priderex.Common.DbParameter()
        Me.dbpUpdateTakt = New Priderex.Common.DbParameter()
        Me.dbpUpdate5in2 = New Priderex.Common.DbParameter()
        Me.dbpUpdateBeginn = New Priderex.Common.DbParameter()
        Me.dbpUpdateHausbesuch = New Priderex.Common.DbParameter()
        Me.dbpUpdateText = New Priderex.Common.DbParameter()
        Me.dbpUpdateRauId = New Priderex.Common.DbParameter()
        Me.dbpUpdateStatus = New Priderex.Common.DbParameter()
        Me.dbcDelete = New Priderex.Common.DbCommand()
        Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteId = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertNachname = New Priderex.Common.DbParameter()
        Me.dbpInsertVorname = New Priderex.Common.DbParameter()
        Me.dbpInsertGeburtsdatum = New Priderex.Common.DbParameter()
        Me.dbpInsertGeschlecht = New Priderex.Common.DbParameter()
        Me.dbpInsertTitel = New Priderex.Common.DbParameter()
        Me.dbpInsertNamenszusatz = New Priderex.Common.DbParameter()
        Me.dbpInsertTakt = New Priderex.Common.DbParameter()
        Me.dbpInsert5in2 = New Priderex.Common.DbParameter()
        Me.dbpInsertBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertHausbesuch = New Priderex.Common.DbParameter()
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.dbpInsertRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertTagesansicht = New Priderex.Common.DbParameter()
        Me.dbcGetAdresse = New Priderex.Common.DbCommand()
        Me.dbpGetAdresseBenKurz = New Priderex.Common.DbParameter()
        Me.dbpGetAdresseAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpGetAdresseMitId = New Priderex.Common.DbParameter()
        Me.dtsAdresse = New Priderex.Common.DbDataSet()
        Me.dbcUpdateAdresse = New Priderex.Common.DbCommand()
        Me.dbpUpdateAdresseBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseId = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseAnredeKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseAnredeLang = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseName = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseZusatz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseStrasse = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseLand = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdressePlz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseOrt = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseTelefon = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseFirma = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseMobil = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseFax = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseEmail = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseWeb = New Priderex.Common.DbParameter()
        Me.dbpUpdateAdresseText = New Priderex.Common.DbParameter()
        Me.plzMitarbeiter = New Priderex.TelteVex.Database.DbPlz()
        Me.dbpMandantBenKurz = New Priderex.Common.DbParameter()
        Me.dbpMandantAnmZeit = New Priderex.Common.DbParameter()
        Me.setArbeitszeitColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setPauseColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setBereitschaftColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setAbwesendColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setGeschlossenColor = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcLoadPlan = New Priderex.Common.DbCommand()
        Me.dbpLoadPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanBeginn = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanEnde = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanMitId = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanRauId = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanGerId = New Priderex.Common.DbParameter()
        Me.dbpMandantPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpMandantPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbcClearPlan = New Priderex.Common.DbCommand()
        Me.dbpClearPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpClearPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpClearPlanTyp = New Priderex.Common.DbParameter()
        Me.dbpClearPlanBeginn = New Priderex.Common.DbParameter()
        Me.dbpClearPlanEnde = New Priderex.Common.DbParameter()
        Me.dbpClearPlanMitId = New Priderex.Common.DbParameter()
        Me.dbpClearPlanRauId = New Priderex.Common.DbParameter()
        Me.dbpClearPlanGerId = New Priderex.Common.DbParameter()
        Me.dbpClearPlanPatId = New Priderex.Common.DbParameter()
        Me.dbpClearPlanTimestamp = New Priderex.Common.DbParameter()
        Me.dbcInsertPlan = New Priderex.Common.DbCommand()
        Me.dbpInsertPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanTyp = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanWochentag = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanEnde = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanPatId = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanWert = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanStatus = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanGuid = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanTimestamp = New Priderex.Common.DbParameter()
        Me.dbcMandantPlan = New Priderex.Common.DbCommand()
        Me.dbpMandantPlanWert = New Priderex.Common.DbParameter()
        Me.dbcBerufsgruppe = New Priderex.Common.DbCommand()
        Me.dbpBerufsgruppeBenKurz = New Priderex.Common.DbParameter()
        Me.dbpBerufsgruppeAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpBerufsgruppeMitId = New Priderex.Common.DbParameter()
        Me.dtsBerufsgruppe = New Priderex.Common.DbDataSet()
        Me.dbcQualifikation = New Priderex.Common.DbCommand()
        Me.dbpQualifikationBenKurz = New Priderex.Common.DbParameter()
        Me.dbpQualifikationAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpQualifikationMitId = New Priderex.Common.DbParameter()
        Me.dtsQualifikation = New Priderex.Common.DbDataSet()
        Me.dbcClear = New Priderex.Common.DbCommand()
        Me.dbpClearBenKurz = New Priderex.Common.DbParameter()
        Me.dbpClearAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpClearId = New Priderex.Common.DbParameter()
        Me.dbcInsertBerufsgruppe = New Priderex.Common.DbCommand()
        Me.dbpInsertBerufsgruppeBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertBerufsgruppeAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertBerufsgruppeMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertBerufsgruppeBerId = New Priderex.Common.DbParameter()
        Me.dbcInsertQualifikation = New Priderex.Common.DbCommand()
        Me.dbpInsertQualifikationBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertQualifikationAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertQualifikationMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertQualifikationQuaId = New Priderex.Common.DbParameter()
        Me.dbcInitZeitraum = New Priderex.Common.DbCommand()
        Me.dbpInitZeitraumMitId = New Priderex.Common.DbParameter()
        Me.dbpInitZeitraumBeginn = New Priderex.Common.DbParameter()
        Me.dbpInitZeitraumEnde = New Priderex.Common.DbParameter()
        Me.dbpInitZeitraumHorizont = New Priderex.Common.DbParameter()
        Me.dbcInitZeit = New Priderex.Common.DbCommand()
        Me.dbpInitZeitMitId = New Priderex.Common.DbParameter()
        Me.dbpInitZeitEnde = New Priderex.Common.DbParameter()
        Me.setHorizont = New Priderex.TelteVex.Database.DbSetting()
        Me.setInit = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcCheck = New Priderex.Common.DbCommand()
        Me.dbpCheckBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCheckAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCheckId = New Priderex.Common.DbParameter()
        Me.dbcDeleteKalender = New Priderex.Common.DbCommand()
        Me.dbpDeleteKalenderBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteKalenderAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteKalenderMitId = New Priderex.Common.DbParameter()
        Me.dbpDeleteKalenderRauId = New Priderex.Common.DbParameter()
        Me.dbpDeleteKalenderGerId = New Priderex.Common.DbParameter()
        Me.setEnde = New Priderex.TelteVex.Database.DbSetting()
        Me.setTakt = New Priderex.TelteVex.Database.DbSetting()
        Me.setBeginn = New Priderex.TelteVex.Database.DbSetting()
        Me.setSchichtwechsel = New Priderex.TelteVex.Database.DbSetting()
        Me.btnSchichtwechsel = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.dbcCheckLeistung = New Priderex.Common.DbCommand()
        Me.dbpCheckLeistungAnmId = New Priderex.Common.DbParameter()
        Me.dbpCheckLeistungLeiId = New Priderex.Common.DbParameter()
        Me.dbpCheckLeistungCreate = New Priderex.Common.DbParameter()
        Me.dtsUrlaubsdaten = New Priderex.Common.DbDataSet()
        Me.dtsUrlaubstermine = New Priderex.Common.DbDataSet()
        Me.dbcUrlaubsdaten = New Priderex.Common.DbCommand()
        Me.dbpUrlaubstermineMitId = New Priderex.Common.DbParameter()
        Me.dbpUrlaubstermineJahr = New Priderex.Common.DbParameter()
        Me.dbpUrlaubstermineAlleTermine = New Priderex.Common.DbParameter()
        Me.dbpUrlaubstermineAlsBuchungsjahr = New Priderex.Common.DbParameter()
        Me.set5in2 = New Priderex.TelteVex.Database.DbSetting()
        Me.tabData.SuspendLayout()
        Me.tabAllgemein.SuspendLayout()
        Me.panAllgemein.SuspendLayout()
        Me.panAllgemeinRight.SuspendLayout()
        Me.panAllgemeinLeft.SuspendLayout()
        Me.tabAdresse.SuspendLayout()
        Me.panAdresse.SuspendLayout()
        Me.panAdresseRight.SuspendLayout()
        Me.panAdresseLeft.SuspendLayout()
        Me.tabArbeitszeit.SuspendLayout()
        Me.panArbeitszeitBottom.SuspendLayout()
        CType(Me.grpSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSettings.SuspendLayout()
        Me.panArbeitszeitTop2.SuspendLayout()
        Me.panZeitContainer.SuspendLayout()
        Me.panArbeitszeitTop1.SuspendLayout()
        Me.panArbeitszeitRight.SuspendLayout()
        Me.panArbeitszeitLeft.SuspendLayout()
        Me.tabBerufsgruppe.SuspendLayout()
        Me.panBerufsgruppeRight.SuspendLayout()
        CType(Me.grdQualifikation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBerufsgruppeLeft.SuspendLayout()
        CType(Me.grdBerufsgruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUrlaub.SuspendLayout()
        Me.panUrlaubRight.SuspendLayout()
        Me.panUrlaubRight3.SuspendLayout()
        CType(Me.grdUrlaubstermine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panUrlaubRight2.SuspendLayout()
        Me.panUrlaubRight1.SuspendLayout()
        CType(Me.grdUrlaubsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panUrlaubLeft.SuspendLayout()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Buttons.Add(Me.btnSchichtwechsel)
        Me.barCommand.Size = New System.Drawing.Size(670, 26)
        Me.barCommand.TabIndex = 0
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
        Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
        Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
        Me.imlCommand.Images.SetKeyName(3, "Einstellung.ico")
        '
        'tabData
        '
        Me.tabData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)), System.Windows.Forms.AnchorStyles)
        Me.tabData.Controls.Add(Me.tabAllgemein)
        Me.tabData.Controls.Add(Me.tabAdresse)
        Me.tabData.Controls.Add(Me.tabArbeitszeit)
        Me.tabData.Controls.Add(Me.tabBerufsgruppe)
        Me.tabData.Controls.Add(Me.tabUrlaub)
        Me.tabData.Location = New System.Drawing.Point(0, 0)
        Me.tabData.Name = "tabData"
        Me.tabData.SelectedIndex = 0
        Me.tabData.Size = New System.Drawing.Size(670, 363)
        Me.tabData.TabIndex = 0
        Me.tabData.ValidateName = "Data"
        '
        'tabAllgemein
        '
        Me.tabAllgemein.Controls.Add(Me.panAllgemein)
        Me.tabAllgemein.Location = New System.Drawing.Point(4, 22)
        Me.tabAllgemein.Name = "tabAllgemein"
        Me.tabAllgemein.Size = New System.Drawing.Size(662, 337)
        Me.tabAllgemein.TabIndex = 0
        Me.tabAllgemein.Text = "Allgemein"
        '
        'panAllgemein
        '
        Me.panAllgemein.Controls.Add(Me.panAllgemeinRight)
        Me.panAllgemein.Controls.Add(Me.panAllgemeinLeft)
        Me.panAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.panAllgemein.Name = "panAllgemein"
        Me.panAllgemein.Size = New System.Drawing.Size(662, 337)
        Me.panAllgemein.TabIndex = 0
        Me.panAllgemein.ValidateName = "AllgemeinTop"
        '
        'panAllgemeinRight
        '
        Me.panAllgemeinRight.Controls.Add(Me.btnInfoKurz)
        Me.panAllgemeinRight.Controls.Add(Me.chkDeaktiviert)
        Me.panAllgemeinRight.Controls.Add(Me.btnRaum)
        Me.panAllgemeinRight.Controls.Add(Me.cboRaum)
        Me.panAllgemeinRight.Controls.Add(Me.chk5in2)
        Me.panAllgemeinRight.Controls.Add(Me.chkHausbesuch)
        Me.panAllgemeinRight.Controls.Add(Me.lblTakt2)
        Me.panAllgemeinRight.Controls.Add(Me.numTakt)
        Me.panAllgemeinRight.Controls.Add(Me.txtMobil)
        Me.panAllgemeinRight.Controls.Add(Me.txtFirma)
        Me.panAllgemeinRight.Controls.Add(Me.lblFirma)
        Me.panAllgemeinRight.Controls.Add(Me.txtTelefon)
        Me.panAllgemeinRight.Controls.Add(Me.cboNamenszusatz)
        Me.panAllgemeinRight.Controls.Add(Me.lblNamenszusatz)
        Me.panAllgemeinRight.Controls.Add(Me.cboTitel)
        Me.panAllgemeinRight.Controls.Add(Me.cboGeschlecht)
        Me.panAllgemeinRight.Controls.Add(Me.lblGeschlecht)
        Me.panAllgemeinRight.Controls.Add(Me.calGeburtsdatum)
        Me.panAllgemeinRight.Controls.Add(Me.txtVorname)
        Me.panAllgemeinRight.Controls.Add(Me.txtText)
        Me.panAllgemeinRight.Controls.Add(Me.txtNachname)
        Me.panAllgemeinRight.Controls.Add(Me.txtKurzname)
        Me.panAllgemeinRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAllgemeinRight.Location = New System.Drawing.Point(120, 0)
        Me.panAllgemeinRight.Name = "panAllgemeinRight"
        Me.panAllgemeinRight.Size = New System.Drawing.Size(542, 337)
        Me.panAllgemeinRight.TabIndex = 1
        Me.panAllgemeinRight.ValidateName = "AllgemeinRight"
        '
        'btnInfoKurz
        '
        Me.btnInfoKurz.BackColor = System.Drawing.SystemColors.Control
        Me.btnInfoKurz.FlatAppearance.BorderSize = 0
        Me.btnInfoKurz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInfoKurz.Image = CType(resources.GetObject("btnInfoKurz.Image"), System.Drawing.Image)
        Me.btnInfoKurz.Location = New System.Drawing.Point(116, 8)
        Me.btnInfoKurz.Name = "btnInfoKurz"
        Me.btnInfoKurz.Size = New System.Drawing.Size(16, 16)
        Me.btnInfoKurz.TabIndex = 21
        Me.btnInfoKurz.UseVisualStyleBackColor = False
        Me.btnInfoKurz.Visible = False
        '
        'chkDeaktiviert
        '
        Me.chkDeaktiviert.Location = New System.Drawing.Point(456, 10)
        Me.chkDeaktiviert.Name = "chkDeaktiviert"
        Me.chkDeaktiviert.Size = New System.Drawing.Size(78, 16)
        Me.chkDeaktiviert.TabIndex = 20
        Me.chkDeaktiviert.Text = "Deaktiviert"
        '
        'btnRaum
        '
        Me.btnRaum.Control = Me.cboRaum
        Me.btnRaum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRaum.LinkColor = System.Drawing.Color.Blue
        Me.btnRaum.Location = New System.Drawing.Point(284, 309)
        Me.btnRaum.Name = "btnRaum"
        Me.btnRaum.Size = New System.Drawing.Size(44, 13)
        Me.btnRaum.TabIndex = 19
        Me.btnRaum.TabStop = True
        Me.btnRaum.Text = "Suchen"
        Me.btnRaum.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cboRaum
        '
        Me.cboRaum.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboRaum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboRaum.Command = Me.dbcRaum
        Me.cboRaum.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboRaum.DataMember = "ST_RAUM"
        GridEXLayout11.LayoutString = resources.GetString("GridEXLayout11.LayoutString")
        Me.cboRaum.DesignTimeLayout = GridEXLayout11
        Me.cboRaum.DisplayMember = "DisplayMember"
        Me.cboRaum.DisplayMember1 = "DisplayMember"
        Me.cboRaum.EmptyText = "Kein Raum erforderlich"
        Me.cboRaum.Location = New System.Drawing.Point(10, 305)
        Me.cboRaum.Name = "cboRaum"
        Me.cboRaum.Nullable = True
        Me.cboRaum.NullText = "Bitte wählen Sie einen Raum aus"
        Me.cboRaum.SelectedItem = Nothing
        Me.cboRaum.Size = New System.Drawing.Size(270, 21)
        Me.cboRaum.TabIndex = 18
        Me.cboRaum.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboRaum.ValidateName = "Raum"
        Me.cboRaum.ValueMember = "RAU_ID"
        Me.cboRaum.ValueMember1 = "RAU_ID"
        '
        'dbcRaum
        '
        Me.dbcRaum.CommandText = "PRC_FILL_RAUM"
        Me.dbcRaum.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcRaum.HasResult = False
        Me.dbcRaum.Name = "dbcRaum"
        Me.dbcRaum.Parameters.Add(Me.dbpRaumBenKurz)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumAnmZeit)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumDeleted)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumRgrId)
        Me.dbcRaum.PrimaryKey = "RAU_ID"
        Me.dbcRaum.TableName = "ST_RAUM"
        Me.dbcRaum.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpRaumBenKurz
        '
        Me.dbpRaumBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpRaumAnmZeit
        '
        Me.dbpRaumAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpRaumAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpRaumDeleted
        '
        Me.dbpRaumDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpRaumDeleted.ParameterName = "@deleted"
        '
        'dbpRaumRgrId
        '
        Me.dbpRaumRgrId.DbType = System.Data.DbType.Int32
        Me.dbpRaumRgrId.ParameterName = "@rgr_id"
        '
        'chk5in2
        '
        Me.chk5in2.Location = New System.Drawing.Point(144, 39)
        Me.chk5in2.Name = "chk5in2"
        Me.chk5in2.Size = New System.Drawing.Size(136, 15)
        Me.chk5in2.TabIndex = 4
        Me.chk5in2.Text = "5 Termine in 2 Stunden"
        '
        'chkHausbesuch
        '
        Me.chkHausbesuch.Checked = True
        Me.chkHausbesuch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHausbesuch.Location = New System.Drawing.Point(144, 9)
        Me.chkHausbesuch.Name = "chkHausbesuch"
        Me.chkHausbesuch.Size = New System.Drawing.Size(136, 15)
        Me.chkHausbesuch.TabIndex = 1
        Me.chkHausbesuch.Text = "Hausbesuche möglich"
        '
        'lblTakt2
        '
        Me.lblTakt2.Location = New System.Drawing.Point(74, 40)
        Me.lblTakt2.Name = "lblTakt2"
        Me.lblTakt2.Size = New System.Drawing.Size(46, 13)
        Me.lblTakt2.TabIndex = 3
        Me.lblTakt2.Text = "Minuten"
        '
        'numTakt
        '
        Me.numTakt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numTakt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numTakt.BackColor = System.Drawing.SystemColors.Info
        Me.numTakt.Increment = 5
        Me.numTakt.Location = New System.Drawing.Point(10, 36)
        Me.numTakt.Maximum = 60
        Me.numTakt.Minimum = 5
        Me.numTakt.Name = "numTakt"
        Me.numTakt.Required = True
        Me.numTakt.Size = New System.Drawing.Size(60, 20)
        Me.numTakt.TabIndex = 2
        Me.numTakt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numTakt.ValidateName = "Takt"
        Me.numTakt.Value = 15
        '
        'txtMobil
        '
        Me.txtMobil.Location = New System.Drawing.Point(10, 216)
        Me.txtMobil.MaxLength = 100
        Me.txtMobil.Name = "txtMobil"
        Me.txtMobil.Size = New System.Drawing.Size(120, 20)
        Me.txtMobil.TabIndex = 14
        Me.txtMobil.ValidateName = "Mobil"
        '
        'txtFirma
        '
        Me.txtFirma.Location = New System.Drawing.Point(220, 216)
        Me.txtFirma.MaxLength = 100
        Me.txtFirma.Name = "txtFirma"
        Me.txtFirma.Size = New System.Drawing.Size(110, 20)
        Me.txtFirma.TabIndex = 16
        Me.txtFirma.ValidateName = "Firma"
        '
        'lblFirma
        '
        Me.lblFirma.Location = New System.Drawing.Point(144, 220)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Size = New System.Drawing.Size(68, 13)
        Me.lblFirma.TabIndex = 15
        Me.lblFirma.Text = "Geschäftlich"
        '
        'txtTelefon
        '
        Me.txtTelefon.BackColor = System.Drawing.SystemColors.Window
        Me.txtTelefon.Location = New System.Drawing.Point(10, 186)
        Me.txtTelefon.MaxLength = 100
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.Size = New System.Drawing.Size(320, 20)
        Me.txtTelefon.TabIndex = 13
        Me.txtTelefon.ValidateName = "Telefon"
        '
        'cboNamenszusatz
        '
        Me.cboNamenszusatz.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboNamenszusatz.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboNamenszusatz.CheckIncomplete = False
        Me.cboNamenszusatz.Command = Me.dbcNamenszusatz
        Me.cboNamenszusatz.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboNamenszusatz.DataMember = "ST_AUSWAHL"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.cboNamenszusatz.DesignTimeLayout = GridEXLayout1
        Me.cboNamenszusatz.DisplayMember = "AUS_NAME"
        Me.cboNamenszusatz.DisplayMember1 = "AUS_NAME"
        Me.cboNamenszusatz.Location = New System.Drawing.Point(230, 156)
        Me.cboNamenszusatz.Name = "cboNamenszusatz"
        Me.cboNamenszusatz.Nullable = True
        Me.cboNamenszusatz.SelectedItem = Nothing
        Me.cboNamenszusatz.Size = New System.Drawing.Size(100, 21)
        Me.cboNamenszusatz.TabIndex = 12
        Me.cboNamenszusatz.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboNamenszusatz.ValidateName = "Namenszusatz"
        Me.cboNamenszusatz.ValueMember = "AUS_WERT"
        Me.cboNamenszusatz.ValueMember1 = "AUS_WERT"
        '
        'dbcNamenszusatz
        '
        Me.dbcNamenszusatz.CommandText = "PRC_FILL_AUSWAHL"
        Me.dbcNamenszusatz.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcNamenszusatz.HasResult = False
        Me.dbcNamenszusatz.Name = "dbcNamenszusatz"
        Me.dbcNamenszusatz.Parameters.Add(Me.dbpNamenszusatzBenKurz)
        Me.dbcNamenszusatz.Parameters.Add(Me.dbpNamenszusatzAnmZeit)
        Me.dbcNamenszusatz.Parameters.Add(Me.dbpNamenszusatzGruppe)
        Me.dbcNamenszusatz.PrimaryKey = "AUS_WERT"
        Me.dbcNamenszusatz.TableName = "ST_AUSWAHL"
        Me.dbcNamenszusatz.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpNamenszusatzBenKurz
        '
        Me.dbpNamenszusatzBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpNamenszusatzAnmZeit
        '
        Me.dbpNamenszusatzAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpNamenszusatzAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpNamenszusatzGruppe
        '
        Me.dbpNamenszusatzGruppe.ParameterName = "@gruppe"
        Me.dbpNamenszusatzGruppe.Value = "Namenszusatz"
        '
        'lblNamenszusatz
        '
        Me.lblNamenszusatz.Location = New System.Drawing.Point(144, 160)
        Me.lblNamenszusatz.Name = "lblNamenszusatz"
        Me.lblNamenszusatz.Size = New System.Drawing.Size(80, 13)
        Me.lblNamenszusatz.TabIndex = 11
        Me.lblNamenszusatz.Text = "Namenszusatz"
        '
        'cboTitel
        '
        Me.cboTitel.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboTitel.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboTitel.CheckIncomplete = False
        Me.cboTitel.Command = Me.dbcTitel
        Me.cboTitel.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboTitel.DataMember = "ST_AUSWAHL"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.cboTitel.DesignTimeLayout = GridEXLayout2
        Me.cboTitel.DisplayMember = "AUS_NAME"
        Me.cboTitel.DisplayMember1 = "AUS_NAME"
        Me.cboTitel.Location = New System.Drawing.Point(10, 156)
        Me.cboTitel.Name = "cboTitel"
        Me.cboTitel.Nullable = True
        Me.cboTitel.SelectedItem = Nothing
        Me.cboTitel.Size = New System.Drawing.Size(100, 21)
        Me.cboTitel.TabIndex = 10
        Me.cboTitel.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboTitel.ValidateName = "Titel"
        Me.cboTitel.ValueMember = "AUS_WERT"
        Me.cboTitel.ValueMember1 = "AUS_WERT"
        '
        'dbcTitel
        '
        Me.dbcTitel.CommandText = "PRC_FILL_AUSWAHL"
        Me.dbcTitel.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcTitel.HasResult = False
        Me.dbcTitel.Name = "dbcTitel"
        Me.dbcTitel.Parameters.Add(Me.dbpTitelBenKurz)
        Me.dbcTitel.Parameters.Add(Me.dbpTitelAnmZeit)
        Me.dbcTitel.Parameters.Add(Me.dbpTitelGruppe)
        Me.dbcTitel.PrimaryKey = "AUS_WERT"
        Me.dbcTitel.TableName = "ST_AUSWAHL"
        Me.dbcTitel.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTitelBenKurz
        '
        Me.dbpTitelBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpTitelAnmZeit
        '
        Me.dbpTitelAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpTitelAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpTitelGruppe
        '
        Me.dbpTitelGruppe.ParameterName = "@gruppe"
        Me.dbpTitelGruppe.Value = "Titel"
        '
        'cboGeschlecht
        '
        Me.cboGeschlecht.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboGeschlecht.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboGeschlecht.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        Me.cboGeschlecht.Command = Me.dbcGeschlecht
        Me.cboGeschlecht.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboGeschlecht.DataMember = "ST_AUSWAHL"
        GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
        Me.cboGeschlecht.DesignTimeLayout = GridEXLayout3
        Me.cboGeschlecht.DisplayMember = "AUS_NAME"
        Me.cboGeschlecht.DisplayMember1 = "AUS_NAME"
        Me.cboGeschlecht.Location = New System.Drawing.Point(230, 126)
        Me.cboGeschlecht.Name = "cboGeschlecht"
        Me.cboGeschlecht.Nullable = True
        Me.cboGeschlecht.SelectedItem = Nothing
        Me.cboGeschlecht.Size = New System.Drawing.Size(100, 21)
        Me.cboGeschlecht.TabIndex = 9
        Me.cboGeschlecht.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboGeschlecht.ValidateName = "Geschlecht"
        Me.cboGeschlecht.ValueMember = "AUS_WERT"
        Me.cboGeschlecht.ValueMember1 = "AUS_WERT"
        '
        'dbcGeschlecht
        '
        Me.dbcGeschlecht.CommandText = "PRC_FILL_AUSWAHL"
        Me.dbcGeschlecht.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGeschlecht.HasResult = False
        Me.dbcGeschlecht.Name = "dbcGeschlecht"
        Me.dbcGeschlecht.Parameters.Add(Me.dbpGeschlechtBenKurz)
        Me.dbcGeschlecht.Parameters.Add(Me.dbpGeschlechtAnmZeit)
        Me.dbcGeschlecht.Parameters.Add(Me.dbpGeschlechtGruppe)
        Me.dbcGeschlecht.PrimaryKey = "AUS_WERT"
        Me.dbcGeschlecht.TableName = "ST_AUSWAHL"
        Me.dbcGeschlecht.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGeschlechtBenKurz
        '
        Me.dbpGeschlechtBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpGeschlechtAnmZeit
        '
        Me.dbpGeschlechtAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpGeschlechtAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGeschlechtGruppe
        '
        Me.dbpGeschlechtGruppe.ParameterName = "@gruppe"
        Me.dbpGeschlechtGruppe.Value = "Geschlecht"
        '
        'lblGeschlecht
        '
        Me.lblGeschlecht.Location = New System.Drawing.Point(144, 130)
        Me.lblGeschlecht.Name = "lblGeschlecht"
        Me.lblGeschlecht.Size = New System.Drawing.Size(66, 13)
        Me.lblGeschlecht.TabIndex = 8
        Me.lblGeschlecht.Text = "Geschlecht"
        '
        'calGeburtsdatum
        '
        Me.calGeburtsdatum.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calGeburtsdatum.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calGeburtsdatum.DropDownCalendar.Name = ""
        Me.calGeburtsdatum.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calGeburtsdatum.DropDownCalendar.TabIndex = 0
        Me.calGeburtsdatum.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calGeburtsdatum.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DateTime
        Me.calGeburtsdatum.IsNullDate = True
        Me.calGeburtsdatum.Location = New System.Drawing.Point(10, 126)
        Me.calGeburtsdatum.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calGeburtsdatum.MaxValue = New Date(CType(0, Long))
        Me.calGeburtsdatum.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calGeburtsdatum.MinValue = New Date(CType(0, Long))
        Me.calGeburtsdatum.Name = "calGeburtsdatum"
        Me.calGeburtsdatum.Nullable = True
        Me.calGeburtsdatum.NullButtonText = "Kein"
        Me.calGeburtsdatum.ShowNullButton = True
        Me.calGeburtsdatum.Size = New System.Drawing.Size(100, 20)
        Me.calGeburtsdatum.TabIndex = 7
        Me.calGeburtsdatum.TodayButtonText = "Heute"
        Me.calGeburtsdatum.ValidateName = "Geburtsdatum"
        Me.calGeburtsdatum.ValueFixed = False
        '
        'txtVorname
        '
        Me.txtVorname.Location = New System.Drawing.Point(10, 96)
        Me.txtVorname.MaxLength = 30
        Me.txtVorname.Name = "txtVorname"
        Me.txtVorname.Size = New System.Drawing.Size(320, 20)
        Me.txtVorname.TabIndex = 6
        Me.txtVorname.ValidateName = "Vorname"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(10, 246)
        Me.txtText.MaxLength = 1000
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(320, 48)
        Me.txtText.TabIndex = 17
        Me.txtText.ValidateName = "Text"
        '
        'txtNachname
        '
        Me.txtNachname.BackColor = System.Drawing.SystemColors.Info
        Me.txtNachname.Location = New System.Drawing.Point(10, 66)
        Me.txtNachname.MaxLength = 50
        Me.txtNachname.Name = "txtNachname"
        Me.txtNachname.Required = True
        Me.txtNachname.Size = New System.Drawing.Size(320, 20)
        Me.txtNachname.TabIndex = 5
        Me.txtNachname.ValidateName = "Nachname"
        '
        'txtKurzname
        '
        Me.txtKurzname.BackColor = System.Drawing.SystemColors.Info
        Me.txtKurzname.Location = New System.Drawing.Point(10, 6)
        Me.txtKurzname.MaxLength = 20
        Me.txtKurzname.Name = "txtKurzname"
        Me.txtKurzname.Required = True
        Me.txtKurzname.Size = New System.Drawing.Size(100, 20)
        Me.txtKurzname.TabIndex = 0
        Me.txtKurzname.ValidateName = "Kurzname"
        '
        'panAllgemeinLeft
        '
        Me.panAllgemeinLeft.Controls.Add(Me.lblRaum)
        Me.panAllgemeinLeft.Controls.Add(Me.lblTakt)
        Me.panAllgemeinLeft.Controls.Add(Me.lblMobil)
        Me.panAllgemeinLeft.Controls.Add(Me.lblTelefon)
        Me.panAllgemeinLeft.Controls.Add(Me.lblTitel)
        Me.panAllgemeinLeft.Controls.Add(Me.lblGeburtsdatum)
        Me.panAllgemeinLeft.Controls.Add(Me.lblVorname)
        Me.panAllgemeinLeft.Controls.Add(Me.lblText)
        Me.panAllgemeinLeft.Controls.Add(Me.lblNachname)
        Me.panAllgemeinLeft.Controls.Add(Me.lblKurzname)
        Me.panAllgemeinLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panAllgemeinLeft.Location = New System.Drawing.Point(0, 0)
        Me.panAllgemeinLeft.Name = "panAllgemeinLeft"
        Me.panAllgemeinLeft.Size = New System.Drawing.Size(120, 337)
        Me.panAllgemeinLeft.TabIndex = 0
        '
        'lblRaum
        '
        Me.lblRaum.Location = New System.Drawing.Point(10, 309)
        Me.lblRaum.Name = "lblRaum"
        Me.lblRaum.Size = New System.Drawing.Size(100, 13)
        Me.lblRaum.TabIndex = 9
        Me.lblRaum.Text = "Raum"
        '
        'lblTakt
        '
        Me.lblTakt.Location = New System.Drawing.Point(10, 40)
        Me.lblTakt.Name = "lblTakt"
        Me.lblTakt.Size = New System.Drawing.Size(100, 13)
        Me.lblTakt.TabIndex = 1
        Me.lblTakt.Text = "Takt"
        '
        'lblMobil
        '
        Me.lblMobil.Location = New System.Drawing.Point(10, 220)
        Me.lblMobil.Name = "lblMobil"
        Me.lblMobil.Size = New System.Drawing.Size(100, 13)
        Me.lblMobil.TabIndex = 7
        Me.lblMobil.Text = "Mobiltelefon"
        '
        'lblTelefon
        '
        Me.lblTelefon.Location = New System.Drawing.Point(10, 190)
        Me.lblTelefon.Name = "lblTelefon"
        Me.lblTelefon.Size = New System.Drawing.Size(100, 13)
        Me.lblTelefon.TabIndex = 6
        Me.lblTelefon.Text = "Telefon"
        '
        'lblTitel
        '
        Me.lblTitel.Location = New System.Drawing.Point(10, 160)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Size = New System.Drawing.Size(100, 13)
        Me.lblTitel.TabIndex = 5
        Me.lblTitel.Text = "Titel"
        '
        'lblGeburtsdatum
        '
        Me.lblGeburtsdatum.Location = New System.Drawing.Point(10, 130)
        Me.lblGeburtsdatum.Name = "lblGeburtsdatum"
        Me.lblGeburtsdatum.Size = New System.Drawing.Size(100, 13)
        Me.lblGeburtsdatum.TabIndex = 4
        Me.lblGeburtsdatum.Text = "Geburtsdatum"
        '
        'lblVorname
        '
        Me.lblVorname.Location = New System.Drawing.Point(10, 100)
        Me.lblVorname.Name = "lblVorname"
        Me.lblVorname.Size = New System.Drawing.Size(100, 13)
        Me.lblVorname.TabIndex = 3
        Me.lblVorname.Text = "Vorname"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(10, 250)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(100, 13)
        Me.lblText.TabIndex = 8
        Me.lblText.Text = "Text"
        '
        'lblNachname
        '
        Me.lblNachname.Location = New System.Drawing.Point(10, 70)
        Me.lblNachname.Name = "lblNachname"
        Me.lblNachname.Size = New System.Drawing.Size(100, 13)
        Me.lblNachname.TabIndex = 2
        Me.lblNachname.Text = "Nachname"
        '
        'lblKurzname
        '
        Me.lblKurzname.Location = New System.Drawing.Point(10, 10)
        Me.lblKurzname.Name = "lblKurzname"
        Me.lblKurzname.Size = New System.Drawing.Size(100, 13)
        Me.lblKurzname.TabIndex = 0
        Me.lblKurzname.Text = "Kurzname"
        '
        'tabAdresse
        '
        Me.tabAdresse.Controls.Add(Me.panAdresse)
        Me.tabAdresse.Location = New System.Drawing.Point(4, 22)
        Me.tabAdresse.Name = "tabAdresse"
        Me.tabAdresse.Size = New System.Drawing.Size(662, 337)
        Me.tabAdresse.TabIndex = 1
        Me.tabAdresse.Text = "Adresse"
        '
        'panAdresse
        '
        Me.panAdresse.Controls.Add(Me.panAdresseRight)
        Me.panAdresse.Controls.Add(Me.panAdresseLeft)
        Me.panAdresse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAdresse.Location = New System.Drawing.Point(0, 0)
        Me.panAdresse.Name = "panAdresse"
        Me.panAdresse.Size = New System.Drawing.Size(662, 337)
        Me.panAdresse.TabIndex = 0
        Me.panAdresse.ValidateName = "Adresse"
        '
        'panAdresseRight
        '
        Me.panAdresseRight.Controls.Add(Me.txtWeb)
        Me.panAdresseRight.Controls.Add(Me.txtEmail)
        Me.panAdresseRight.Controls.Add(Me.txtFax)
        Me.panAdresseRight.Controls.Add(Me.txtOrt)
        Me.panAdresseRight.Controls.Add(Me.cboPlz)
        Me.panAdresseRight.Controls.Add(Me.txtLand)
        Me.panAdresseRight.Controls.Add(Me.txtStrasse)
        Me.panAdresseRight.Controls.Add(Me.txtZusatz)
        Me.panAdresseRight.Controls.Add(Me.txtName)
        Me.panAdresseRight.Controls.Add(Me.txtAnredeLang)
        Me.panAdresseRight.Controls.Add(Me.cboAnredeKurz)
        Me.panAdresseRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAdresseRight.Location = New System.Drawing.Point(120, 0)
        Me.panAdresseRight.Name = "panAdresseRight"
        Me.panAdresseRight.Size = New System.Drawing.Size(542, 337)
        Me.panAdresseRight.TabIndex = 1
        Me.panAdresseRight.ValidateName = "AdresseRight"
        '
        'txtWeb
        '
        Me.txtWeb.Location = New System.Drawing.Point(10, 276)
        Me.txtWeb.MaxLength = 100
        Me.txtWeb.Name = "txtWeb"
        Me.txtWeb.Size = New System.Drawing.Size(320, 20)
        Me.txtWeb.TabIndex = 10
        Me.txtWeb.ValidateName = "Web"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(10, 246)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(320, 20)
        Me.txtEmail.TabIndex = 9
        Me.txtEmail.ValidateName = "Email"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(10, 216)
        Me.txtFax.MaxLength = 100
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(320, 20)
        Me.txtFax.TabIndex = 8
        Me.txtFax.ValidateName = "Fax"
        '
        'txtOrt
        '
        Me.txtOrt.Location = New System.Drawing.Point(10, 186)
        Me.txtOrt.MaxLength = 50
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.Size = New System.Drawing.Size(200, 20)
        Me.txtOrt.TabIndex = 7
        Me.txtOrt.ValidateName = "Ort"
        '
        'cboPlz
        '
        Me.cboPlz.AutoComplete = False
        Me.cboPlz.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboPlz.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboPlz.CheckIncomplete = False
        Me.cboPlz.Command = Me.dbcPlz
        Me.cboPlz.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboPlz.DataMember = "ST_PLZ"
        GridEXLayout4.LayoutString = resources.GetString("GridEXLayout4.LayoutString")
        Me.cboPlz.DesignTimeLayout = GridEXLayout4
        Me.cboPlz.DisableWhenNull = False
        Me.cboPlz.DisplayMember = "PLZ_PLZ"
        Me.cboPlz.DisplayMember1 = "PLZ_PLZ"
        Me.cboPlz.Location = New System.Drawing.Point(58, 156)
        Me.cboPlz.Name = "cboPlz"
        Me.cboPlz.Nullable = True
        Me.cboPlz.SelectedItem = Nothing
        Me.cboPlz.Size = New System.Drawing.Size(80, 20)
        Me.cboPlz.TabIndex = 6
        Me.cboPlz.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboPlz.ValidateName = "Plz"
        Me.cboPlz.ValueMember = "PLZ_PLZ"
        Me.cboPlz.ValueMember1 = "PLZ_PLZ"
        '
        'dbcPlz
        '
        Me.dbcPlz.CommandText = "select PLZ_PLZ, PLZ_ORT from ST_PLZ where PLZ_LAND = ?"
        Me.dbcPlz.Name = "dbcPlz"
        Me.dbcPlz.Parameters.Add(Me.dbpPlzLand)
        Me.dbcPlz.PrimaryKey = "PLZ_PLZ"
        Me.dbcPlz.TableName = "ST_PLZ"
        Me.dbcPlz.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpPlzLand
        '
        Me.dbpPlzLand.ParameterName = "@land"
        '
        'txtLand
        '
        Me.txtLand.Location = New System.Drawing.Point(10, 156)
        Me.txtLand.MaxLength = 3
        Me.txtLand.Name = "txtLand"
        Me.txtLand.Size = New System.Drawing.Size(40, 20)
        Me.txtLand.TabIndex = 5
        Me.txtLand.ValidateName = "Land"
        '
        'txtStrasse
        '
        Me.txtStrasse.Location = New System.Drawing.Point(10, 126)
        Me.txtStrasse.MaxLength = 50
        Me.txtStrasse.Name = "txtStrasse"
        Me.txtStrasse.Size = New System.Drawing.Size(200, 20)
        Me.txtStrasse.TabIndex = 4
        Me.txtStrasse.ValidateName = "Strasse"
        '
        'txtZusatz
        '
        Me.txtZusatz.Location = New System.Drawing.Point(10, 96)
        Me.txtZusatz.MaxLength = 100
        Me.txtZusatz.Name = "txtZusatz"
        Me.txtZusatz.Size = New System.Drawing.Size(320, 20)
        Me.txtZusatz.TabIndex = 3
        Me.txtZusatz.ValidateName = "Zusatz"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(10, 66)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(320, 20)
        Me.txtName.TabIndex = 2
        Me.txtName.ValidateName = "Name"
        '
        'txtAnredeLang
        '
        Me.txtAnredeLang.Location = New System.Drawing.Point(10, 36)
        Me.txtAnredeLang.MaxLength = 100
        Me.txtAnredeLang.Name = "txtAnredeLang"
        Me.txtAnredeLang.Size = New System.Drawing.Size(320, 20)
        Me.txtAnredeLang.TabIndex = 1
        Me.txtAnredeLang.ValidateName = "AnredeLang"
        '
        'cboAnredeKurz
        '
        Me.cboAnredeKurz.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboAnredeKurz.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboAnredeKurz.CheckIncomplete = False
        Me.cboAnredeKurz.Command = Me.dbcAnredeKurz
        Me.cboAnredeKurz.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboAnredeKurz.DataMember = "ST_AUSWAHL"
        GridEXLayout5.LayoutString = resources.GetString("GridEXLayout5.LayoutString")
        Me.cboAnredeKurz.DesignTimeLayout = GridEXLayout5
        Me.cboAnredeKurz.DisplayMember = "AUS_NAME"
        Me.cboAnredeKurz.DisplayMember1 = "AUS_NAME"
        Me.cboAnredeKurz.Location = New System.Drawing.Point(10, 6)
        Me.cboAnredeKurz.Name = "cboAnredeKurz"
        Me.cboAnredeKurz.Nullable = True
        Me.cboAnredeKurz.SelectedItem = Nothing
        Me.cboAnredeKurz.Size = New System.Drawing.Size(100, 21)
        Me.cboAnredeKurz.TabIndex = 0
        Me.cboAnredeKurz.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboAnredeKurz.ValidateName = "Adressanrede"
        Me.cboAnredeKurz.ValueMember = "AUS_WERT"
        Me.cboAnredeKurz.ValueMember1 = "AUS_WERT"
        '
        'dbcAnredeKurz
        '
        Me.dbcAnredeKurz.CommandText = "PRC_FILL_AUSWAHL"
        Me.dbcAnredeKurz.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcAnredeKurz.HasResult = False
        Me.dbcAnredeKurz.Name = "dbcAnredeKurz"
        Me.dbcAnredeKurz.Parameters.Add(Me.dbpAnredeKurzBenKurz)
        Me.dbcAnredeKurz.Parameters.Add(Me.dbpAnredeKurzAnmZeit)
        Me.dbcAnredeKurz.Parameters.Add(Me.dbpAnredeKurzGruppe)
        Me.dbcAnredeKurz.PrimaryKey = "AUS_WERT"
        Me.dbcAnredeKurz.TableName = "ST_AUSWAHL"
        Me.dbcAnredeKurz.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpAnredeKurzBenKurz
        '
        Me.dbpAnredeKurzBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpAnredeKurzAnmZeit
        '
        Me.dbpAnredeKurzAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpAnredeKurzAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpAnredeKurzGruppe
        '
        Me.dbpAnredeKurzGruppe.ParameterName = "@gruppe"
        Me.dbpAnredeKurzGruppe.Value = "AnredeKurz"
        '
        'panAdresseLeft
        '
        Me.panAdresseLeft.Controls.Add(Me.lblWeb)
        Me.panAdresseLeft.Controls.Add(Me.lblEmail)
        Me.panAdresseLeft.Controls.Add(Me.lblFax)
        Me.panAdresseLeft.Controls.Add(Me.lblOrt)
        Me.panAdresseLeft.Controls.Add(Me.lblLandPlz)
        Me.panAdresseLeft.Controls.Add(Me.lblStrasse)
        Me.panAdresseLeft.Controls.Add(Me.lblZusatz)
        Me.panAdresseLeft.Controls.Add(Me.lblName)
        Me.panAdresseLeft.Controls.Add(Me.lblAnredeLang)
        Me.panAdresseLeft.Controls.Add(Me.lblAnredeKurz)
        Me.panAdresseLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panAdresseLeft.Location = New System.Drawing.Point(0, 0)
        Me.panAdresseLeft.Name = "panAdresseLeft"
        Me.panAdresseLeft.Size = New System.Drawing.Size(120, 337)
        Me.panAdresseLeft.TabIndex = 0
        '
        'lblWeb
        '
        Me.lblWeb.Location = New System.Drawing.Point(10, 280)
        Me.lblWeb.Name = "lblWeb"
        Me.lblWeb.Size = New System.Drawing.Size(100, 13)
        Me.lblWeb.TabIndex = 9
        Me.lblWeb.Text = "Webseite"
        '
        'lblEmail
        '
        Me.lblEmail.Location = New System.Drawing.Point(10, 250)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(100, 13)
        Me.lblEmail.TabIndex = 8
        Me.lblEmail.Text = "E-Mail"
        '
        'lblFax
        '
        Me.lblFax.Location = New System.Drawing.Point(10, 220)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(100, 13)
        Me.lblFax.TabIndex = 7
        Me.lblFax.Text = "Fax"
        '
        'lblOrt
        '
        Me.lblOrt.Location = New System.Drawing.Point(10, 190)
        Me.lblOrt.Name = "lblOrt"
        Me.lblOrt.Size = New System.Drawing.Size(100, 13)
        Me.lblOrt.TabIndex = 6
        Me.lblOrt.Text = "Ort"
        '
        'lblLandPlz
        '
        Me.lblLandPlz.Location = New System.Drawing.Point(10, 160)
        Me.lblLandPlz.Name = "lblLandPlz"
        Me.lblLandPlz.Size = New System.Drawing.Size(100, 13)
        Me.lblLandPlz.TabIndex = 5
        Me.lblLandPlz.Text = "Land - PLZ"
        '
        'lblStrasse
        '
        Me.lblStrasse.Location = New System.Drawing.Point(10, 130)
        Me.lblStrasse.Name = "lblStrasse"
        Me.lblStrasse.Size = New System.Drawing.Size(100, 13)
        Me.lblStrasse.TabIndex = 4
        Me.lblStrasse.Text = "Straße"
        '
        'lblZusatz
        '
        Me.lblZusatz.Location = New System.Drawing.Point(10, 100)
        Me.lblZusatz.Name = "lblZusatz"
        Me.lblZusatz.Size = New System.Drawing.Size(100, 13)
        Me.lblZusatz.TabIndex = 3
        Me.lblZusatz.Text = "Adresszusatz"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(10, 70)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 13)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "Adressname"
        '
        'lblAnredeLang
        '
        Me.lblAnredeLang.Location = New System.Drawing.Point(10, 40)
        Me.lblAnredeLang.Name = "lblAnredeLang"
        Me.lblAnredeLang.Size = New System.Drawing.Size(100, 13)
        Me.lblAnredeLang.TabIndex = 1
        Me.lblAnredeLang.Text = "Anrede"
        '
        'lblAnredeKurz
        '
        Me.lblAnredeKurz.Location = New System.Drawing.Point(10, 10)
        Me.lblAnredeKurz.Name = "lblAnredeKurz"
        Me.lblAnredeKurz.Size = New System.Drawing.Size(100, 13)
        Me.lblAnredeKurz.TabIndex = 0
        Me.lblAnredeKurz.Text = "Adressanrede"
        '
        'tabArbeitszeit
        '
        Me.tabArbeitszeit.Controls.Add(Me.panArbeitszeitBottom)
        Me.tabArbeitszeit.Controls.Add(Me.panArbeitszeitTop2)
        Me.tabArbeitszeit.Controls.Add(Me.panArbeitszeitTop1)
        Me.tabArbeitszeit.Location = New System.Drawing.Point(4, 22)
        Me.tabArbeitszeit.Name = "tabArbeitszeit"
        Me.tabArbeitszeit.Size = New System.Drawing.Size(662, 337)
        Me.tabArbeitszeit.TabIndex = 2
        Me.tabArbeitszeit.Text = "Arbeitszeit"
        '
        'panArbeitszeitBottom
        '
        Me.panArbeitszeitBottom.Controls.Add(Me.grpSettings)
        Me.panArbeitszeitBottom.Dock = System.Windows.Forms.DockStyle.Top
        Me.panArbeitszeitBottom.Location = New System.Drawing.Point(0, 286)
        Me.panArbeitszeitBottom.Name = "panArbeitszeitBottom"
        Me.panArbeitszeitBottom.Size = New System.Drawing.Size(662, 38)
        Me.panArbeitszeitBottom.TabIndex = 1
        '
        'grpSettings
        '
        Me.grpSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSettings.Controls.Add(Me.btnAbwesend)
        Me.grpSettings.Controls.Add(Me.radAbwesend)
        Me.grpSettings.Controls.Add(Me.radBereitschaft)
        Me.grpSettings.Controls.Add(Me.btnBereitschaft)
        Me.grpSettings.Controls.Add(Me.btnPause)
        Me.grpSettings.Controls.Add(Me.btnArbeitszeit)
        Me.grpSettings.Controls.Add(Me.radPause)
        Me.grpSettings.Controls.Add(Me.radArbeitszeit)
        Me.grpSettings.Location = New System.Drawing.Point(4, 0)
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.Size = New System.Drawing.Size(654, 36)
        Me.grpSettings.TabIndex = 0
        Me.grpSettings.ValidateName = "Settings"
        '
        'btnAbwesend
        '
        Me.btnAbwesend.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAbwesend.Location = New System.Drawing.Point(500, 12)
        Me.btnAbwesend.Name = "btnAbwesend"
        Me.btnAbwesend.Size = New System.Drawing.Size(50, 18)
        Me.btnAbwesend.TabIndex = 7
        '
        'radAbwesend
        '
        Me.radAbwesend.Location = New System.Drawing.Point(420, 14)
        Me.radAbwesend.Name = "radAbwesend"
        Me.radAbwesend.Size = New System.Drawing.Size(76, 16)
        Me.radAbwesend.TabIndex = 6
        Me.radAbwesend.Text = "Abwesend"
        '
        'radBereitschaft
        '
        Me.radBereitschaft.Location = New System.Drawing.Point(272, 14)
        Me.radBereitschaft.Name = "radBereitschaft"
        Me.radBereitschaft.Size = New System.Drawing.Size(82, 16)
        Me.radBereitschaft.TabIndex = 4
        Me.radBereitschaft.Text = "Bereitschaft"
        '
        'btnBereitschaft
        '
        Me.btnBereitschaft.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBereitschaft.Location = New System.Drawing.Point(358, 12)
        Me.btnBereitschaft.Name = "btnBereitschaft"
        Me.btnBereitschaft.Size = New System.Drawing.Size(50, 18)
        Me.btnBereitschaft.TabIndex = 5
        '
        'btnPause
        '
        Me.btnPause.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnPause.Location = New System.Drawing.Point(210, 12)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(50, 18)
        Me.btnPause.TabIndex = 3
        '
        'btnArbeitszeit
        '
        Me.btnArbeitszeit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnArbeitszeit.Location = New System.Drawing.Point(88, 12)
        Me.btnArbeitszeit.Name = "btnArbeitszeit"
        Me.btnArbeitszeit.Size = New System.Drawing.Size(50, 18)
        Me.btnArbeitszeit.TabIndex = 1
        '
        'radPause
        '
        Me.radPause.Location = New System.Drawing.Point(152, 14)
        Me.radPause.Name = "radPause"
        Me.radPause.Size = New System.Drawing.Size(54, 16)
        Me.radPause.TabIndex = 2
        Me.radPause.Text = "Pause"
        '
        'radArbeitszeit
        '
        Me.radArbeitszeit.Checked = True
        Me.radArbeitszeit.Location = New System.Drawing.Point(8, 14)
        Me.radArbeitszeit.Name = "radArbeitszeit"
        Me.radArbeitszeit.Size = New System.Drawing.Size(76, 16)
        Me.radArbeitszeit.TabIndex = 0
        Me.radArbeitszeit.TabStop = True
        Me.radArbeitszeit.Text = "Arbeitszeit"
        '
        'panArbeitszeitTop2
        '
        Me.panArbeitszeitTop2.Controls.Add(Me.panZeitContainer)
        Me.panArbeitszeitTop2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panArbeitszeitTop2.Location = New System.Drawing.Point(0, 32)
        Me.panArbeitszeitTop2.Name = "panArbeitszeitTop2"
        Me.panArbeitszeitTop2.Size = New System.Drawing.Size(662, 254)
        Me.panArbeitszeitTop2.TabIndex = 0
        '
        'panZeitContainer
        '
        Me.panZeitContainer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)), System.Windows.Forms.AnchorStyles)
        Me.panZeitContainer.AutoScroll = True
        Me.panZeitContainer.Controls.Add(Me.grdPlan)
        Me.panZeitContainer.Location = New System.Drawing.Point(4, 2)
        Me.panZeitContainer.Name = "panZeitContainer"
        Me.panZeitContainer.Size = New System.Drawing.Size(654, 250)
        Me.panZeitContainer.TabIndex = 0
        '
        'grdPlan
        '
        Me.grdPlan.Check5In2 = False
        Me.grdPlan.DataMember = "ST_PLAN"
        Me.grdPlan.EndTimeMember = "PLA_ENDE"
        Me.grdPlan.Location = New System.Drawing.Point(0, 0)
        Me.grdPlan.Name = "grdPlan"
        Me.grdPlan.Size = New System.Drawing.Size(646, 232)
        Me.grdPlan.StartTime = New Date(1900, 1, 1, 7, 0, 0, 0)
        Me.grdPlan.StartTimeMember = "PLA_BEGINN"
        Me.grdPlan.TabIndex = 0
        Me.grdPlan.ValueMember = "PLA_WERT"
        Me.grdPlan.WeekDayMember = "PLA_WOCHENTAG"
        '
        'panArbeitszeitTop1
        '
        Me.panArbeitszeitTop1.Controls.Add(Me.panArbeitszeitRight)
        Me.panArbeitszeitTop1.Controls.Add(Me.panArbeitszeitLeft)
        Me.panArbeitszeitTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panArbeitszeitTop1.Location = New System.Drawing.Point(0, 0)
        Me.panArbeitszeitTop1.Name = "panArbeitszeitTop1"
        Me.panArbeitszeitTop1.Size = New System.Drawing.Size(662, 32)
        Me.panArbeitszeitTop1.TabIndex = 0
        Me.panArbeitszeitTop1.ValidateName = "ArbeitszeitTop1"
        '
        'panArbeitszeitRight
        '
        Me.panArbeitszeitRight.Controls.Add(Me.lblBeginn)
        Me.panArbeitszeitRight.Controls.Add(Me.calBeginn)
        Me.panArbeitszeitRight.Controls.Add(Me.lblBeginn2)
        Me.panArbeitszeitRight.Controls.Add(Me.calTimestamp)
        Me.panArbeitszeitRight.Controls.Add(Me.lblTimestamp)
        Me.panArbeitszeitRight.Controls.Add(Me.lblStunden2)
        Me.panArbeitszeitRight.Controls.Add(Me.txtStunden)
        Me.panArbeitszeitRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panArbeitszeitRight.Location = New System.Drawing.Point(120, 0)
        Me.panArbeitszeitRight.Name = "panArbeitszeitRight"
        Me.panArbeitszeitRight.Size = New System.Drawing.Size(542, 32)
        Me.panArbeitszeitRight.TabIndex = 1
        Me.panArbeitszeitRight.ValidateName = "ArbeitszeitRight"
        '
        'lblBeginn
        '
        Me.lblBeginn.Location = New System.Drawing.Point(168, 10)
        Me.lblBeginn.Name = "lblBeginn"
        Me.lblBeginn.Size = New System.Drawing.Size(44, 13)
        Me.lblBeginn.TabIndex = 2
        Me.lblBeginn.Text = "Beginn"
        '
        'calBeginn
        '
        Me.calBeginn.CustomFormat = "HH:mm"
        Me.calBeginn.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.calBeginn.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calBeginn.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calBeginn.DropDownCalendar.Name = ""
        Me.calBeginn.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calBeginn.DropDownCalendar.TabIndex = 0
        Me.calBeginn.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calBeginn.IsNullDate = True
        Me.calBeginn.Location = New System.Drawing.Point(224, 6)
        Me.calBeginn.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calBeginn.MaxValue = New Date(CType(0, Long))
        Me.calBeginn.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calBeginn.MinValue = New Date(CType(0, Long))
        Me.calBeginn.Name = "calBeginn"
        Me.calBeginn.Nullable = True
        Me.calBeginn.NullButtonText = "Kein"
        Me.calBeginn.ShowDropDown = False
        Me.calBeginn.ShowUpDown = True
        Me.calBeginn.Size = New System.Drawing.Size(70, 20)
        Me.calBeginn.TabIndex = 3
        Me.calBeginn.TodayButtonText = "Heute"
        Me.calBeginn.ValidateName = "Beginn"
        Me.calBeginn.ValueFixed = False
        '
        'lblBeginn2
        '
        Me.lblBeginn2.Location = New System.Drawing.Point(300, 10)
        Me.lblBeginn2.Name = "lblBeginn2"
        Me.lblBeginn2.Size = New System.Drawing.Size(26, 13)
        Me.lblBeginn2.TabIndex = 4
        Me.lblBeginn2.Text = "Uhr"
        '
        'calTimestamp
        '
        Me.calTimestamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.calTimestamp.BackColor = System.Drawing.SystemColors.Info
        Me.calTimestamp.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calTimestamp.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calTimestamp.DropDownCalendar.Name = ""
        Me.calTimestamp.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calTimestamp.DropDownCalendar.TabIndex = 0
        Me.calTimestamp.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calTimestamp.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DateTime
        Me.calTimestamp.Enabled = False
        Me.calTimestamp.IsNullDate = True
        Me.calTimestamp.Location = New System.Drawing.Point(438, 6)
        Me.calTimestamp.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calTimestamp.MaxValue = New Date(CType(0, Long))
        Me.calTimestamp.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calTimestamp.MinValue = New Date(CType(0, Long))
        Me.calTimestamp.Name = "calTimestamp"
        Me.calTimestamp.Nullable = True
        Me.calTimestamp.NullButtonText = "Kein"
        Me.calTimestamp.Size = New System.Drawing.Size(100, 20)
        Me.calTimestamp.TabIndex = 6
        Me.calTimestamp.TodayButtonText = "Heute"
        Me.calTimestamp.ValidateName = "gültig ab"
        Me.calTimestamp.ValueFixed = False
        '
        'lblTimestamp
        '
        Me.lblTimestamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTimestamp.Location = New System.Drawing.Point(378, 10)
        Me.lblTimestamp.Name = "lblTimestamp"
        Me.lblTimestamp.Size = New System.Drawing.Size(52, 13)
        Me.lblTimestamp.TabIndex = 5
        Me.lblTimestamp.Text = "gültig ab"
        '
        'lblStunden2
        '
        Me.lblStunden2.Location = New System.Drawing.Point(64, 10)
        Me.lblStunden2.Name = "lblStunden2"
        Me.lblStunden2.Size = New System.Drawing.Size(48, 13)
        Me.lblStunden2.TabIndex = 1
        Me.lblStunden2.Text = "Stunden"
        '
        'txtStunden
        '
        Me.txtStunden.Enabled = False
        Me.txtStunden.Location = New System.Drawing.Point(10, 6)
        Me.txtStunden.MaxLength = 10
        Me.txtStunden.Name = "txtStunden"
        Me.txtStunden.Size = New System.Drawing.Size(50, 20)
        Me.txtStunden.TabIndex = 0
        Me.txtStunden.Text = "00:00"
        Me.txtStunden.ValidateName = "Stunden"
        '
        'panArbeitszeitLeft
        '
        Me.panArbeitszeitLeft.Controls.Add(Me.lblStunden)
        Me.panArbeitszeitLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panArbeitszeitLeft.Location = New System.Drawing.Point(0, 0)
        Me.panArbeitszeitLeft.Name = "panArbeitszeitLeft"
        Me.panArbeitszeitLeft.Size = New System.Drawing.Size(120, 32)
        Me.panArbeitszeitLeft.TabIndex = 0
        '
        'lblStunden
        '
        Me.lblStunden.Location = New System.Drawing.Point(10, 10)
        Me.lblStunden.Name = "lblStunden"
        Me.lblStunden.Size = New System.Drawing.Size(100, 13)
        Me.lblStunden.TabIndex = 0
        Me.lblStunden.Text = "Arbeitszeit gesamt"
        '
        'tabBerufsgruppe
        '
        Me.tabBerufsgruppe.Controls.Add(Me.panBerufsgruppeRight)
        Me.tabBerufsgruppe.Controls.Add(Me.panBerufsgruppeLeft)
        Me.tabBerufsgruppe.Location = New System.Drawing.Point(4, 22)
        Me.tabBerufsgruppe.Name = "tabBerufsgruppe"
        Me.tabBerufsgruppe.Size = New System.Drawing.Size(662, 337)
        Me.tabBerufsgruppe.TabIndex = 3
        Me.tabBerufsgruppe.Text = "Berufsgruppe und Qualifikationen"
        '
        'panBerufsgruppeRight
        '
        Me.panBerufsgruppeRight.Controls.Add(Me.lblQualifikation)
        Me.panBerufsgruppeRight.Controls.Add(Me.grdQualifikation)
        Me.panBerufsgruppeRight.Dock = System.Windows.Forms.DockStyle.Left
        Me.panBerufsgruppeRight.Location = New System.Drawing.Point(327, 0)
        Me.panBerufsgruppeRight.Name = "panBerufsgruppeRight"
        Me.panBerufsgruppeRight.Size = New System.Drawing.Size(327, 337)
        Me.panBerufsgruppeRight.TabIndex = 1
        '
        'lblQualifikation
        '
        Me.lblQualifikation.Location = New System.Drawing.Point(4, 10)
        Me.lblQualifikation.Name = "lblQualifikation"
        Me.lblQualifikation.Size = New System.Drawing.Size(100, 13)
        Me.lblQualifikation.TabIndex = 0
        Me.lblQualifikation.Text = "Qualifikationen"
        '
        'grdQualifikation
        '
        Me.grdQualifikation.AcceptsEscape = False
        Me.grdQualifikation.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdQualifikation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdQualifikation.AutoSizeColumns = False
        Me.grdQualifikation.BuiltInTextsData = resources.GetString("grdQualifikation.BuiltInTextsData")
        Me.grdQualifikation.CollapseCheckEnabled = False
        Me.grdQualifikation.DataMember = "ST_QUALIFIKATION"
        GridEXLayout6.LayoutString = resources.GetString("GridEXLayout6.LayoutString")
        Me.grdQualifikation.DesignTimeLayout = GridEXLayout6
        Me.grdQualifikation.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.SelectItem
        Me.grdQualifikation.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdQualifikation.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdQualifikation.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdQualifikation.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdQualifikation.GroupByBoxVisible = False
        Me.grdQualifikation.HideSelection = Janus.Windows.GridEX.HideSelection.KeepUnfocused
        Me.grdQualifikation.IndexMember = "QUA_ID"
        Me.grdQualifikation.Location = New System.Drawing.Point(4, 28)
        Me.grdQualifikation.Name = "grdQualifikation"
        Me.grdQualifikation.RecordNavigator = True
        Me.grdQualifikation.Size = New System.Drawing.Size(318, 303)
        Me.grdQualifikation.TabIndex = 1
        Me.grdQualifikation.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdQualifikation.TextMember = "QUA_KURZ"
        Me.grdQualifikation.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'panBerufsgruppeLeft
        '
        Me.panBerufsgruppeLeft.Controls.Add(Me.grdBerufsgruppe)
        Me.panBerufsgruppeLeft.Controls.Add(Me.lblBerufsgruppe)
        Me.panBerufsgruppeLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panBerufsgruppeLeft.Location = New System.Drawing.Point(0, 0)
        Me.panBerufsgruppeLeft.Name = "panBerufsgruppeLeft"
        Me.panBerufsgruppeLeft.Size = New System.Drawing.Size(327, 337)
        Me.panBerufsgruppeLeft.TabIndex = 0
        '
        'grdBerufsgruppe
        '
        Me.grdBerufsgruppe.AcceptsEscape = False
        Me.grdBerufsgruppe.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdBerufsgruppe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdBerufsgruppe.AutoSizeColumns = False
        Me.grdBerufsgruppe.BuiltInTextsData = resources.GetString("grdBerufsgruppe.BuiltInTextsData")
        Me.grdBerufsgruppe.CollapseCheckEnabled = False
        Me.grdBerufsgruppe.DataMember = "ST_BERUFSGRUPPE"
        GridEXLayout12.LayoutString = resources.GetString("GridEXLayout12.LayoutString")
        Me.grdBerufsgruppe.DesignTimeLayout = GridEXLayout12
        Me.grdBerufsgruppe.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.SelectItem
        Me.grdBerufsgruppe.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdBerufsgruppe.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdBerufsgruppe.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdBerufsgruppe.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdBerufsgruppe.GroupByBoxVisible = False
        Me.grdBerufsgruppe.HideSelection = Janus.Windows.GridEX.HideSelection.KeepUnfocused
        Me.grdBerufsgruppe.IndexMember = "BER_ID"
        Me.grdBerufsgruppe.Location = New System.Drawing.Point(4, 28)
        Me.grdBerufsgruppe.Name = "grdBerufsgruppe"
        Me.grdBerufsgruppe.RecordNavigator = True
        Me.grdBerufsgruppe.Size = New System.Drawing.Size(318, 303)
        Me.grdBerufsgruppe.TabIndex = 1
        Me.grdBerufsgruppe.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdBerufsgruppe.TextMember = "BER_KURZ"
        Me.grdBerufsgruppe.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'lblBerufsgruppe
        '
        Me.lblBerufsgruppe.Location = New System.Drawing.Point(4, 10)
        Me.lblBerufsgruppe.Name = "lblBerufsgruppe"
        Me.lblBerufsgruppe.Size = New System.Drawing.Size(100, 13)
        Me.lblBerufsgruppe.TabIndex = 0
        Me.lblBerufsgruppe.Text = "Berufsgruppen"
        '
        'tabUrlaub
        '
        Me.tabUrlaub.Controls.Add(Me.panUrlaubRight)
        Me.tabUrlaub.Controls.Add(Me.panUrlaubLeft)
        Me.tabUrlaub.Location = New System.Drawing.Point(4, 22)
        Me.tabUrlaub.Name = "tabUrlaub"
        Me.tabUrlaub.Size = New System.Drawing.Size(662, 337)
        Me.tabUrlaub.TabIndex = 4
        Me.tabUrlaub.Text = "Urlaub"
        '
        'panUrlaubRight
        '
        Me.panUrlaubRight.Controls.Add(Me.panUrlaubRight3)
        Me.panUrlaubRight.Controls.Add(Me.panUrlaubRight2)
        Me.panUrlaubRight.Controls.Add(Me.panUrlaubRight1)
        Me.panUrlaubRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panUrlaubRight.Location = New System.Drawing.Point(120, 0)
        Me.panUrlaubRight.Name = "panUrlaubRight"
        Me.panUrlaubRight.Size = New System.Drawing.Size(542, 337)
        Me.panUrlaubRight.TabIndex = 1
        '
        'panUrlaubRight3
        '
        Me.panUrlaubRight3.Controls.Add(Me.btnUrlaubstermineLoeschen)
        Me.panUrlaubRight3.Controls.Add(Me.btnUrlaubstermineBearbeiten)
        Me.panUrlaubRight3.Controls.Add(Me.btnUrlaubstermineNeu)
        Me.panUrlaubRight3.Controls.Add(Me.grdUrlaubstermine)
        Me.panUrlaubRight3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panUrlaubRight3.Location = New System.Drawing.Point(0, 158)
        Me.panUrlaubRight3.Name = "panUrlaubRight3"
        Me.panUrlaubRight3.Size = New System.Drawing.Size(542, 179)
        Me.panUrlaubRight3.TabIndex = 2
        Me.panUrlaubRight3.ValidateName = "panUrlaubRight3"
        '
        'btnUrlaubstermineLoeschen
        '
        Me.btnUrlaubstermineLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUrlaubstermineLoeschen.Location = New System.Drawing.Point(462, 70)
        Me.btnUrlaubstermineLoeschen.Name = "btnUrlaubstermineLoeschen"
        Me.btnUrlaubstermineLoeschen.Size = New System.Drawing.Size(75, 23)
        Me.btnUrlaubstermineLoeschen.TabIndex = 4
        Me.btnUrlaubstermineLoeschen.Text = "Löschen"
        '
        'btnUrlaubstermineBearbeiten
        '
        Me.btnUrlaubstermineBearbeiten.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUrlaubstermineBearbeiten.Location = New System.Drawing.Point(462, 40)
        Me.btnUrlaubstermineBearbeiten.Name = "btnUrlaubstermineBearbeiten"
        Me.btnUrlaubstermineBearbeiten.Size = New System.Drawing.Size(75, 23)
        Me.btnUrlaubstermineBearbeiten.TabIndex = 3
        Me.btnUrlaubstermineBearbeiten.Text = "Bearbeiten"
        '
        'btnUrlaubstermineNeu
        '
        Me.btnUrlaubstermineNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUrlaubstermineNeu.Location = New System.Drawing.Point(462, 10)
        Me.btnUrlaubstermineNeu.Name = "btnUrlaubstermineNeu"
        Me.btnUrlaubstermineNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnUrlaubstermineNeu.TabIndex = 2
        Me.btnUrlaubstermineNeu.Text = "Neu"
        '
        'grdUrlaubstermine
        '
        Me.grdUrlaubstermine.AcceptsEscape = False
        Me.grdUrlaubstermine.AllowCardSizing = False
        Me.grdUrlaubstermine.AllowColumnDrag = False
        Me.grdUrlaubstermine.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdUrlaubstermine.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdUrlaubstermine.AutoDirty = False
        Me.grdUrlaubstermine.BuiltInTextsData = resources.GetString("grdUrlaubstermine.BuiltInTextsData")
        Me.grdUrlaubstermine.CollapseCheckEnabled = False
        Me.grdUrlaubstermine.ContextMenu = Me.cmUrlaubstermine
        GridEXLayout13.LayoutString = resources.GetString("GridEXLayout13.LayoutString")
        Me.grdUrlaubstermine.DesignTimeLayout = GridEXLayout13
        Me.grdUrlaubstermine.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.SelectItem
        Me.grdUrlaubstermine.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdUrlaubstermine.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdUrlaubstermine.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdUrlaubstermine.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdUrlaubstermine.GroupByBoxVisible = False
        Me.grdUrlaubstermine.HideSelection = Janus.Windows.GridEX.HideSelection.KeepUnfocused
        Me.grdUrlaubstermine.Location = New System.Drawing.Point(10, 8)
        Me.grdUrlaubstermine.Name = "grdUrlaubstermine"
        Me.grdUrlaubstermine.RecordNavigator = True
        Me.grdUrlaubstermine.Size = New System.Drawing.Size(444, 157)
        Me.grdUrlaubstermine.TabIndex = 0
        Me.grdUrlaubstermine.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'cmUrlaubstermine
        '
        Me.cmUrlaubstermine.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menUrlaubstermineNew, Me.menUrlaubstermineEdit, Me.menUrlaubstermineDel})
        '
        'menUrlaubstermineNew
        '
        Me.menUrlaubstermineNew.Index = 0
        Me.menUrlaubstermineNew.Text = "Neu"
        '
        'menUrlaubstermineEdit
        '
        Me.menUrlaubstermineEdit.Index = 1
        Me.menUrlaubstermineEdit.Text = "Bearbeiten"
        '
        'menUrlaubstermineDel
        '
        Me.menUrlaubstermineDel.Index = 2
        Me.menUrlaubstermineDel.Text = "Löschen"
        '
        'panUrlaubRight2
        '
        Me.panUrlaubRight2.Controls.Add(Me.radBuchungsjahr)
        Me.panUrlaubRight2.Controls.Add(Me.radTerminJahr)
        Me.panUrlaubRight2.Controls.Add(Me.cboUrlaubsJahr)
        Me.panUrlaubRight2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panUrlaubRight2.Location = New System.Drawing.Point(0, 124)
        Me.panUrlaubRight2.Name = "panUrlaubRight2"
        Me.panUrlaubRight2.Size = New System.Drawing.Size(542, 34)
        Me.panUrlaubRight2.TabIndex = 1
        Me.panUrlaubRight2.ValidateName = "panUrlaubRight2"
        '
        'radBuchungsjahr
        '
        Me.radBuchungsjahr.Location = New System.Drawing.Point(190, 9)
        Me.radBuchungsjahr.Name = "radBuchungsjahr"
        Me.radBuchungsjahr.Size = New System.Drawing.Size(80, 16)
        Me.radBuchungsjahr.TabIndex = 2
        Me.radBuchungsjahr.Text = "Urlaubsjahr"
        '
        'radTerminJahr
        '
        Me.radTerminJahr.Checked = True
        Me.radTerminJahr.Location = New System.Drawing.Point(96, 9)
        Me.radTerminJahr.Name = "radTerminJahr"
        Me.radTerminJahr.Size = New System.Drawing.Size(88, 16)
        Me.radTerminJahr.TabIndex = 1
        Me.radTerminJahr.TabStop = True
        Me.radTerminJahr.Text = "Kalenderjahr"
        '
        'cboUrlaubsJahr
        '
        Me.cboUrlaubsJahr.AutoDirty = False
        Me.cboUrlaubsJahr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUrlaubsJahr.Location = New System.Drawing.Point(10, 6)
        Me.cboUrlaubsJahr.MaxLength = 4
        Me.cboUrlaubsJahr.Name = "cboUrlaubsJahr"
        Me.cboUrlaubsJahr.Size = New System.Drawing.Size(70, 21)
        Me.cboUrlaubsJahr.TabIndex = 0
        Me.cboUrlaubsJahr.ValidateName = "UrlaubsJahr"
        '
        'panUrlaubRight1
        '
        Me.panUrlaubRight1.Controls.Add(Me.btnUrlaubsdatenLoeschen)
        Me.panUrlaubRight1.Controls.Add(Me.btnUrlaubsdatenBearbeiten)
        Me.panUrlaubRight1.Controls.Add(Me.btnUrlaubsdatenNeu)
        Me.panUrlaubRight1.Controls.Add(Me.grdUrlaubsdaten)
        Me.panUrlaubRight1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panUrlaubRight1.Location = New System.Drawing.Point(0, 0)
        Me.panUrlaubRight1.Name = "panUrlaubRight1"
        Me.panUrlaubRight1.Size = New System.Drawing.Size(542, 124)
        Me.panUrlaubRight1.TabIndex = 0
        Me.panUrlaubRight1.ValidateName = "panUrlaubRight1"
        '
        'btnUrlaubsdatenLoeschen
        '
        Me.btnUrlaubsdatenLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUrlaubsdatenLoeschen.Location = New System.Drawing.Point(462, 68)
        Me.btnUrlaubsdatenLoeschen.Name = "btnUrlaubsdatenLoeschen"
        Me.btnUrlaubsdatenLoeschen.Size = New System.Drawing.Size(75, 23)
        Me.btnUrlaubsdatenLoeschen.TabIndex = 3
        Me.btnUrlaubsdatenLoeschen.Text = "Löschen"
        '
        'btnUrlaubsdatenBearbeiten
        '
        Me.btnUrlaubsdatenBearbeiten.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUrlaubsdatenBearbeiten.Location = New System.Drawing.Point(462, 38)
        Me.btnUrlaubsdatenBearbeiten.Name = "btnUrlaubsdatenBearbeiten"
        Me.btnUrlaubsdatenBearbeiten.Size = New System.Drawing.Size(75, 23)
        Me.btnUrlaubsdatenBearbeiten.TabIndex = 2
        Me.btnUrlaubsdatenBearbeiten.Text = "Bearbeiten"
        '
        'btnUrlaubsdatenNeu
        '
        Me.btnUrlaubsdatenNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUrlaubsdatenNeu.Location = New System.Drawing.Point(462, 8)
        Me.btnUrlaubsdatenNeu.Name = "btnUrlaubsdatenNeu"
        Me.btnUrlaubsdatenNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnUrlaubsdatenNeu.TabIndex = 1
        Me.btnUrlaubsdatenNeu.Text = "Neu"
        '
        'grdUrlaubsdaten
        '
        Me.grdUrlaubsdaten.AcceptsEscape = False
        Me.grdUrlaubsdaten.AllowCardSizing = False
        Me.grdUrlaubsdaten.AllowColumnDrag = False
        Me.grdUrlaubsdaten.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdUrlaubsdaten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdUrlaubsdaten.AutoDirty = False
        Me.grdUrlaubsdaten.BuiltInTextsData = resources.GetString("grdUrlaubsdaten.BuiltInTextsData")
        Me.grdUrlaubsdaten.CollapseCheckEnabled = False
        Me.grdUrlaubsdaten.ContextMenu = Me.cmUrlaubsdaten
        Me.grdUrlaubsdaten.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        GridEXLayout9.LayoutString = resources.GetString("GridEXLayout9.LayoutString")
        Me.grdUrlaubsdaten.DesignTimeLayout = GridEXLayout9
        Me.grdUrlaubsdaten.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdUrlaubsdaten.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.SelectItem
        Me.grdUrlaubsdaten.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdUrlaubsdaten.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdUrlaubsdaten.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdUrlaubsdaten.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdUrlaubsdaten.GroupByBoxVisible = False
        Me.grdUrlaubsdaten.HideSelection = Janus.Windows.GridEX.HideSelection.KeepUnfocused
        Me.grdUrlaubsdaten.IndexMember = "MUR_ID"
        Me.grdUrlaubsdaten.Location = New System.Drawing.Point(10, 8)
        Me.grdUrlaubsdaten.Name = "grdUrlaubsdaten"
        Me.grdUrlaubsdaten.RecordNavigator = True
        Me.grdUrlaubsdaten.Size = New System.Drawing.Size(444, 110)
        Me.grdUrlaubsdaten.TabIndex = 0
        Me.grdUrlaubsdaten.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'cmUrlaubsdaten
        '
        Me.cmUrlaubsdaten.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menUrlaubsdatenNew, Me.menUrlaubsdatenEdit, Me.menUrlaubsdatenDel})
        '
        'menUrlaubsdatenNew
        '
        Me.menUrlaubsdatenNew.Index = 0
        Me.menUrlaubsdatenNew.Text = "Neu"
        '
        'menUrlaubsdatenEdit
        '
        Me.menUrlaubsdatenEdit.Index = 1
        Me.menUrlaubsdatenEdit.Text = "Bearbeiten"
        '
        'menUrlaubsdatenDel
        '
        Me.menUrlaubsdatenDel.Index = 2
        Me.menUrlaubsdatenDel.Text = "Löschen"
        '
        'panUrlaubLeft
        '
        Me.panUrlaubLeft.Controls.Add(Me.lblUrlaubsTermine)
        Me.panUrlaubLeft.Controls.Add(Me.lblUrlaubsdaten)
        Me.panUrlaubLeft.Controls.Add(Me.lblUrlaubsjahr)
        Me.panUrlaubLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panUrlaubLeft.Location = New System.Drawing.Point(0, 0)
        Me.panUrlaubLeft.Name = "panUrlaubLeft"
        Me.panUrlaubLeft.Size = New System.Drawing.Size(120, 337)
        Me.panUrlaubLeft.TabIndex = 0
        '
        'lblUrlaubsTermine
        '
        Me.lblUrlaubsTermine.Location = New System.Drawing.Point(10, 168)
        Me.lblUrlaubsTermine.Name = "lblUrlaubsTermine"
        Me.lblUrlaubsTermine.Size = New System.Drawing.Size(100, 13)
        Me.lblUrlaubsTermine.TabIndex = 2
        Me.lblUrlaubsTermine.Text = "Termine"
        '
        'lblUrlaubsdaten
        '
        Me.lblUrlaubsdaten.Location = New System.Drawing.Point(10, 10)
        Me.lblUrlaubsdaten.Name = "lblUrlaubsdaten"
        Me.lblUrlaubsdaten.Size = New System.Drawing.Size(100, 13)
        Me.lblUrlaubsdaten.TabIndex = 0
        Me.lblUrlaubsdaten.Text = "Anspruch"
        '
        'lblUrlaubsjahr
        '
        Me.lblUrlaubsjahr.Location = New System.Drawing.Point(10, 134)
        Me.lblUrlaubsjahr.Name = "lblUrlaubsjahr"
        Me.lblUrlaubsjahr.Size = New System.Drawing.Size(100, 13)
        Me.lblUrlaubsjahr.TabIndex = 1
        Me.lblUrlaubsjahr.Text = "Jahr"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.tabData)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Padding = New System.Windows.Forms.Padding(0, 26, 0, 0)
        Me.panData.Size = New System.Drawing.Size(670, 363)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_MITARBEITER where MIT_ID = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dtsMitarbeiter
        '
        Me.dtsMitarbeiter.IndexValue = Nothing
        Me.dtsMitarbeiter.Name = "dtsMitarbeiter"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_MITARBEITER"
        Me.dbcUpdate.CommandTimeout = 0
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateNachname)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateVorname)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateGeburtsdatum)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateGeschlecht)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTitel)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateNamenszusatz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTakt)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdate5in2)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBeginn)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateHausbesuch)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateRauId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateStatus)
        Me.dbcUpdate.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateBenKurz
        '
        Me.dbpUpdateBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateAnmZeit
        '
        Me.dbpUpdateAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateId
        '
        Me.dbpUpdateId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateId.ParameterName = "@id"
        '
        'dbpUpdateKurz
        '
        Me.dbpUpdateKurz.ParameterName = "@kurz"
        '
        'dbpUpdateNachname
        '
        Me.dbpUpdateNachname.ParameterName = "@nachname"
        '
        'dbpUpdateVorname
        '
        Me.dbpUpdateVorname.ParameterName = "@vorname"
        '
        'dbpUpdateGeburtsdatum
        '
        Me.dbpUpdateGeburtsdatum.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateGeburtsdatum.ParameterName = "@geburtsdatum"
        '
        'dbpUpdateGeschlecht
        '
        Me.dbpUpdateGeschlecht.ParameterName = "@geschlecht"
        '
        'dbpUpdateTitel
        '
        Me.dbpUpdateTitel.ParameterName = "@titel"
        '
        'dbpUpdateNamenszusatz
        '
        Me.dbpUpdateNamenszusatz.ParameterName = "@namenszusatz"
        '
        'dbpUpdateTakt
        '
        Me.dbpUpdateTakt.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTakt.ParameterName = "@takt"
        '
        'dbpUpdate5in2
        '
        Me.dbpUpdate5in2.DbType = System.Data.DbType.Boolean
        Me.dbpUpdate5in2.ParameterName = "@5in2"
        '
        'dbpUpdateBeginn
        '
        Me.dbpUpdateBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateBeginn.ParameterName = "@beginn"
        '
        'dbpUpdateHausbesuch
        '
        Me.dbpUpdateHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpUpdateText
        '
        Me.dbpUpdateText.ParameterName = "@text"
        '
        'dbpUpdateRauId
        '
        Me.dbpUpdateRauId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateRauId.ParameterName = "@rau_id"
        '
        'dbpUpdateStatus
        '
        Me.dbpUpdateStatus.ParameterName = "@status"
        '
        'dbcDelete
        '
        Me.dbcDelete.CommandText = "PRC_DELETE_MITARBEITER"
        Me.dbcDelete.CommandTimeout = 0
        Me.dbcDelete.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDelete.HasResult = False
        Me.dbcDelete.Name = "dbcDelete"
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteBenKurz)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteAnmZeit)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteId)
        Me.dbcDelete.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpDeleteBenKurz
        '
        Me.dbpDeleteBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpDeleteAnmZeit
        '
        Me.dbpDeleteAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteId.ParameterName = "@id"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_MITARBEITER"
        Me.dbcInsert.CommandTimeout = 0
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNachname)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertVorname)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGeburtsdatum)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGeschlecht)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTitel)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNamenszusatz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTakt)
        Me.dbcInsert.Parameters.Add(Me.dbpInsert5in2)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBeginn)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertHausbesuch)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertRauId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTagesansicht)
        Me.dbcInsert.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertBenKurz
        '
        Me.dbpInsertBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertAnmZeit
        '
        Me.dbpInsertAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertKurz
        '
        Me.dbpInsertKurz.ParameterName = "@kurz"
        '
        'dbpInsertNachname
        '
        Me.dbpInsertNachname.ParameterName = "@nachname"
        '
        'dbpInsertVorname
        '
        Me.dbpInsertVorname.ParameterName = "@vorname"
        '
        'dbpInsertGeburtsdatum
        '
        Me.dbpInsertGeburtsdatum.DbType = System.Data.DbType.DateTime
        Me.dbpInsertGeburtsdatum.ParameterName = "@geburtsdatum"
        '
        'dbpInsertGeschlecht
        '
        Me.dbpInsertGeschlecht.ParameterName = "@geschlecht"
        '
        'dbpInsertTitel
        '
        Me.dbpInsertTitel.ParameterName = "@titel"
        '
        'dbpInsertNamenszusatz
        '
        Me.dbpInsertNamenszusatz.ParameterName = "@namenszusatz"
        '
        'dbpInsertTakt
        '
        Me.dbpInsertTakt.DbType = System.Data.DbType.Int32
        Me.dbpInsertTakt.ParameterName = "@takt"
        '
        'dbpInsert5in2
        '
        Me.dbpInsert5in2.DbType = System.Data.DbType.Boolean
        Me.dbpInsert5in2.ParameterName = "@5in2"
        '
        'dbpInsertBeginn
        '
        Me.dbpInsertBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertBeginn.ParameterName = "@beginn"
        '
        'dbpInsertHausbesuch
        '
        Me.dbpInsertHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpInsertHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbpInsertRauId
        '
        Me.dbpInsertRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertRauId.ParameterName = "@rau_id"
        '
        'dbpInsertTagesansicht
        '
        Me.dbpInsertTagesansicht.ParameterName = "@tagesansicht"
        '
        'dbcGetAdresse
        '
        Me.dbcGetAdresse.CommandText = "PRC_GET_MITARBEITER_ADRESSE"
        Me.dbcGetAdresse.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGetAdresse.HasResult = False
        Me.dbcGetAdresse.Name = "dbcGetAdresse"
        Me.dbcGetAdresse.Parameters.Add(Me.dbpGetAdresseBenKurz)
        Me.dbcGetAdresse.Parameters.Add(Me.dbpGetAdresseAnmZeit)
        Me.dbcGetAdresse.Parameters.Add(Me.dbpGetAdresseMitId)
        Me.dbcGetAdresse.PrimaryKey = ""
        Me.dbcGetAdresse.TableName = ""
        Me.dbcGetAdresse.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGetAdresseBenKurz
        '
        Me.dbpGetAdresseBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpGetAdresseAnmZeit
        '
        Me.dbpGetAdresseAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpGetAdresseAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGetAdresseMitId
        '
        Me.dbpGetAdresseMitId.DbType = System.Data.DbType.Int32
        Me.dbpGetAdresseMitId.ParameterName = "@mit_id"
        '
        'dtsAdresse
        '
        Me.dtsAdresse.IndexValue = Nothing
        Me.dtsAdresse.Name = "dtsAdresse"
        '
        'dbcUpdateAdresse
        '
        Me.dbcUpdateAdresse.CommandText = "PRC_UPDATE_ADRESSE"
        Me.dbcUpdateAdresse.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateAdresse.Name = "dbcUpdateAdresse"
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseBenKurz)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseAnmZeit)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseId)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseAnredeKurz)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseAnredeLang)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseName)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseZusatz)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseStrasse)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseLand)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdressePlz)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseOrt)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseTelefon)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseFirma)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseMobil)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseFax)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseEmail)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseWeb)
        Me.dbcUpdateAdresse.Parameters.Add(Me.dbpUpdateAdresseText)
        Me.dbcUpdateAdresse.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateAdresseBenKurz
        '
        Me.dbpUpdateAdresseBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateAdresseAnmZeit
        '
        Me.dbpUpdateAdresseAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateAdresseAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateAdresseId
        '
        Me.dbpUpdateAdresseId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateAdresseId.ParameterName = "@id"
        '
        'dbpUpdateAdresseAnredeKurz
        '
        Me.dbpUpdateAdresseAnredeKurz.ParameterName = "@anredekurz"
        '
        'dbpUpdateAdresseAnredeLang
        '
        Me.dbpUpdateAdresseAnredeLang.ParameterName = "@anredelang"
        '
        'dbpUpdateAdresseName
        '
        Me.dbpUpdateAdresseName.ParameterName = "@name"
        '
        'dbpUpdateAdresseZusatz
        '
        Me.dbpUpdateAdresseZusatz.ParameterName = "@zusatz"
        '
        'dbpUpdateAdresseStrasse
        '
        Me.dbpUpdateAdresseStrasse.ParameterName = "@strasse"
        '
        'dbpUpdateAdresseLand
        '
        Me.dbpUpdateAdresseLand.ParameterName = "@land"
        '
        'dbpUpdateAdressePlz
        '
        Me.dbpUpdateAdressePlz.ParameterName = "@plz"
        '
        'dbpUpdateAdresseOrt
        '
        Me.dbpUpdateAdresseOrt.ParameterName = "@ort"
        '
        'dbpUpdateAdresseTelefon
        '
        Me.dbpUpdateAdresseTelefon.ParameterName = "@telefon"
        '
        'dbpUpdateAdresseFirma
        '
        Me.dbpUpdateAdresseFirma.ParameterName = "@firma"
        '
        'dbpUpdateAdresseMobil
        '
        Me.dbpUpdateAdresseMobil.ParameterName = "@mobil"
        '
        'dbpUpdateAdresseFax
        '
        Me.dbpUpdateAdresseFax.ParameterName = "@fax"
        '
        'dbpUpdateAdresseEmail
        '
        Me.dbpUpdateAdresseEmail.ParameterName = "@email"
        '
        'dbpUpdateAdresseWeb
        '
        Me.dbpUpdateAdresseWeb.ParameterName = "@web"
        '
        'dbpUpdateAdresseText
        '
        Me.dbpUpdateAdresseText.ParameterName = "@text"
        '
        'plzMitarbeiter
        '
        Me.plzMitarbeiter.Land = "D"
        '
        'dbpMandantBenKurz
        '
        Me.dbpMandantBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpMandantAnmZeit
        '
        Me.dbpMandantAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpMandantAnmZeit.ParameterName = "@anm_zeit"
        '
        'setArbeitszeitColor
        '
        Me.setArbeitszeitColor.DefaultValue = "Beige"
        Me.setArbeitszeitColor.Group = "MitarbeiterPlanStatusColor"
        Me.setArbeitszeitColor.SettingName = "ARBEITSZEIT"
        '
        'setPauseColor
        '
        Me.setPauseColor.DefaultValue = "Gold"
        Me.setPauseColor.Group = "MitarbeiterPlanStatusColor"
        Me.setPauseColor.SettingName = "PAUSE"
        '
        'setBereitschaftColor
        '
        Me.setBereitschaftColor.DefaultValue = "Khaki"
        Me.setBereitschaftColor.Group = "MitarbeiterPlanStatusColor"
        Me.setBereitschaftColor.SettingName = "BEREITSCHAFT"
        '
        'setAbwesendColor
        '
        Me.setAbwesendColor.DefaultValue = "DarkKhaki"
        Me.setAbwesendColor.Group = "MitarbeiterPlanStatusColor"
        Me.setAbwesendColor.SettingName = "ABWESEND"
        '
        'setGeschlossenColor
        '
        Me.setGeschlossenColor.DefaultValue = "Gray"
        Me.setGeschlossenColor.Group = "PraxisPlanStatusColor"
        Me.setGeschlossenColor.SettingName = "GESCHLOSSEN"
        '
        'dbcLoadPlan
        '
        Me.dbcLoadPlan.CommandText = "PRC_FILL_PLAN_RESSOURCE"
        Me.dbcLoadPlan.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLoadPlan.HasResult = False
        Me.dbcLoadPlan.Name = "dbcLoadPlan"
        Me.dbcLoadPlan.Parameters.Add(Me.dbpLoadPlanBenKurz)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpLoadPlanAnmZeit)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpLoadPlanBeginn)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpLoadPlanEnde)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpLoadPlanMitId)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpLoadPlanRauId)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpLoadPlanGerId)
        Me.dbcLoadPlan.PrimaryKey = "PLA_ID"
        Me.dbcLoadPlan.TableName = "ST_PLAN"
        Me.dbcLoadPlan.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadPlanBenKurz
        '
        Me.dbpLoadPlanBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpLoadPlanAnmZeit
        '
        Me.dbpLoadPlanAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLoadPlanAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpLoadPlanBeginn
        '
        Me.dbpLoadPlanBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpLoadPlanBeginn.ParameterName = "@beginn"
        '
        'dbpLoadPlanEnde
        '
        Me.dbpLoadPlanEnde.DbType = System.Data.DbType.DateTime
        Me.dbpLoadPlanEnde.ParameterName = "@ende"
        '
        'dbpLoadPlanMitId
        '
        Me.dbpLoadPlanMitId.DbType = System.Data.DbType.Int32
        Me.dbpLoadPlanMitId.ParameterName = "@mit_id"
        '
        'dbpLoadPlanRauId
        '
        Me.dbpLoadPlanRauId.DbType = System.Data.DbType.Int32
        Me.dbpLoadPlanRauId.ParameterName = "@rau_id"
        '
        'dbpLoadPlanGerId
        '
        Me.dbpLoadPlanGerId.DbType = System.Data.DbType.Int32
        Me.dbpLoadPlanGerId.ParameterName = "@ger_id"
        '
        'dbpMandantPlanBenKurz
        '
        Me.dbpMandantPlanBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpMandantPlanAnmZeit
        '
        Me.dbpMandantPlanAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpMandantPlanAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbcClearPlan
        '
        Me.dbcClearPlan.CommandText = "PRC_CLEAR_PLAN"
        Me.dbcClearPlan.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcClearPlan.HasResult = False
        Me.dbcClearPlan.Name = "dbcClearPlan"
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanBenKurz)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanAnmZeit)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanTyp)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanBeginn)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanEnde)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanMitId)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanRauId)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanGerId)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanPatId)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanTimestamp)
        Me.dbcClearPlan.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpClearPlanBenKurz
        '
        Me.dbpClearPlanBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpClearPlanAnmZeit
        '
        Me.dbpClearPlanAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpClearPlanAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpClearPlanTyp
        '
        Me.dbpClearPlanTyp.DbType = System.Data.DbType.Int32
        Me.dbpClearPlanTyp.ParameterName = "@typ"
        Me.dbpClearPlanTyp.Value = "1"
        '
        'dbpClearPlanBeginn
        '
        Me.dbpClearPlanBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpClearPlanBeginn.ParameterName = "@beginn"
        '
        'dbpClearPlanEnde
        '
        Me.dbpClearPlanEnde.DbType = System.Data.DbType.DateTime
        Me.dbpClearPlanEnde.ParameterName = "@ende"
        '
        'dbpClearPlanMitId
        '
        Me.dbpClearPlanMitId.DbType = System.Data.DbType.Int32
        Me.dbpClearPlanMitId.ParameterName = "@mit_id"
        '
        'dbpClearPlanRauId
        '
        Me.dbpClearPlanRauId.DbType = System.Data.DbType.Int32
        Me.dbpClearPlanRauId.ParameterName = "@rau_id"
        '
        'dbpClearPlanGerId
        '
        Me.dbpClearPlanGerId.DbType = System.Data.DbType.Int32
        Me.dbpClearPlanGerId.ParameterName = "@ger_id"
        '
        'dbpClearPlanPatId
        '
        Me.dbpClearPlanPatId.DbType = System.Data.DbType.Int32
        Me.dbpClearPlanPatId.ParameterName = "@pat_id"
        '
        'dbpClearPlanTimestamp
        '
        Me.dbpClearPlanTimestamp.DbType = System.Data.DbType.DateTime
        Me.dbpClearPlanTimestamp.ParameterName = "@timestamp"
        '
        'dbcInsertPlan
        '
        Me.dbcInsertPlan.CommandText = "PRC_INSERT_PLAN"
        Me.dbcInsertPlan.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertPlan.HasResult = False
        Me.dbcInsertPlan.Name = "dbcInsertPlan"
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanBenKurz)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanAnmZeit)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanTyp)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanWochentag)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanBeginn)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanEnde)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanMitId)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanRauId)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanGerId)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanPatId)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanWert)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanStatus)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanGuid)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanTimestamp)
        Me.dbcInsertPlan.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertPlanBenKurz
        '
        Me.dbpInsertPlanBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertPlanAnmZeit
        '
        Me.dbpInsertPlanAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPlanAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertPlanTyp
        '
        Me.dbpInsertPlanTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertPlanTyp.ParameterName = "@typ"
        Me.dbpInsertPlanTyp.Value = "1"
        '
        'dbpInsertPlanWochentag
        '
        Me.dbpInsertPlanWochentag.DbType = System.Data.DbType.Int32
        Me.dbpInsertPlanWochentag.ParameterName = "@wochentag"
        '
        'dbpInsertPlanBeginn
        '
        Me.dbpInsertPlanBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPlanBeginn.ParameterName = "@beginn"
        '
        'dbpInsertPlanEnde
        '
        Me.dbpInsertPlanEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPlanEnde.ParameterName = "@ende"
        '
        'dbpInsertPlanMitId
        '
        Me.dbpInsertPlanMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertPlanMitId.ParameterName = "@mit_id"
        '
        'dbpInsertPlanRauId
        '
        Me.dbpInsertPlanRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertPlanRauId.ParameterName = "@rau_id"
        '
        'dbpInsertPlanGerId
        '
        Me.dbpInsertPlanGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertPlanGerId.ParameterName = "@ger_id"
        '
        'dbpInsertPlanPatId
        '
        Me.dbpInsertPlanPatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertPlanPatId.ParameterName = "@pat_id"
        '
        'dbpInsertPlanWert
        '
        Me.dbpInsertPlanWert.DbType = System.Data.DbType.Int32
        Me.dbpInsertPlanWert.ParameterName = "@wert"
        '
        'dbpInsertPlanStatus
        '
        Me.dbpInsertPlanStatus.ParameterName = "@status"
        '
        'dbpInsertPlanGuid
        '
        Me.dbpInsertPlanGuid.DbType = System.Data.DbType.Guid
        Me.dbpInsertPlanGuid.ParameterName = "@guid"
        '
        'dbpInsertPlanTimestamp
        '
        Me.dbpInsertPlanTimestamp.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPlanTimestamp.ParameterName = "@timestamp"
        '
        'dbcMandantPlan
        '
        Me.dbcMandantPlan.CommandText = "PRC_FILL_PLAN"
        Me.dbcMandantPlan.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcMandantPlan.HasResult = False
        Me.dbcMandantPlan.Name = "dbcMandantPlan"
        Me.dbcMandantPlan.Parameters.Add(Me.dbpMandantPlanBenKurz)
        Me.dbcMandantPlan.Parameters.Add(Me.dbpMandantPlanAnmZeit)
        Me.dbcMandantPlan.Parameters.Add(Me.dbpMandantPlanWert)
        Me.dbcMandantPlan.PrimaryKey = "PLA_ID"
        Me.dbcMandantPlan.TableName = "ST_PLAN"
        Me.dbcMandantPlan.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpMandantPlanWert
        '
        Me.dbpMandantPlanWert.DbType = System.Data.DbType.Int32
        Me.dbpMandantPlanWert.ParameterName = "@wert"
        '
        'dbcBerufsgruppe
        '
        Me.dbcBerufsgruppe.CommandText = "PRC_FILL_BERUFSGRUPPE_MITARBEITER"
        Me.dbcBerufsgruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcBerufsgruppe.HasResult = False
        Me.dbcBerufsgruppe.Name = "dbcBerufsgruppe"
        Me.dbcBerufsgruppe.Parameters.Add(Me.dbpBerufsgruppeBenKurz)
        Me.dbcBerufsgruppe.Parameters.Add(Me.dbpBerufsgruppeAnmZeit)
        Me.dbcBerufsgruppe.Parameters.Add(Me.dbpBerufsgruppeMitId)
        Me.dbcBerufsgruppe.PrimaryKey = "BER_ID"
        Me.dbcBerufsgruppe.TableName = "ST_BERUFSGRUPPE"
        Me.dbcBerufsgruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpBerufsgruppeBenKurz
        '
        Me.dbpBerufsgruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpBerufsgruppeAnmZeit
        '
        Me.dbpBerufsgruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpBerufsgruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpBerufsgruppeMitId
        '
        Me.dbpBerufsgruppeMitId.DbType = System.Data.DbType.Int32
        Me.dbpBerufsgruppeMitId.ParameterName = "@mit_id"
        '
        'dtsBerufsgruppe
        '
        Me.dtsBerufsgruppe.IndexMember = "BER_ID"
        Me.dtsBerufsgruppe.IndexValue = Nothing
        Me.dtsBerufsgruppe.Name = "dtsBerufsgruppe"
        '
        'dbcQualifikation
        '
        Me.dbcQualifikation.CommandText = "PRC_FILL_QUALIFIKATION_MITARBEITER"
        Me.dbcQualifikation.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcQualifikation.HasResult = False
        Me.dbcQualifikation.Name = "dbcQualifikation"
        Me.dbcQualifikation.Parameters.Add(Me.dbpQualifikationBenKurz)
        Me.dbcQualifikation.Parameters.Add(Me.dbpQualifikationAnmZeit)
        Me.dbcQualifikation.Parameters.Add(Me.dbpQualifikationMitId)
        Me.dbcQualifikation.PrimaryKey = "QUA_ID"
        Me.dbcQualifikation.TableName = "ST_QUALIFIKATION"
        Me.dbcQualifikation.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpQualifikationBenKurz
        '
        Me.dbpQualifikationBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpQualifikationAnmZeit
        '
        Me.dbpQualifikationAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpQualifikationAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpQualifikationMitId
        '
        Me.dbpQualifikationMitId.DbType = System.Data.DbType.Int32
        Me.dbpQualifikationMitId.ParameterName = "@mit_id"
        '
        'dtsQualifikation
        '
        Me.dtsQualifikation.IndexMember = "QUA_ID"
        Me.dtsQualifikation.IndexValue = Nothing
        Me.dtsQualifikation.Name = "dtsQualifikation"
        '
        'dbcClear
        '
        Me.dbcClear.CommandText = "PRC_CLEAR_MITARBEITER"
        Me.dbcClear.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcClear.HasResult = False
        Me.dbcClear.Name = "dbcClear"
        Me.dbcClear.Parameters.Add(Me.dbpClearBenKurz)
        Me.dbcClear.Parameters.Add(Me.dbpClearAnmZeit)
        Me.dbcClear.Parameters.Add(Me.dbpClearId)
        Me.dbcClear.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpClearBenKurz
        '
        Me.dbpClearBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpClearAnmZeit
        '
        Me.dbpClearAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpClearAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpClearId
        '
        Me.dbpClearId.DbType = System.Data.DbType.Int32
        Me.dbpClearId.ParameterName = "@id"
        '
        'dbcInsertBerufsgruppe
        '
        Me.dbcInsertBerufsgruppe.CommandText = "PRC_INSERT_MITARBEITER_BERUFSGRUPPE"
        Me.dbcInsertBerufsgruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertBerufsgruppe.HasResult = False
        Me.dbcInsertBerufsgruppe.Name = "dbcInsertBerufsgruppe"
        Me.dbcInsertBerufsgruppe.Parameters.Add(Me.dbpInsertBerufsgruppeBenKurz)
        Me.dbcInsertBerufsgruppe.Parameters.Add(Me.dbpInsertBerufsgruppeAnmZeit)
        Me.dbcInsertBerufsgruppe.Parameters.Add(Me.dbpInsertBerufsgruppeMitId)
        Me.dbcInsertBerufsgruppe.Parameters.Add(Me.dbpInsertBerufsgruppeBerId)
        Me.dbcInsertBerufsgruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertBerufsgruppeBenKurz
        '
        Me.dbpInsertBerufsgruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertBerufsgruppeAnmZeit
        '
        Me.dbpInsertBerufsgruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertBerufsgruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertBerufsgruppeMitId
        '
        Me.dbpInsertBerufsgruppeMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertBerufsgruppeMitId.ParameterName = "@mit_id"
        '
        'dbpInsertBerufsgruppeBerId
        '
        Me.dbpInsertBerufsgruppeBerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertBerufsgruppeBerId.ParameterName = "@ber_id"
        '
        'dbcInsertQualifikation
        '
        Me.dbcInsertQualifikation.CommandText = "PRC_INSERT_MITARBEITER_QUALIFIKATION"
        Me.dbcInsertQualifikation.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertQualifikation.HasResult = False
        Me.dbcInsertQualifikation.Name = "dbcInsertQualifikation"
        Me.dbcInsertQualifikation.Parameters.Add(Me.dbpInsertQualifikationBenKurz)
        Me.dbcInsertQualifikation.Parameters.Add(Me.dbpInsertQualifikationAnmZeit)
        Me.dbcInsertQualifikation.Parameters.Add(Me.dbpInsertQualifikationMitId)
        Me.dbcInsertQualifikation.Parameters.Add(Me.dbpInsertQualifikationQuaId)
        Me.dbcInsertQualifikation.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertQualifikationBenKurz
        '
        Me.dbpInsertQualifikationBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertQualifikationAnmZeit
        '
        Me.dbpInsertQualifikationAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertQualifikationAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertQualifikationMitId
        '
        Me.dbpInsertQualifikationMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertQualifikationMitId.ParameterName = "@mit_id"
        '
        'dbpInsertQualifikationQuaId
        '
        Me.dbpInsertQualifikationQuaId.DbType = System.Data.DbType.Int32
        Me.dbpInsertQualifikationQuaId.ParameterName = "@qua_id"
        '
        'dbcInitZeitraum
        '
        Me.dbcInitZeitraum.CommandText = "PRC_INIT_MITARBEITER_ZEITRAUM"
        Me.dbcInitZeitraum.CommandTimeout = 0
        Me.dbcInitZeitraum.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInitZeitraum.HasResult = False
        Me.dbcInitZeitraum.Name = "dbcInitZeitraum"
        Me.dbcInitZeitraum.Parameters.Add(Me.dbpInitZeitraumMitId)
        Me.dbcInitZeitraum.Parameters.Add(Me.dbpInitZeitraumBeginn)
        Me.dbcInitZeitraum.Parameters.Add(Me.dbpInitZeitraumEnde)
        Me.dbcInitZeitraum.Parameters.Add(Me.dbpInitZeitraumHorizont)
        Me.dbcInitZeitraum.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInitZeitraumMitId
        '
        Me.dbpInitZeitraumMitId.DbType = System.Data.DbType.Int32
        Me.dbpInitZeitraumMitId.ParameterName = "@mit_id"
        '
        'dbpInitZeitraumBeginn
        '
        Me.dbpInitZeitraumBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInitZeitraumBeginn.ParameterName = "@beginn"
        '
        'dbpInitZeitraumEnde
        '
        Me.dbpInitZeitraumEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInitZeitraumEnde.ParameterName = "@ende"
        '
        'dbpInitZeitraumHorizont
        '
        Me.dbpInitZeitraumHorizont.DbType = System.Data.DbType.Int32
        Me.dbpInitZeitraumHorizont.ParameterName = "@horizont"
        '
        'dbcInitZeit
        '
        Me.dbcInitZeit.CommandText = "PRC_INIT_MITARBEITER_ZEIT"
        Me.dbcInitZeit.CommandTimeout = 0
        Me.dbcInitZeit.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInitZeit.HasResult = False
        Me.dbcInitZeit.Name = "dbcInitZeit"
        Me.dbcInitZeit.Parameters.Add(Me.dbpInitZeitMitId)
        Me.dbcInitZeit.Parameters.Add(Me.dbpInitZeitEnde)
        Me.dbcInitZeit.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInitZeitMitId
        '
        Me.dbpInitZeitMitId.DbType = System.Data.DbType.Int32
        Me.dbpInitZeitMitId.ParameterName = "@mit_id"
        '
        'dbpInitZeitEnde
        '
        Me.dbpInitZeitEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInitZeitEnde.ParameterName = "@ende"
        '
        'setHorizont
        '
        Me.setHorizont.DefaultValue = "42"
        Me.setHorizont.Group = "Global"
        Me.setHorizont.SettingName = "TerminHorizont"
        '
        'setInit
        '
        Me.setInit.DefaultValue = "True"
        Me.setInit.Group = "Global"
        Me.setInit.SettingName = "Init"
        '
        'dbcCheck
        '
        Me.dbcCheck.CommandText = "PRC_CHECK_MITARBEITER"
        Me.dbcCheck.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheck.HasResult = False
        Me.dbcCheck.Name = "dbcCheck"
        Me.dbcCheck.Parameters.Add(Me.dbpCheckBenKurz)
        Me.dbcCheck.Parameters.Add(Me.dbpCheckAnmZeit)
        Me.dbcCheck.Parameters.Add(Me.dbpCheckId)
        Me.dbcCheck.ShowErrors = False
        Me.dbcCheck.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckBenKurz
        '
        Me.dbpCheckBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCheckAnmZeit
        '
        Me.dbpCheckAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCheckAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCheckId
        '
        Me.dbpCheckId.DbType = System.Data.DbType.Int32
        Me.dbpCheckId.ParameterName = "@id"
        '
        'dbcDeleteKalender
        '
        Me.dbcDeleteKalender.CommandText = "PRC_DELETE_KALENDER"
        Me.dbcDeleteKalender.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDeleteKalender.HasResult = False
        Me.dbcDeleteKalender.Name = "dbcDeleteKalender"
        Me.dbcDeleteKalender.Parameters.Add(Me.dbpDeleteKalenderBenKurz)
        Me.dbcDeleteKalender.Parameters.Add(Me.dbpDeleteKalenderAnmZeit)
        Me.dbcDeleteKalender.Parameters.Add(Me.dbpDeleteKalenderMitId)
        Me.dbcDeleteKalender.Parameters.Add(Me.dbpDeleteKalenderRauId)
        Me.dbcDeleteKalender.Parameters.Add(Me.dbpDeleteKalenderGerId)
        Me.dbcDeleteKalender.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpDeleteKalenderBenKurz
        '
        Me.dbpDeleteKalenderBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpDeleteKalenderAnmZeit
        '
        Me.dbpDeleteKalenderAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteKalenderAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpDeleteKalenderMitId
        '
        Me.dbpDeleteKalenderMitId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteKalenderMitId.ParameterName = "@mit_id"
        '
        'dbpDeleteKalenderRauId
        '
        Me.dbpDeleteKalenderRauId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteKalenderRauId.ParameterName = "@rau_id"
        '
        'dbpDeleteKalenderGerId
        '
        Me.dbpDeleteKalenderGerId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteKalenderGerId.ParameterName = "@ger_id"
        '
        'setEnde
        '
        Me.setEnde.DefaultValue = "01.01.1900 20:00:00"
        Me.setEnde.Group = "Global"
        Me.setEnde.SettingName = "Ende"
        '
        'setTakt
        '
        Me.setTakt.DefaultValue = "15"
        Me.setTakt.Group = "Global"
        Me.setTakt.SettingName = "Takt"
        '
        'setBeginn
        '
        Me.setBeginn.DefaultValue = "01.01.1900 07:00:00"
        Me.setBeginn.Group = "Global"
        Me.setBeginn.SettingName = "Beginn"
        '
        'setSchichtwechsel
        '
        Me.setSchichtwechsel.DefaultValue = "False"
        Me.setSchichtwechsel.Group = "Global"
        Me.setSchichtwechsel.SettingName = "Schichtwechsel"
        '
        'btnSchichtwechsel
        '
        Me.btnSchichtwechsel.Enabled = False
        Me.btnSchichtwechsel.ImageIndex = 3
        Me.btnSchichtwechsel.Text = "Schicht&wechsel"
        Me.btnSchichtwechsel.ToolTipText = "Schichtwechsel"
        '
        'dbcCheckLeistung
        '
        Me.dbcCheckLeistung.CommandText = "PRC_CHECK_LEISTUNG_MITARBEITER"
        Me.dbcCheckLeistung.CommandTimeout = 0
        Me.dbcCheckLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheckLeistung.HasResult = False
        Me.dbcCheckLeistung.Name = "dbcCheckLeistung"
        Me.dbcCheckLeistung.Parameters.Add(Me.dbpCheckLeistungAnmId)
        Me.dbcCheckLeistung.Parameters.Add(Me.dbpCheckLeistungLeiId)
        Me.dbcCheckLeistung.Parameters.Add(Me.dbpCheckLeistungCreate)
        Me.dbcCheckLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckLeistungAnmId
        '
        Me.dbpCheckLeistungAnmId.DbType = System.Data.DbType.Int32
        Me.dbpCheckLeistungAnmId.ParameterName = "@anm_id"
        '
        'dbpCheckLeistungLeiId
        '
        Me.dbpCheckLeistungLeiId.DbType = System.Data.DbType.Int32
        Me.dbpCheckLeistungLeiId.ParameterName = "@lei_id"
        '
        'dbpCheckLeistungCreate
        '
        Me.dbpCheckLeistungCreate.DbType = System.Data.DbType.Boolean
        Me.dbpCheckLeistungCreate.ParameterName = "@create"
        '
        'dtsUrlaubsdaten
        '
        Me.dtsUrlaubsdaten.IndexMember = "MUR_ID"
        Me.dtsUrlaubsdaten.IndexValue = Nothing
        Me.dtsUrlaubsdaten.Name = "dtsUrlaubsdaten"
        Me.dtsUrlaubsdaten.OrderMember = "MUR_JAHR"
        '
        'dtsUrlaubstermine
        '
        Me.dtsUrlaubstermine.IndexMember = "URT_ID"
        Me.dtsUrlaubstermine.IndexValue = Nothing
        Me.dtsUrlaubstermine.Name = "dtsUrlaubstermine"
        Me.dtsUrlaubstermine.OrderMember = "URT_VON"
        '
        'dbcUrlaubsdaten
        '
        Me.dbcUrlaubsdaten.CommandText = ""
        Me.dbcUrlaubsdaten.CommandTimeout = 0
        Me.dbcUrlaubsdaten.Name = "dbcUrlaubsdaten"
        Me.dbcUrlaubsdaten.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUrlaubstermineMitId
        '
        Me.dbpUrlaubstermineMitId.DbType = System.Data.DbType.Int32
        Me.dbpUrlaubstermineMitId.ParameterName = "@mit_id"
        '
        'dbpUrlaubstermineJahr
        '
        Me.dbpUrlaubstermineJahr.DbType = System.Data.DbType.Int32
        Me.dbpUrlaubstermineJahr.ParameterName = "@jahr"
        '
        'dbpUrlaubstermineAlleTermine
        '
        Me.dbpUrlaubstermineAlleTermine.DbType = System.Data.DbType.Boolean
        Me.dbpUrlaubstermineAlleTermine.ParameterName = "@alle_termine"
        Me.dbpUrlaubstermineAlleTermine.Value = "False"
        '
        'dbpUrlaubstermineAlsBuchungsjahr
        '
        Me.dbpUrlaubstermineAlsBuchungsjahr.DbType = System.Data.DbType.Boolean
        Me.dbpUrlaubstermineAlsBuchungsjahr.ParameterName = "@als_buchungsjahr"
        '
        'set5in2
        '
        Me.set5in2.DefaultValue = "False"
        Me.set5in2.Group = "Global"
        Me.set5in2.SettingName = "5in2"
        '
        'MitarbeiterDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(670, 389)
        Me.Controls.Add(Me.panData)
        Me.Dirty = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(678, 416)
        Me.Name = "MitarbeiterDialog"
        Me.Text = "Mitarbeiter"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.tabData.ResumeLayout(False)
        Me.tabAllgemein.ResumeLayout(False)
        Me.panAllgemein.ResumeLayout(False)
        Me.panAllgemeinRight.ResumeLayout(False)
        Me.panAllgemeinRight.PerformLayout()
        Me.panAllgemeinLeft.ResumeLayout(False)
        Me.tabAdresse.ResumeLayout(False)
        Me.panAdresse.ResumeLayout(False)
        Me.panAdresseRight.ResumeLayout(False)
        Me.panAdresseRight.PerformLayout()
        Me.panAdresseLeft.ResumeLayout(False)
        Me.tabArbeitszeit.ResumeLayout(False)
        Me.panArbeitszeitBottom.ResumeLayout(False)
        CType(Me.grpSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSettings.ResumeLayout(False)
        Me.panArbeitszeitTop2.ResumeLayout(False)
        Me.panZeitContainer.ResumeLayout(False)
        Me.panArbeitszeitTop1.ResumeLayout(False)
        Me.panArbeitszeitRight.ResumeLayout(False)
        Me.panArbeitszeitRight.PerformLayout()
        Me.panArbeitszeitLeft.ResumeLayout(False)
        Me.tabBerufsgruppe.ResumeLayout(False)
        Me.panBerufsgruppeRight.ResumeLayout(False)
        CType(Me.grdQualifikation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBerufsgruppeLeft.ResumeLayout(False)
        CType(Me.grdBerufsgruppe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUrlaub.ResumeLayout(False)
        Me.panUrlaubRight.ResumeLayout(False)
        Me.panUrlaubRight3.ResumeLayout(False)
        CType(Me.grdUrlaubstermine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panUrlaubRight2.ResumeLayout(False)
        Me.panUrlaubRight1.ResumeLayout(False)
        CType(Me.grdUrlaubsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panUrlaubLeft.ResumeLayout(False)
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
