Partial Public Class PatientDialog
	Inherits Priderex.Control.DialogBase

	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PatientDialog))
		Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout4 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout5 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout6 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout7 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout8 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout9 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout10 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout11 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout12 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Dim GridEXLayout13 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Me.tabData = New Priderex.Control.TabControlBase()
		Me.tabAllgemein = New System.Windows.Forms.TabPage()
		Me.panAllgemein = New Priderex.Control.PanelBase()
		Me.panAllgemeinRight = New Priderex.Control.PanelBase()
		Me.lblKategorie = New System.Windows.Forms.Label()
		Me.chkSmsGruppe = New Priderex.Control.CheckBoxBase()
		Me.chkSmsEinzel = New Priderex.Control.CheckBoxBase()
		Me.cboKategorie = New Priderex.Control.DbMultiColumnCombo()
		Me.dbcKategorie = New Priderex.Common.DbCommand()
		Me.dbpKategorieBenKurz = New Priderex.Common.DbParameter()
		Me.dbpKategorieAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpKategorieDeleted = New Priderex.Common.DbParameter()
		Me.dbpKategorieIK = New Priderex.Common.DbParameter()
		Me.cboTarif = New Priderex.Control.DbMultiColumnCombo()
		Me.dbcTarif = New Priderex.Common.DbCommand()
		Me.dbpTarifBenKurz = New Priderex.Common.DbParameter()
		Me.dbpTarifAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpTarifDeleted = New Priderex.Common.DbParameter()
		Me.dbpTarifIK = New Priderex.Common.DbParameter()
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
		Me.txtNummer = New Priderex.Control.TextBoxBase()
		Me.panAllgemeinLeft = New System.Windows.Forms.Panel()
		Me.lblSms = New System.Windows.Forms.Label()
		Me.lblTarif = New System.Windows.Forms.Label()
		Me.lblMobil = New System.Windows.Forms.Label()
		Me.lblTelefon = New System.Windows.Forms.Label()
		Me.lblTitel = New System.Windows.Forms.Label()
		Me.lblGeburtsdatum = New System.Windows.Forms.Label()
		Me.lblVorname = New System.Windows.Forms.Label()
		Me.lblText = New System.Windows.Forms.Label()
		Me.lblNachname = New System.Windows.Forms.Label()
		Me.lblNummer = New System.Windows.Forms.Label()
		Me.panMandant = New Priderex.Control.PanelBase()
		Me.panMandantRight = New Priderex.Control.PanelBase()
		Me.cboMandant = New Priderex.Control.DbMultiColumnCombo()
		Me.dbcMandant = New Priderex.Common.DbCommand()
		Me.dbpMandantDeleted = New Priderex.Common.DbParameter()
		Me.dbpMandantInactive = New Priderex.Common.DbParameter()
		Me.panMandantLeft = New Priderex.Control.PanelBase()
		Me.lblMandant = New System.Windows.Forms.Label()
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
		Me.tabVersicherung = New System.Windows.Forms.TabPage()
		Me.panVersicherung = New Priderex.Control.PanelBase()
		Me.panVersicherungRight = New Priderex.Control.PanelBase()
		Me.txtVersichertenstatus = New Priderex.Control.TextBoxBase()
		Me.txtKasseName = New Priderex.Control.TextBoxBase()
		Me.txtKasseIK = New Priderex.Control.TextBoxBase()
		Me.txtVersichertennummer = New Priderex.Control.TextBoxBase()
		Me.panVersicherungLeft = New System.Windows.Forms.Panel()
		Me.lblVersichertenstatus = New System.Windows.Forms.Label()
		Me.lblKasseName = New System.Windows.Forms.Label()
		Me.lblKasseIK = New System.Windows.Forms.Label()
		Me.lblVersichertennummer = New System.Windows.Forms.Label()
		Me.tabTermine = New System.Windows.Forms.TabPage()
		Me.panTermin = New System.Windows.Forms.Panel()
		Me.btnTerminGoto = New System.Windows.Forms.Button()
		Me.btnTerminChange = New System.Windows.Forms.Button()
		Me.btnTerminDelete = New System.Windows.Forms.Button()
		Me.grdTermin = New Priderex.Control.GridExBase()
		Me.menTermin = New System.Windows.Forms.ContextMenu()
		Me.menTerminChange = New System.Windows.Forms.MenuItem()
		Me.menTerminDelete = New System.Windows.Forms.MenuItem()
		Me.menTerminGoto = New System.Windows.Forms.MenuItem()
		Me.tabWarteliste = New System.Windows.Forms.TabPage()
		Me.panWarteliste = New System.Windows.Forms.Panel()
		Me.btnWartelisteChange = New System.Windows.Forms.Button()
		Me.grdWarteliste = New Priderex.Control.GridExBase()
		Me.menWarteliste = New System.Windows.Forms.ContextMenu()
		Me.menWartelisteChange = New System.Windows.Forms.MenuItem()
		Me.tabGruppen = New System.Windows.Forms.TabPage()
		Me.grdGruppen = New Priderex.Control.GridExBase()
		Me.tabMandanten = New System.Windows.Forms.TabPage()
		Me.grdMandant = New Priderex.Control.GridExBase()
		Me.tabDubletten = New System.Windows.Forms.TabPage()
		Me.PanelBase2 = New Priderex.Control.PanelBase()
		Me.btnJoin = New System.Windows.Forms.Button()
		Me.btnEntfernen = New System.Windows.Forms.Button()
		Me.btnAddPatient = New System.Windows.Forms.Button()
		Me.grdDubletten = New Priderex.Control.GridExBase()
		Me.panData = New Priderex.Control.PanelBase()
		Me.dbcLoad = New Priderex.Common.DbCommand()
		Me.dbpLoadId = New Priderex.Common.DbParameter()
		Me.dtsPatient = New Priderex.Common.DbDataSet()
		Me.dbcUpdate = New Priderex.Common.DbCommand()
		Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
		Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpUpdateId = New Priderex.Common.DbParameter()
		Me.dbpUpdateNummer = New Priderex.Common.DbParameter()
		Me.dbpUpdateNachname = New Priderex.Common.DbParameter()
		Me.dbpUpdateVorname = New Priderex.Common.DbParameter()
		Me.dbpUpdateGeburtsdatum = New Priderex.Common.DbParameter()
		Me.dbpUpdateGeschlecht = New Priderex.Common.DbParameter()
		Me.dbpUpdateTitel = New Priderex.Common.DbParameter()
		Me.dbpUpdateNamenszusatz = New Priderex.Common.DbParameter()
		Me.dbpUpdateTelefon = New Priderex.Common.DbParameter()
		Me.dbpUpdateKatId = New Priderex.Common.DbParameter()
		Me.dbpUpdateTarId = New Priderex.Common.DbParameter()
		Me.dbpUpdateText = New Priderex.Common.DbParameter()
		Me.dbpUpdateIK = New Priderex.Common.DbParameter()
		Me.dbpUpdateSmsEinzel = New Priderex.Common.DbParameter()
		Me.dbpUpdateSmsGruppe = New Priderex.Common.DbParameter()
		Me.dbpUpdateVNummer = New Priderex.Common.DbParameter()
		Me.dbpUpdateVStatus = New Priderex.Common.DbParameter()
		Me.dbpUpdateKasIK = New Priderex.Common.DbParameter()
		Me.dbpUpdateKasName = New Priderex.Common.DbParameter()
		Me.dbcDelete = New Priderex.Common.DbCommand()
		Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter()
		Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpDeleteTablename = New Priderex.Common.DbParameter()
		Me.dbpDeletePrefix = New Priderex.Common.DbParameter()
		Me.dbpDeleteId = New Priderex.Common.DbParameter()
		Me.dbcAnonymize = New Priderex.Common.DbCommand()
		Me.dbpAnonymizeBenKurz = New Priderex.Common.DbParameter()
		Me.dbpAnonymizeAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpAnonymizeId = New Priderex.Common.DbParameter()
		Me.dbcInsert = New Priderex.Common.DbCommand()
		Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
		Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpInsertNummer = New Priderex.Common.DbParameter()
		Me.dbpInsertNachname = New Priderex.Common.DbParameter()
		Me.dbpInsertVorname = New Priderex.Common.DbParameter()
		Me.dbpInsertGeburtsdatum = New Priderex.Common.DbParameter()
		Me.dbpInsertGeschlecht = New Priderex.Common.DbParameter()
		Me.dbpInsertTitel = New Priderex.Common.DbParameter()
		Me.dbpInsertNamenszusatz = New Priderex.Common.DbParameter()
		Me.dbpInsertTelefon = New Priderex.Common.DbParameter()
		Me.dbpInsertKatId = New Priderex.Common.DbParameter()
		Me.dbpInsertTarId = New Priderex.Common.DbParameter()
		Me.dbpInsertText = New Priderex.Common.DbParameter()
		Me.dbpInsertIK = New Priderex.Common.DbParameter()
		Me.dbpInsertSmsEinzel = New Priderex.Common.DbParameter()
		Me.dbpInsertSmsGruppe = New Priderex.Common.DbParameter()
		Me.dbpInsertVNummer = New Priderex.Common.DbParameter()
		Me.dbpInsertVStatus = New Priderex.Common.DbParameter()
		Me.dbpInsertKasIK = New Priderex.Common.DbParameter()
		Me.dbpInsertKasName = New Priderex.Common.DbParameter()
		Me.dbcGetAdresse = New Priderex.Common.DbCommand()
		Me.dbpGetAdresseBenKurz = New Priderex.Common.DbParameter()
		Me.dbpGetAdresseAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpGetAdressePatId = New Priderex.Common.DbParameter()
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
		Me.dbcTermin = New Priderex.Common.DbCommand()
		Me.dbpTerminBenKurz = New Priderex.Common.DbParameter()
		Me.dbpTerminAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpTerminDeleted = New Priderex.Common.DbParameter()
		Me.dbpTerminPatId = New Priderex.Common.DbParameter()
		Me.dtsTermin = New Priderex.Common.DbDataSet()
		Me.dbcCheck = New Priderex.Common.DbCommand()
		Me.dbpCheckBenKurz = New Priderex.Common.DbParameter()
		Me.dbpCheckAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpCheckId = New Priderex.Common.DbParameter()
		Me.dbcGruppePatient = New Priderex.Common.DbCommand()
		Me.dbpGruppePatientBenKurz = New Priderex.Common.DbParameter()
		Me.dbpGruppePatientAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpGruppePatientPatId = New Priderex.Common.DbParameter()
		Me.dbpGruppePatientGruId = New Priderex.Common.DbParameter()
		Me.dtsGruppePatient = New Priderex.Common.DbDataSet()
		Me.dbcDeleteTerminGruppe = New Priderex.Common.DbCommand()
		Me.dbpDeleteTerminGruppeBenKurz = New Priderex.Common.DbParameter()
		Me.dbpDeleteTerminGruppeAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpDeleteTerminGruppeTerId = New Priderex.Common.DbParameter()
		Me.dbpDeleteTerminGruppePatId = New Priderex.Common.DbParameter()
		Me.dtsPatienten = New Priderex.Common.DbDataSet()
		Me.dbcFillPatienten = New Priderex.Common.DbCommand()
		Me.dbpFillPatientenPatId = New Priderex.Common.DbParameter()
		Me.dbcCheckJoinPatienten = New Priderex.Common.DbCommand()
		Me.dbpCheckJoinPatientPatId = New Priderex.Common.DbParameter()
		Me.dbpCheckJoinPatientDPatId = New Priderex.Common.DbParameter()
		Me.dbcJoinPatient = New Priderex.Common.DbCommand()
		Me.dbpJoinPatientBenKurz = New Priderex.Common.DbParameter()
		Me.dbpJoinPatientAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpJoinPatientPatId = New Priderex.Common.DbParameter()
		Me.dbpJoinPatientDubletteId = New Priderex.Common.DbParameter()
		Me.dbcFillWarteliste = New Priderex.Common.DbCommand()
		Me.dbpFillWartelisteBenKurz = New Priderex.Common.DbParameter()
		Me.dbpFillWartelisteAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpFillWartelisteTerId = New Priderex.Common.DbParameter()
		Me.dbcCreateTerminWarteliste = New Priderex.Common.DbCommand()
		Me.dbpCreateTerminWartelisteBenKurz = New Priderex.Common.DbParameter()
		Me.dbpCreateTerminWartelisteAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpCreateTerminWartelisteTerId = New Priderex.Common.DbParameter()
		Me.dtsWarteliste = New Priderex.Common.DbDataSet()
		Me.dbcWarteliste = New Priderex.Common.DbCommand()
		Me.dbpWartelisteBenKurz = New Priderex.Common.DbParameter()
		Me.dbpWartelisteAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpWartelistePatId = New Priderex.Common.DbParameter()
		Me.plzPatient = New Priderex.TelteVex.Database.DbPlz()
		Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
		Me.setTerminWahrgenommen = New Priderex.TelteVex.Database.DbSetting()
		Me.setTerminAusgefallen = New Priderex.TelteVex.Database.DbSetting()
		Me.setTerminReserviert = New Priderex.TelteVex.Database.DbSetting()
		Me.setTerminFrei = New Priderex.TelteVex.Database.DbSetting()
		Me.setTerminTerminiert = New Priderex.TelteVex.Database.DbSetting()
		Me.setTerminAbgesagt = New Priderex.TelteVex.Database.DbSetting()
		Me.setWartelisteSms = New Priderex.TelteVex.Database.DbSetting()
		Me.setPatientTerminSort = New Priderex.TelteVex.Database.DbSetting()
		Me.setPatientValnotia = New Priderex.TelteVex.Database.DbSetting()
		Me.btnDeactivate = New DotNetWidgets.DotNetToolbarButtonItem()
		Me.btnErweitert = New DotNetWidgets.DotNetToolbarButtonItem()
		Me.dbcFillPatientMandant = New Priderex.Common.DbCommand()
		Me.dbpFillPatientMandantPatId = New Priderex.Common.DbParameter()
		Me.dbpUpdateKategorie = New Priderex.Common.DbParameter()
		Me.dbcTermineZukunft = New Priderex.Common.DbCommand()
		Me.dbpTermineZukunftPatId = New Priderex.Common.DbParameter()
		Me.tabData.SuspendLayout()
		Me.tabAllgemein.SuspendLayout()
		Me.panAllgemein.SuspendLayout()
		Me.panAllgemeinRight.SuspendLayout()
		Me.panAllgemeinLeft.SuspendLayout()
		Me.panMandant.SuspendLayout()
		Me.panMandantRight.SuspendLayout()
		Me.panMandantLeft.SuspendLayout()
		Me.tabAdresse.SuspendLayout()
		Me.panAdresse.SuspendLayout()
		Me.panAdresseRight.SuspendLayout()
		Me.panAdresseLeft.SuspendLayout()
		Me.tabVersicherung.SuspendLayout()
		Me.panVersicherung.SuspendLayout()
		Me.panVersicherungRight.SuspendLayout()
		Me.panVersicherungLeft.SuspendLayout()
		Me.tabTermine.SuspendLayout()
		Me.panTermin.SuspendLayout()
		CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabWarteliste.SuspendLayout()
		Me.panWarteliste.SuspendLayout()
		CType(Me.grdWarteliste, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabGruppen.SuspendLayout()
		CType(Me.grdGruppen, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabMandanten.SuspendLayout()
		CType(Me.grdMandant, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabDubletten.SuspendLayout()
		Me.PanelBase2.SuspendLayout()
		CType(Me.grdDubletten, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.panData.SuspendLayout()
		Me.SuspendLayout()
		'
		'barCommand
		'
		Me.barCommand.Buttons.Add(Me.btnDeactivate)
		Me.barCommand.Buttons.Add(Me.btnErweitert)
		Me.barCommand.Size = New System.Drawing.Size(680, 26)
		Me.barCommand.TabIndex = 0
		'
		'imlCommand
		'
		Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
		Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
		Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
		Me.imlCommand.Images.SetKeyName(3, "Einstellung.ico")
		Me.imlCommand.Images.SetKeyName(4, "Deaktivieren.ico")
		Me.imlCommand.Images.SetKeyName(5, "Aktivieren.ico")
		'
		'tabData
		'
		Me.tabData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tabData.Controls.Add(Me.tabAllgemein)
		Me.tabData.Controls.Add(Me.tabAdresse)
		Me.tabData.Controls.Add(Me.tabVersicherung)
		Me.tabData.Controls.Add(Me.tabTermine)
		Me.tabData.Controls.Add(Me.tabWarteliste)
		Me.tabData.Controls.Add(Me.tabGruppen)
		Me.tabData.Controls.Add(Me.tabMandanten)
		Me.tabData.Controls.Add(Me.tabDubletten)
		Me.tabData.Location = New System.Drawing.Point(0, 0)
		Me.tabData.Name = "tabData"
		Me.tabData.SelectedIndex = 0
		Me.tabData.Size = New System.Drawing.Size(680, 386)
		Me.tabData.TabIndex = 0
		Me.tabData.ValidateName = "Data"
		'
		'tabAllgemein
		'
		Me.tabAllgemein.Controls.Add(Me.panAllgemein)
		Me.tabAllgemein.Controls.Add(Me.panMandant)
		Me.tabAllgemein.Location = New System.Drawing.Point(4, 22)
		Me.tabAllgemein.Name = "tabAllgemein"
		Me.tabAllgemein.Size = New System.Drawing.Size(672, 360)
		Me.tabAllgemein.TabIndex = 0
		Me.tabAllgemein.Text = "Allgemein"
		'
		'panAllgemein
		'
		Me.panAllgemein.Controls.Add(Me.panAllgemeinRight)
		Me.panAllgemein.Controls.Add(Me.panAllgemeinLeft)
		Me.panAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panAllgemein.Location = New System.Drawing.Point(0, 30)
		Me.panAllgemein.Name = "panAllgemein"
		Me.panAllgemein.Size = New System.Drawing.Size(672, 330)
		Me.panAllgemein.TabIndex = 0
		Me.panAllgemein.ValidateName = "Allgemein"
		'
		'panAllgemeinRight
		'
		Me.panAllgemeinRight.Controls.Add(Me.lblKategorie)
		Me.panAllgemeinRight.Controls.Add(Me.chkSmsGruppe)
		Me.panAllgemeinRight.Controls.Add(Me.chkSmsEinzel)
		Me.panAllgemeinRight.Controls.Add(Me.cboKategorie)
		Me.panAllgemeinRight.Controls.Add(Me.cboTarif)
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
		Me.panAllgemeinRight.Controls.Add(Me.txtNummer)
		Me.panAllgemeinRight.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panAllgemeinRight.Location = New System.Drawing.Point(120, 0)
		Me.panAllgemeinRight.Name = "panAllgemeinRight"
		Me.panAllgemeinRight.Size = New System.Drawing.Size(552, 330)
		Me.panAllgemeinRight.TabIndex = 0
		Me.panAllgemeinRight.ValidateName = "AllgemeinRight"
		'
		'lblKategorie
		'
		Me.lblKategorie.Location = New System.Drawing.Point(93, 10)
		Me.lblKategorie.Name = "lblKategorie"
		Me.lblKategorie.Size = New System.Drawing.Size(54, 13)
		Me.lblKategorie.TabIndex = 18
		Me.lblKategorie.Text = "Kategorie"
		'
		'chkSmsGruppe
		'
		Me.chkSmsGruppe.Location = New System.Drawing.Point(116, 219)
		Me.chkSmsGruppe.Name = "chkSmsGruppe"
		Me.chkSmsGruppe.Size = New System.Drawing.Size(108, 16)
		Me.chkSmsGruppe.TabIndex = 15
		Me.chkSmsGruppe.Text = "Gruppentermine"
		'
		'chkSmsEinzel
		'
		Me.chkSmsEinzel.Location = New System.Drawing.Point(10, 219)
		Me.chkSmsEinzel.Name = "chkSmsEinzel"
		Me.chkSmsEinzel.Size = New System.Drawing.Size(100, 16)
		Me.chkSmsEinzel.TabIndex = 14
		Me.chkSmsEinzel.Text = "Einzeltermine"
		'
		'cboKategorie
		'
		Me.cboKategorie.AutoScrollMargin = New System.Drawing.Size(0, 0)
		Me.cboKategorie.AutoScrollMinSize = New System.Drawing.Size(0, 0)
		Me.cboKategorie.Command = Me.dbcKategorie
		Me.cboKategorie.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
		Me.cboKategorie.DataMember = "ST_KATEGORIE"
		GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
		Me.cboKategorie.DesignTimeLayout = GridEXLayout1
		Me.cboKategorie.DisplayMember = "KAT_NAME"
		Me.cboKategorie.DisplayMember1 = "KAT_NAME"
		Me.cboKategorie.Location = New System.Drawing.Point(150, 5)
		Me.cboKategorie.Name = "cboKategorie"
		Me.cboKategorie.Nullable = True
		Me.cboKategorie.SelectedItem = Nothing
		Me.cboKategorie.Size = New System.Drawing.Size(180, 21)
		Me.cboKategorie.TabIndex = 1
		Me.cboKategorie.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
		Me.cboKategorie.ValidateName = "Kategorie"
		Me.cboKategorie.ValueMember = "KAT_ID"
		Me.cboKategorie.ValueMember1 = "KAT_ID"
		'
		'dbcKategorie
		'
		Me.dbcKategorie.CommandText = "PRC_FILL_KATEGORIE"
		Me.dbcKategorie.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcKategorie.HasResult = False
		Me.dbcKategorie.Name = "dbcKategorie"
		Me.dbcKategorie.Parameters.Add(Me.dbpKategorieBenKurz)
		Me.dbcKategorie.Parameters.Add(Me.dbpKategorieAnmZeit)
		Me.dbcKategorie.Parameters.Add(Me.dbpKategorieDeleted)
		Me.dbcKategorie.Parameters.Add(Me.dbpKategorieIK)
		Me.dbcKategorie.PrimaryKey = "KAT_ID"
		Me.dbcKategorie.TableName = "ST_KATEGORIE"
		Me.dbcKategorie.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpKategorieBenKurz
		'
		Me.dbpKategorieBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpKategorieAnmZeit
		'
		Me.dbpKategorieAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpKategorieAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpKategorieDeleted
		'
		Me.dbpKategorieDeleted.DbType = System.Data.DbType.Boolean
		Me.dbpKategorieDeleted.ParameterName = "@deleted"
		'
		'dbpKategorieIK
		'
		Me.dbpKategorieIK.ParameterName = "@ik"
		'
		'cboTarif
		'
		Me.cboTarif.AutoScrollMargin = New System.Drawing.Size(0, 0)
		Me.cboTarif.AutoScrollMinSize = New System.Drawing.Size(0, 0)
		Me.cboTarif.Command = Me.dbcTarif
		Me.cboTarif.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
		Me.cboTarif.DataMember = "ST_TARIF"
		GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
		Me.cboTarif.DesignTimeLayout = GridEXLayout2
		Me.cboTarif.DisplayMember = "DisplayMember"
		Me.cboTarif.DisplayMember1 = "DisplayMember"
		Me.cboTarif.EmptyText = "Kein Tarif vorhanden"
		Me.cboTarif.Enabled = False
		Me.cboTarif.Location = New System.Drawing.Point(10, 246)
		Me.cboTarif.Name = "cboTarif"
		Me.cboTarif.Nullable = True
		Me.cboTarif.NullText = "Bitte wählen Sie einen Tarif aus"
		Me.cboTarif.SelectedItem = Nothing
		Me.cboTarif.Size = New System.Drawing.Size(200, 21)
		Me.cboTarif.TabIndex = 16
		Me.cboTarif.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
		Me.cboTarif.ValidateName = "Tarif"
		Me.cboTarif.ValueMember = "TAR_ID"
		Me.cboTarif.ValueMember1 = "TAR_ID"
		'
		'dbcTarif
		'
		Me.dbcTarif.CommandText = "PRC_FILL_TARIF"
		Me.dbcTarif.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcTarif.HasResult = False
		Me.dbcTarif.Name = "dbcTarif"
		Me.dbcTarif.Parameters.Add(Me.dbpTarifBenKurz)
		Me.dbcTarif.Parameters.Add(Me.dbpTarifAnmZeit)
		Me.dbcTarif.Parameters.Add(Me.dbpTarifDeleted)
		Me.dbcTarif.Parameters.Add(Me.dbpTarifIK)
		Me.dbcTarif.PrimaryKey = "TAR_ID"
		Me.dbcTarif.TableName = "ST_TARIF"
		Me.dbcTarif.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpTarifBenKurz
		'
		Me.dbpTarifBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpTarifAnmZeit
		'
		Me.dbpTarifAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpTarifAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpTarifDeleted
		'
		Me.dbpTarifDeleted.DbType = System.Data.DbType.Boolean
		Me.dbpTarifDeleted.ParameterName = "@deleted"
		Me.dbpTarifDeleted.Value = "False"
		'
		'dbpTarifIK
		'
		Me.dbpTarifIK.ParameterName = "@ik"
		'
		'txtMobil
		'
		Me.txtMobil.Location = New System.Drawing.Point(10, 186)
		Me.txtMobil.MaxLength = 100
		Me.txtMobil.Name = "txtMobil"
		Me.txtMobil.Size = New System.Drawing.Size(120, 20)
		Me.txtMobil.TabIndex = 11
		Me.txtMobil.ValidateName = "Mobil"
		'
		'txtFirma
		'
		Me.txtFirma.Location = New System.Drawing.Point(220, 186)
		Me.txtFirma.MaxLength = 100
		Me.txtFirma.Name = "txtFirma"
		Me.txtFirma.Size = New System.Drawing.Size(110, 20)
		Me.txtFirma.TabIndex = 13
		Me.txtFirma.ValidateName = "Firma"
		'
		'lblFirma
		'
		Me.lblFirma.Location = New System.Drawing.Point(144, 190)
		Me.lblFirma.Name = "lblFirma"
		Me.lblFirma.Size = New System.Drawing.Size(68, 13)
		Me.lblFirma.TabIndex = 12
		Me.lblFirma.Text = "Geschäftlich"
		'
		'txtTelefon
		'
		Me.txtTelefon.BackColor = System.Drawing.SystemColors.Info
		Me.txtTelefon.Location = New System.Drawing.Point(10, 156)
		Me.txtTelefon.MaxLength = 100
		Me.txtTelefon.Name = "txtTelefon"
		Me.txtTelefon.Required = True
		Me.txtTelefon.Size = New System.Drawing.Size(320, 20)
		Me.txtTelefon.TabIndex = 10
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
		GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
		Me.cboNamenszusatz.DesignTimeLayout = GridEXLayout3
		Me.cboNamenszusatz.DisplayMember = "AUS_NAME"
		Me.cboNamenszusatz.DisplayMember1 = "AUS_NAME"
		Me.cboNamenszusatz.Location = New System.Drawing.Point(230, 126)
		Me.cboNamenszusatz.Name = "cboNamenszusatz"
		Me.cboNamenszusatz.Nullable = True
		Me.cboNamenszusatz.SelectedItem = Nothing
		Me.cboNamenszusatz.Size = New System.Drawing.Size(100, 21)
		Me.cboNamenszusatz.TabIndex = 9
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
		Me.lblNamenszusatz.Location = New System.Drawing.Point(144, 130)
		Me.lblNamenszusatz.Name = "lblNamenszusatz"
		Me.lblNamenszusatz.Size = New System.Drawing.Size(80, 13)
		Me.lblNamenszusatz.TabIndex = 8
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
		GridEXLayout4.LayoutString = resources.GetString("GridEXLayout4.LayoutString")
		Me.cboTitel.DesignTimeLayout = GridEXLayout4
		Me.cboTitel.DisplayMember = "AUS_NAME"
		Me.cboTitel.DisplayMember1 = "AUS_NAME"
		Me.cboTitel.Location = New System.Drawing.Point(10, 126)
		Me.cboTitel.Name = "cboTitel"
		Me.cboTitel.Nullable = True
		Me.cboTitel.SelectedItem = Nothing
		Me.cboTitel.Size = New System.Drawing.Size(100, 21)
		Me.cboTitel.TabIndex = 7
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
		GridEXLayout5.LayoutString = resources.GetString("GridEXLayout5.LayoutString")
		Me.cboGeschlecht.DesignTimeLayout = GridEXLayout5
		Me.cboGeschlecht.DisplayMember = "AUS_NAME"
		Me.cboGeschlecht.DisplayMember1 = "AUS_NAME"
		Me.cboGeschlecht.Location = New System.Drawing.Point(230, 96)
		Me.cboGeschlecht.Name = "cboGeschlecht"
		Me.cboGeschlecht.Nullable = True
		Me.cboGeschlecht.SelectedItem = Nothing
		Me.cboGeschlecht.Size = New System.Drawing.Size(100, 21)
		Me.cboGeschlecht.TabIndex = 6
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
		Me.lblGeschlecht.Location = New System.Drawing.Point(144, 100)
		Me.lblGeschlecht.Name = "lblGeschlecht"
		Me.lblGeschlecht.Size = New System.Drawing.Size(66, 13)
		Me.lblGeschlecht.TabIndex = 5
		Me.lblGeschlecht.Text = "Geschlecht"
		'
		'calGeburtsdatum
		'
		Me.calGeburtsdatum.DropDownCalendar.FirstMonth = New Date(2008, 2, 1, 0, 0, 0, 0)
		Me.calGeburtsdatum.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
		Me.calGeburtsdatum.DropDownCalendar.Name = ""
		Me.calGeburtsdatum.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
		Me.calGeburtsdatum.DropDownCalendar.TabIndex = 0
		Me.calGeburtsdatum.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
		Me.calGeburtsdatum.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDownList
		Me.calGeburtsdatum.IsNullDate = True
		Me.calGeburtsdatum.Location = New System.Drawing.Point(10, 96)
		Me.calGeburtsdatum.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
		Me.calGeburtsdatum.MaxValue = New Date(CType(0, Long))
		Me.calGeburtsdatum.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
		Me.calGeburtsdatum.MinValue = New Date(CType(0, Long))
		Me.calGeburtsdatum.Name = "calGeburtsdatum"
		Me.calGeburtsdatum.Nullable = True
		Me.calGeburtsdatum.NullButtonText = "Kein"
		Me.calGeburtsdatum.ShowNullButton = True
		Me.calGeburtsdatum.Size = New System.Drawing.Size(100, 20)
		Me.calGeburtsdatum.TabIndex = 4
		Me.calGeburtsdatum.TodayButtonText = "Heute"
		Me.calGeburtsdatum.ValidateName = "Geburtsdatum"
		Me.calGeburtsdatum.ValueFixed = False
		'
		'txtVorname
		'
		Me.txtVorname.Location = New System.Drawing.Point(10, 66)
		Me.txtVorname.MaxLength = 30
		Me.txtVorname.Name = "txtVorname"
		Me.txtVorname.Size = New System.Drawing.Size(320, 20)
		Me.txtVorname.TabIndex = 3
		Me.txtVorname.ValidateName = "Vorname"
		'
		'txtText
		'
		Me.txtText.Location = New System.Drawing.Point(10, 276)
		Me.txtText.MaxLength = 60000
		Me.txtText.Multiline = True
		Me.txtText.Name = "txtText"
		Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtText.Size = New System.Drawing.Size(320, 44)
		Me.txtText.TabIndex = 17
		Me.txtText.ValidateName = "Text"
		'
		'txtNachname
		'
		Me.txtNachname.BackColor = System.Drawing.SystemColors.Info
		Me.txtNachname.Location = New System.Drawing.Point(10, 36)
		Me.txtNachname.MaxLength = 50
		Me.txtNachname.Name = "txtNachname"
		Me.txtNachname.Required = True
		Me.txtNachname.Size = New System.Drawing.Size(320, 20)
		Me.txtNachname.TabIndex = 2
		Me.txtNachname.ValidateName = "Nachname"
		'
		'txtNummer
		'
		Me.txtNummer.Enabled = False
		Me.txtNummer.Location = New System.Drawing.Point(10, 6)
		Me.txtNummer.MaxLength = 20
		Me.txtNummer.Name = "txtNummer"
		Me.txtNummer.Size = New System.Drawing.Size(75, 20)
		Me.txtNummer.TabIndex = 0
		Me.txtNummer.ValidateName = "Nummer"
		'
		'panAllgemeinLeft
		'
		Me.panAllgemeinLeft.Controls.Add(Me.lblSms)
		Me.panAllgemeinLeft.Controls.Add(Me.lblTarif)
		Me.panAllgemeinLeft.Controls.Add(Me.lblMobil)
		Me.panAllgemeinLeft.Controls.Add(Me.lblTelefon)
		Me.panAllgemeinLeft.Controls.Add(Me.lblTitel)
		Me.panAllgemeinLeft.Controls.Add(Me.lblGeburtsdatum)
		Me.panAllgemeinLeft.Controls.Add(Me.lblVorname)
		Me.panAllgemeinLeft.Controls.Add(Me.lblText)
		Me.panAllgemeinLeft.Controls.Add(Me.lblNachname)
		Me.panAllgemeinLeft.Controls.Add(Me.lblNummer)
		Me.panAllgemeinLeft.Dock = System.Windows.Forms.DockStyle.Left
		Me.panAllgemeinLeft.Location = New System.Drawing.Point(0, 0)
		Me.panAllgemeinLeft.Name = "panAllgemeinLeft"
		Me.panAllgemeinLeft.Size = New System.Drawing.Size(120, 330)
		Me.panAllgemeinLeft.TabIndex = 0
		'
		'lblSms
		'
		Me.lblSms.Location = New System.Drawing.Point(10, 220)
		Me.lblSms.Name = "lblSms"
		Me.lblSms.Size = New System.Drawing.Size(100, 13)
		Me.lblSms.TabIndex = 7
		Me.lblSms.Text = "SMS-Erinnerung"
		'
		'lblTarif
		'
		Me.lblTarif.Location = New System.Drawing.Point(10, 250)
		Me.lblTarif.Name = "lblTarif"
		Me.lblTarif.Size = New System.Drawing.Size(100, 13)
		Me.lblTarif.TabIndex = 8
		Me.lblTarif.Text = "Tarif"
		'
		'lblMobil
		'
		Me.lblMobil.Location = New System.Drawing.Point(10, 190)
		Me.lblMobil.Name = "lblMobil"
		Me.lblMobil.Size = New System.Drawing.Size(100, 13)
		Me.lblMobil.TabIndex = 6
		Me.lblMobil.Text = "Mobiltelefon"
		'
		'lblTelefon
		'
		Me.lblTelefon.Location = New System.Drawing.Point(10, 160)
		Me.lblTelefon.Name = "lblTelefon"
		Me.lblTelefon.Size = New System.Drawing.Size(100, 13)
		Me.lblTelefon.TabIndex = 5
		Me.lblTelefon.Text = "Telefon"
		'
		'lblTitel
		'
		Me.lblTitel.Location = New System.Drawing.Point(10, 130)
		Me.lblTitel.Name = "lblTitel"
		Me.lblTitel.Size = New System.Drawing.Size(100, 13)
		Me.lblTitel.TabIndex = 4
		Me.lblTitel.Text = "Titel"
		'
		'lblGeburtsdatum
		'
		Me.lblGeburtsdatum.Location = New System.Drawing.Point(10, 100)
		Me.lblGeburtsdatum.Name = "lblGeburtsdatum"
		Me.lblGeburtsdatum.Size = New System.Drawing.Size(100, 13)
		Me.lblGeburtsdatum.TabIndex = 3
		Me.lblGeburtsdatum.Text = "Geburtsdatum"
		'
		'lblVorname
		'
		Me.lblVorname.Location = New System.Drawing.Point(10, 70)
		Me.lblVorname.Name = "lblVorname"
		Me.lblVorname.Size = New System.Drawing.Size(100, 13)
		Me.lblVorname.TabIndex = 2
		Me.lblVorname.Text = "Vorname"
		'
		'lblText
		'
		Me.lblText.Location = New System.Drawing.Point(10, 280)
		Me.lblText.Name = "lblText"
		Me.lblText.Size = New System.Drawing.Size(100, 13)
		Me.lblText.TabIndex = 9
		Me.lblText.Text = "Text"
		'
		'lblNachname
		'
		Me.lblNachname.Location = New System.Drawing.Point(10, 40)
		Me.lblNachname.Name = "lblNachname"
		Me.lblNachname.Size = New System.Drawing.Size(100, 13)
		Me.lblNachname.TabIndex = 1
		Me.lblNachname.Text = "Nachname"
		'
		'lblNummer
		'
		Me.lblNummer.Location = New System.Drawing.Point(10, 10)
		Me.lblNummer.Name = "lblNummer"
		Me.lblNummer.Size = New System.Drawing.Size(100, 13)
		Me.lblNummer.TabIndex = 0
		Me.lblNummer.Text = "Nummer"
		'
		'panMandant
		'
		Me.panMandant.Controls.Add(Me.panMandantRight)
		Me.panMandant.Controls.Add(Me.panMandantLeft)
		Me.panMandant.Dock = System.Windows.Forms.DockStyle.Top
		Me.panMandant.Location = New System.Drawing.Point(0, 0)
		Me.panMandant.Name = "panMandant"
		Me.panMandant.Size = New System.Drawing.Size(672, 30)
		Me.panMandant.TabIndex = 0
		Me.panMandant.ValidateName = "Mandant"
		'
		'panMandantRight
		'
		Me.panMandantRight.Controls.Add(Me.cboMandant)
		Me.panMandantRight.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panMandantRight.Location = New System.Drawing.Point(120, 0)
		Me.panMandantRight.Name = "panMandantRight"
		Me.panMandantRight.Size = New System.Drawing.Size(552, 30)
		Me.panMandantRight.TabIndex = 1
		Me.panMandantRight.ValidateName = "MandantRight"
		'
		'cboMandant
		'
		Me.cboMandant.AutoScrollMargin = New System.Drawing.Size(0, 0)
		Me.cboMandant.AutoScrollMinSize = New System.Drawing.Size(0, 0)
		Me.cboMandant.BackColor = System.Drawing.SystemColors.Info
		Me.cboMandant.Command = Me.dbcMandant
		Me.cboMandant.DataMember = "ST_MANDANT"
		GridEXLayout6.LayoutString = resources.GetString("GridEXLayout6.LayoutString")
		Me.cboMandant.DesignTimeLayout = GridEXLayout6
		Me.cboMandant.DisplayMember = "DisplayMember"
		Me.cboMandant.DisplayMember1 = "DisplayMember"
		Me.cboMandant.EmptyText = "Kein Mandant vorhanden"
		Me.cboMandant.Location = New System.Drawing.Point(10, 6)
		Me.cboMandant.Name = "cboMandant"
		Me.cboMandant.Nullable = True
		Me.cboMandant.NullText = "Bitte wählen Sie einen Mandanten aus"
		Me.cboMandant.Required = True
		Me.cboMandant.SelectedItem = Nothing
		Me.cboMandant.Size = New System.Drawing.Size(320, 21)
		Me.cboMandant.TabIndex = 0
		Me.cboMandant.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
		Me.cboMandant.ValidateName = "Mandant"
		Me.cboMandant.ValueMember = "MAN_ID"
		Me.cboMandant.ValueMember1 = "MAN_ID"
		'
		'dbcMandant
		'
		Me.dbcMandant.CommandText = "PRC_FILL_MANDANT"
		Me.dbcMandant.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcMandant.HasResult = False
		Me.dbcMandant.Name = "dbcMandant"
		Me.dbcMandant.Parameters.Add(Me.dbpMandantDeleted)
		Me.dbcMandant.Parameters.Add(Me.dbpMandantInactive)
		Me.dbcMandant.PrimaryKey = "MAN_ID"
		Me.dbcMandant.TableName = "ST_MANDANT"
		Me.dbcMandant.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpMandantDeleted
		'
		Me.dbpMandantDeleted.DbType = System.Data.DbType.Boolean
		Me.dbpMandantDeleted.ParameterName = "@deleted"
		Me.dbpMandantDeleted.Value = "False"
		'
		'dbpMandantInactive
		'
		Me.dbpMandantInactive.DbType = System.Data.DbType.Boolean
		Me.dbpMandantInactive.ParameterName = "@inactive"
		Me.dbpMandantInactive.Value = "False"
		'
		'panMandantLeft
		'
		Me.panMandantLeft.Controls.Add(Me.lblMandant)
		Me.panMandantLeft.Dock = System.Windows.Forms.DockStyle.Left
		Me.panMandantLeft.Location = New System.Drawing.Point(0, 0)
		Me.panMandantLeft.Name = "panMandantLeft"
		Me.panMandantLeft.Size = New System.Drawing.Size(120, 30)
		Me.panMandantLeft.TabIndex = 0
		Me.panMandantLeft.ValidateName = "MandantLeft"
		'
		'lblMandant
		'
		Me.lblMandant.Location = New System.Drawing.Point(10, 10)
		Me.lblMandant.Name = "lblMandant"
		Me.lblMandant.Size = New System.Drawing.Size(100, 13)
		Me.lblMandant.TabIndex = 0
		Me.lblMandant.Text = "Mandant"
		'
		'tabAdresse
		'
		Me.tabAdresse.Controls.Add(Me.panAdresse)
		Me.tabAdresse.Location = New System.Drawing.Point(4, 22)
		Me.tabAdresse.Name = "tabAdresse"
		Me.tabAdresse.Size = New System.Drawing.Size(672, 360)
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
		Me.panAdresse.Size = New System.Drawing.Size(672, 360)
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
		Me.panAdresseRight.Size = New System.Drawing.Size(552, 360)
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
		GridEXLayout7.LayoutString = resources.GetString("GridEXLayout7.LayoutString")
		Me.cboPlz.DesignTimeLayout = GridEXLayout7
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
		GridEXLayout8.LayoutString = resources.GetString("GridEXLayout8.LayoutString")
		Me.cboAnredeKurz.DesignTimeLayout = GridEXLayout8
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
		Me.panAdresseLeft.Size = New System.Drawing.Size(120, 360)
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
		'tabVersicherung
		'
		Me.tabVersicherung.Controls.Add(Me.panVersicherung)
		Me.tabVersicherung.Location = New System.Drawing.Point(4, 22)
		Me.tabVersicherung.Name = "tabVersicherung"
		Me.tabVersicherung.Size = New System.Drawing.Size(672, 360)
		Me.tabVersicherung.TabIndex = 5
		Me.tabVersicherung.Text = "Versichertendaten"
		Me.tabVersicherung.UseVisualStyleBackColor = True
		'
		'panVersicherung
		'
		Me.panVersicherung.Controls.Add(Me.panVersicherungRight)
		Me.panVersicherung.Controls.Add(Me.panVersicherungLeft)
		Me.panVersicherung.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panVersicherung.Hidden = True
		Me.panVersicherung.Location = New System.Drawing.Point(0, 0)
		Me.panVersicherung.Name = "panVersicherung"
		Me.panVersicherung.Size = New System.Drawing.Size(672, 360)
		Me.panVersicherung.TabIndex = 0
		Me.panVersicherung.ValidateName = "Versicherung"
		'
		'panVersicherungRight
		'
		Me.panVersicherungRight.Controls.Add(Me.txtVersichertenstatus)
		Me.panVersicherungRight.Controls.Add(Me.txtKasseName)
		Me.panVersicherungRight.Controls.Add(Me.txtKasseIK)
		Me.panVersicherungRight.Controls.Add(Me.txtVersichertennummer)
		Me.panVersicherungRight.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panVersicherungRight.Location = New System.Drawing.Point(120, 0)
		Me.panVersicherungRight.Name = "panVersicherungRight"
		Me.panVersicherungRight.Size = New System.Drawing.Size(552, 360)
		Me.panVersicherungRight.TabIndex = 1
		Me.panVersicherungRight.ValidateName = "VersicherungRight"
		'
		'txtVersichertenstatus
		'
		Me.txtVersichertenstatus.Location = New System.Drawing.Point(10, 36)
		Me.txtVersichertenstatus.MaxLength = 5
		Me.txtVersichertenstatus.Name = "txtVersichertenstatus"
		Me.txtVersichertenstatus.Size = New System.Drawing.Size(100, 20)
		Me.txtVersichertenstatus.TabIndex = 1
		Me.txtVersichertenstatus.ValidateName = "Versichertenstatus"
		'
		'txtKasseName
		'
		Me.txtKasseName.Location = New System.Drawing.Point(10, 96)
		Me.txtKasseName.MaxLength = 80
		Me.txtKasseName.Name = "txtKasseName"
		Me.txtKasseName.Size = New System.Drawing.Size(320, 20)
		Me.txtKasseName.TabIndex = 3
		Me.txtKasseName.ValidateName = "Name Kasse"
		'
		'txtKasseIK
		'
		Me.txtKasseIK.Location = New System.Drawing.Point(10, 66)
		Me.txtKasseIK.MaxLength = 9
		Me.txtKasseIK.Name = "txtKasseIK"
		Me.txtKasseIK.Size = New System.Drawing.Size(100, 20)
		Me.txtKasseIK.TabIndex = 2
		Me.txtKasseIK.ValidateName = "IK Kasse"
		'
		'txtVersichertennummer
		'
		Me.txtVersichertennummer.Location = New System.Drawing.Point(10, 6)
		Me.txtVersichertennummer.MaxLength = 12
		Me.txtVersichertennummer.Name = "txtVersichertennummer"
		Me.txtVersichertennummer.Size = New System.Drawing.Size(200, 20)
		Me.txtVersichertennummer.TabIndex = 0
		Me.txtVersichertennummer.ValidateName = "Versichertennummer"
		'
		'panVersicherungLeft
		'
		Me.panVersicherungLeft.Controls.Add(Me.lblVersichertenstatus)
		Me.panVersicherungLeft.Controls.Add(Me.lblKasseName)
		Me.panVersicherungLeft.Controls.Add(Me.lblKasseIK)
		Me.panVersicherungLeft.Controls.Add(Me.lblVersichertennummer)
		Me.panVersicherungLeft.Dock = System.Windows.Forms.DockStyle.Left
		Me.panVersicherungLeft.Location = New System.Drawing.Point(0, 0)
		Me.panVersicherungLeft.Name = "panVersicherungLeft"
		Me.panVersicherungLeft.Size = New System.Drawing.Size(120, 360)
		Me.panVersicherungLeft.TabIndex = 0
		'
		'lblVersichertenstatus
		'
		Me.lblVersichertenstatus.Location = New System.Drawing.Point(10, 40)
		Me.lblVersichertenstatus.Name = "lblVersichertenstatus"
		Me.lblVersichertenstatus.Size = New System.Drawing.Size(100, 13)
		Me.lblVersichertenstatus.TabIndex = 1
		Me.lblVersichertenstatus.Text = "Versichertenstatus"
		'
		'lblKasseName
		'
		Me.lblKasseName.Location = New System.Drawing.Point(10, 99)
		Me.lblKasseName.Name = "lblKasseName"
		Me.lblKasseName.Size = New System.Drawing.Size(100, 19)
		Me.lblKasseName.TabIndex = 3
		Me.lblKasseName.Text = "Name Kasse"
		'
		'lblKasseIK
		'
		Me.lblKasseIK.Location = New System.Drawing.Point(10, 70)
		Me.lblKasseIK.Name = "lblKasseIK"
		Me.lblKasseIK.Size = New System.Drawing.Size(100, 13)
		Me.lblKasseIK.TabIndex = 2
		Me.lblKasseIK.Text = "IK Kasse"
		'
		'lblVersichertennummer
		'
		Me.lblVersichertennummer.Location = New System.Drawing.Point(10, 10)
		Me.lblVersichertennummer.Name = "lblVersichertennummer"
		Me.lblVersichertennummer.Size = New System.Drawing.Size(110, 13)
		Me.lblVersichertennummer.TabIndex = 0
		Me.lblVersichertennummer.Text = "Versichertennummer"
		'
		'tabTermine
		'
		Me.tabTermine.Controls.Add(Me.panTermin)
		Me.tabTermine.Location = New System.Drawing.Point(4, 22)
		Me.tabTermine.Name = "tabTermine"
		Me.tabTermine.Size = New System.Drawing.Size(672, 360)
		Me.tabTermine.TabIndex = 2
		Me.tabTermine.Text = "Termine"
		'
		'panTermin
		'
		Me.panTermin.Controls.Add(Me.btnTerminGoto)
		Me.panTermin.Controls.Add(Me.btnTerminChange)
		Me.panTermin.Controls.Add(Me.btnTerminDelete)
		Me.panTermin.Controls.Add(Me.grdTermin)
		Me.panTermin.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panTermin.Location = New System.Drawing.Point(0, 0)
		Me.panTermin.Name = "panTermin"
		Me.panTermin.Size = New System.Drawing.Size(672, 360)
		Me.panTermin.TabIndex = 0
		'
		'btnTerminGoto
		'
		Me.btnTerminGoto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnTerminGoto.Location = New System.Drawing.Point(4, 330)
		Me.btnTerminGoto.Name = "btnTerminGoto"
		Me.btnTerminGoto.Size = New System.Drawing.Size(124, 24)
		Me.btnTerminGoto.TabIndex = 1
		Me.btnTerminGoto.Text = "In &Kalender anzeigen"
		'
		'btnTerminChange
		'
		Me.btnTerminChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnTerminChange.Location = New System.Drawing.Point(500, 330)
		Me.btnTerminChange.Name = "btnTerminChange"
		Me.btnTerminChange.Size = New System.Drawing.Size(80, 24)
		Me.btnTerminChange.TabIndex = 2
		Me.btnTerminChange.Text = "&Bearbeiten"
		'
		'btnTerminDelete
		'
		Me.btnTerminDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnTerminDelete.Location = New System.Drawing.Point(586, 330)
		Me.btnTerminDelete.Name = "btnTerminDelete"
		Me.btnTerminDelete.Size = New System.Drawing.Size(80, 24)
		Me.btnTerminDelete.TabIndex = 3
		Me.btnTerminDelete.Text = "&Löschen"
		'
		'grdTermin
		'
		Me.grdTermin.AcceptsEscape = False
		Me.grdTermin.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
		Me.grdTermin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grdTermin.AutoSizeColumns = False
		Me.grdTermin.BuiltInTextsData = resources.GetString("grdTermin.BuiltInTextsData")
		Me.grdTermin.CollapseCheckEnabled = False
		Me.grdTermin.ContextMenu = Me.menTermin
		Me.grdTermin.DataMember = "ST_TERMIN"
		Me.grdTermin.DefaultForeColorAlphaMode = Janus.Windows.GridEX.AlphaMode.Forced
		GridEXLayout9.LayoutString = resources.GetString("GridEXLayout9.LayoutString")
		Me.grdTermin.DesignTimeLayout = GridEXLayout9
		Me.grdTermin.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
		Me.grdTermin.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.EnterFollowsGridBehavior
		Me.grdTermin.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
		Me.grdTermin.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
		Me.grdTermin.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.grdTermin.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
		Me.grdTermin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.grdTermin.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
		Me.grdTermin.GroupByBoxVisible = False
		Me.grdTermin.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
		Me.grdTermin.IndexMember = "TER_ID"
		Me.grdTermin.Location = New System.Drawing.Point(4, 4)
		Me.grdTermin.Name = "grdTermin"
		Me.grdTermin.RecordNavigator = True
		Me.grdTermin.Size = New System.Drawing.Size(662, 318)
		Me.grdTermin.TabIndex = 0
		Me.grdTermin.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
		'
		'menTermin
		'
		Me.menTermin.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menTerminChange, Me.menTerminDelete, Me.menTerminGoto})
		'
		'menTerminChange
		'
		Me.menTerminChange.Index = 0
		Me.menTerminChange.Text = "&Bearbeiten"
		'
		'menTerminDelete
		'
		Me.menTerminDelete.Index = 1
		Me.menTerminDelete.Text = "&Löschen"
		'
		'menTerminGoto
		'
		Me.menTerminGoto.Index = 2
		Me.menTerminGoto.Text = "In &Kalender anzeigen"
		'
		'tabWarteliste
		'
		Me.tabWarteliste.Controls.Add(Me.panWarteliste)
		Me.tabWarteliste.Location = New System.Drawing.Point(4, 22)
		Me.tabWarteliste.Name = "tabWarteliste"
		Me.tabWarteliste.Size = New System.Drawing.Size(672, 360)
		Me.tabWarteliste.TabIndex = 2
		Me.tabWarteliste.Text = "Warteliste"
		'
		'panWarteliste
		'
		Me.panWarteliste.Controls.Add(Me.btnWartelisteChange)
		Me.panWarteliste.Controls.Add(Me.grdWarteliste)
		Me.panWarteliste.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panWarteliste.Location = New System.Drawing.Point(0, 0)
		Me.panWarteliste.Name = "panWarteliste"
		Me.panWarteliste.Size = New System.Drawing.Size(672, 360)
		Me.panWarteliste.TabIndex = 0
		'
		'btnWartelisteChange
		'
		Me.btnWartelisteChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnWartelisteChange.Location = New System.Drawing.Point(586, 330)
		Me.btnWartelisteChange.Name = "btnWartelisteChange"
		Me.btnWartelisteChange.Size = New System.Drawing.Size(80, 24)
		Me.btnWartelisteChange.TabIndex = 1
		Me.btnWartelisteChange.Text = "&Bearbeiten"
		'
		'grdWarteliste
		'
		Me.grdWarteliste.AcceptsEscape = False
		Me.grdWarteliste.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
		Me.grdWarteliste.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grdWarteliste.AutoSizeColumns = False
		Me.grdWarteliste.BuiltInTextsData = resources.GetString("grdWarteliste.BuiltInTextsData")
		Me.grdWarteliste.CollapseCheckEnabled = False
		Me.grdWarteliste.ContextMenu = Me.menWarteliste
		Me.grdWarteliste.DataMember = "ST_TERMIN"
		Me.grdWarteliste.DefaultForeColorAlphaMode = Janus.Windows.GridEX.AlphaMode.Forced
		GridEXLayout10.LayoutString = resources.GetString("GridEXLayout10.LayoutString")
		Me.grdWarteliste.DesignTimeLayout = GridEXLayout10
		Me.grdWarteliste.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
		Me.grdWarteliste.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.EnterFollowsGridBehavior
		Me.grdWarteliste.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
		Me.grdWarteliste.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
		Me.grdWarteliste.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.grdWarteliste.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
		Me.grdWarteliste.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.grdWarteliste.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
		Me.grdWarteliste.GroupByBoxVisible = False
		Me.grdWarteliste.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
		Me.grdWarteliste.IndexMember = "TER_ID"
		Me.grdWarteliste.Location = New System.Drawing.Point(4, 4)
		Me.grdWarteliste.Name = "grdWarteliste"
		Me.grdWarteliste.RecordNavigator = True
		Me.grdWarteliste.Size = New System.Drawing.Size(662, 318)
		Me.grdWarteliste.TabIndex = 0
		Me.grdWarteliste.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
		'
		'menWarteliste
		'
		Me.menWarteliste.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menWartelisteChange})
		'
		'menWartelisteChange
		'
		Me.menWartelisteChange.Index = 0
		Me.menWartelisteChange.Text = "&Bearbeiten"
		'
		'tabGruppen
		'
		Me.tabGruppen.Controls.Add(Me.grdGruppen)
		Me.tabGruppen.Location = New System.Drawing.Point(4, 22)
		Me.tabGruppen.Name = "tabGruppen"
		Me.tabGruppen.Size = New System.Drawing.Size(672, 360)
		Me.tabGruppen.TabIndex = 3
		Me.tabGruppen.Text = "Gruppen"
		'
		'grdGruppen
		'
		Me.grdGruppen.AcceptsEscape = False
		Me.grdGruppen.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
		Me.grdGruppen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grdGruppen.AutoSizeColumns = False
		Me.grdGruppen.BuiltInTextsData = resources.GetString("grdGruppen.BuiltInTextsData")
		Me.grdGruppen.CollapseCheckEnabled = False
		Me.grdGruppen.DataMember = "ST_GRUPPE_PATIENT"
		GridEXLayout11.LayoutString = resources.GetString("GridEXLayout11.LayoutString")
		Me.grdGruppen.DesignTimeLayout = GridEXLayout11
		Me.grdGruppen.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
		Me.grdGruppen.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.EnterFollowsGridBehavior
		Me.grdGruppen.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
		Me.grdGruppen.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.grdGruppen.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
		Me.grdGruppen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grdGruppen.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
		Me.grdGruppen.GroupByBoxVisible = False
		Me.grdGruppen.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
		Me.grdGruppen.IndexMember = ""
		Me.grdGruppen.Location = New System.Drawing.Point(4, 4)
		Me.grdGruppen.Name = "grdGruppen"
		Me.grdGruppen.RecordNavigator = True
		Me.grdGruppen.Size = New System.Drawing.Size(662, 318)
		Me.grdGruppen.TabIndex = 0
		Me.grdGruppen.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
		'
		'tabMandanten
		'
		Me.tabMandanten.Controls.Add(Me.grdMandant)
		Me.tabMandanten.Location = New System.Drawing.Point(4, 22)
		Me.tabMandanten.Name = "tabMandanten"
		Me.tabMandanten.Size = New System.Drawing.Size(672, 360)
		Me.tabMandanten.TabIndex = 6
		Me.tabMandanten.Text = "Mandanten"
		Me.tabMandanten.UseVisualStyleBackColor = True
		'
		'grdMandant
		'
		Me.grdMandant.AcceptsEscape = False
		Me.grdMandant.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
		Me.grdMandant.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grdMandant.AutoEdit = True
		Me.grdMandant.AutoSizeColumns = False
		Me.grdMandant.BuiltInTextsData = resources.GetString("grdMandant.BuiltInTextsData")
		Me.grdMandant.CollapseCheckEnabled = False
		Me.grdMandant.DataMember = "ST_MANDANT"
		GridEXLayout12.LayoutString = resources.GetString("GridEXLayout12.LayoutString")
		Me.grdMandant.DesignTimeLayout = GridEXLayout12
		Me.grdMandant.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
		Me.grdMandant.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.EnterFollowsGridBehavior
		Me.grdMandant.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
		Me.grdMandant.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.grdMandant.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
		Me.grdMandant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grdMandant.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
		Me.grdMandant.GroupByBoxVisible = False
		Me.grdMandant.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
		Me.grdMandant.IndexMember = "MAN_ID"
		Me.grdMandant.Location = New System.Drawing.Point(0, 0)
		Me.grdMandant.Name = "grdMandant"
		Me.grdMandant.RecordNavigator = True
		Me.grdMandant.Size = New System.Drawing.Size(660, 424)
		Me.grdMandant.TabIndex = 1
		Me.grdMandant.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
		'
		'tabDubletten
		'
		Me.tabDubletten.Controls.Add(Me.PanelBase2)
		Me.tabDubletten.Location = New System.Drawing.Point(4, 22)
		Me.tabDubletten.Name = "tabDubletten"
		Me.tabDubletten.Size = New System.Drawing.Size(672, 360)
		Me.tabDubletten.TabIndex = 4
		Me.tabDubletten.Text = "Dubletten"
		'
		'PanelBase2
		'
		Me.PanelBase2.Controls.Add(Me.btnJoin)
		Me.PanelBase2.Controls.Add(Me.btnEntfernen)
		Me.PanelBase2.Controls.Add(Me.btnAddPatient)
		Me.PanelBase2.Controls.Add(Me.grdDubletten)
		Me.PanelBase2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelBase2.Location = New System.Drawing.Point(0, 0)
		Me.PanelBase2.Name = "PanelBase2"
		Me.PanelBase2.Size = New System.Drawing.Size(672, 360)
		Me.PanelBase2.TabIndex = 0
		Me.PanelBase2.ValidateName = "PanelBase2"
		'
		'btnJoin
		'
		Me.btnJoin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnJoin.Location = New System.Drawing.Point(532, 330)
		Me.btnJoin.Name = "btnJoin"
		Me.btnJoin.Size = New System.Drawing.Size(134, 24)
		Me.btnJoin.TabIndex = 3
		Me.btnJoin.Text = "Dubletten bereinigen"
		'
		'btnEntfernen
		'
		Me.btnEntfernen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnEntfernen.Location = New System.Drawing.Point(446, 330)
		Me.btnEntfernen.Name = "btnEntfernen"
		Me.btnEntfernen.Size = New System.Drawing.Size(80, 24)
		Me.btnEntfernen.TabIndex = 2
		Me.btnEntfernen.Text = "Entfernen"
		'
		'btnAddPatient
		'
		Me.btnAddPatient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnAddPatient.Location = New System.Drawing.Point(360, 330)
		Me.btnAddPatient.Name = "btnAddPatient"
		Me.btnAddPatient.Size = New System.Drawing.Size(80, 24)
		Me.btnAddPatient.TabIndex = 1
		Me.btnAddPatient.Text = "Hinzufügen"
		'
		'grdDubletten
		'
		Me.grdDubletten.AcceptsEscape = False
		Me.grdDubletten.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
		Me.grdDubletten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grdDubletten.AutoDirty = False
		Me.grdDubletten.AutoSizeColumns = False
		Me.grdDubletten.BuiltInTextsData = resources.GetString("grdDubletten.BuiltInTextsData")
		Me.grdDubletten.CollapseCheckEnabled = False
		GridEXLayout13.LayoutString = resources.GetString("GridEXLayout13.LayoutString")
		Me.grdDubletten.DesignTimeLayout = GridEXLayout13
		Me.grdDubletten.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
		Me.grdDubletten.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.EnterFollowsGridBehavior
		Me.grdDubletten.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
		Me.grdDubletten.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.grdDubletten.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
		Me.grdDubletten.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
		Me.grdDubletten.GroupByBoxVisible = False
		Me.grdDubletten.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
		Me.grdDubletten.Location = New System.Drawing.Point(4, 4)
		Me.grdDubletten.Name = "grdDubletten"
		Me.grdDubletten.RecordNavigator = True
		Me.grdDubletten.Size = New System.Drawing.Size(662, 318)
		Me.grdDubletten.TabIndex = 0
		Me.grdDubletten.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
		'
		'panData
		'
		Me.panData.Controls.Add(Me.tabData)
		Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panData.Location = New System.Drawing.Point(0, 26)
		Me.panData.Name = "panData"
		Me.panData.Padding = New System.Windows.Forms.Padding(0, 26, 0, 0)
		Me.panData.Size = New System.Drawing.Size(680, 386)
		Me.panData.TabIndex = 0
		Me.panData.ValidateName = "Data"
		'
		'dbcLoad
		'
		Me.dbcLoad.CommandText = "select * from ST_PATIENT where PAT_ID = ?"
		Me.dbcLoad.Name = "dbcLoad"
		Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
		Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpLoadId
		'
		Me.dbpLoadId.DbType = System.Data.DbType.Int32
		Me.dbpLoadId.ParameterName = "@id"
		'
		'dtsPatient
		'
		Me.dtsPatient.IndexValue = Nothing
		Me.dtsPatient.Name = "dtsPatient"
		'
		'dbcUpdate
		'
		Me.dbcUpdate.CommandText = "PRC_UPDATE_PATIENT"
		Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcUpdate.HasResult = False
		Me.dbcUpdate.Name = "dbcUpdate"
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateNummer)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateNachname)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateVorname)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateGeburtsdatum)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateGeschlecht)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTitel)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateNamenszusatz)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTelefon)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKatId)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTarId)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateIK)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateSmsEinzel)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateSmsGruppe)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateVNummer)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateVStatus)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKasIK)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKasName)
		Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKategorie)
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
		'dbpUpdateNummer
		'
		Me.dbpUpdateNummer.ParameterName = "@nummer"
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
		'dbpUpdateTelefon
		'
		Me.dbpUpdateTelefon.ParameterName = "@telefon"
		'
		'dbpUpdateKatId
		'
		Me.dbpUpdateKatId.DbType = System.Data.DbType.Int32
		Me.dbpUpdateKatId.ParameterName = "@kat_id"
		'
		'dbpUpdateTarId
		'
		Me.dbpUpdateTarId.DbType = System.Data.DbType.Int32
		Me.dbpUpdateTarId.ParameterName = "@tar_id"
		'
		'dbpUpdateText
		'
		Me.dbpUpdateText.BinaryText = True
		Me.dbpUpdateText.ParameterName = "@text"
		'
		'dbpUpdateIK
		'
		Me.dbpUpdateIK.ParameterName = "@ik"
		'
		'dbpUpdateSmsEinzel
		'
		Me.dbpUpdateSmsEinzel.DbType = System.Data.DbType.Int32
		Me.dbpUpdateSmsEinzel.ParameterName = "@smseinzel"
		'
		'dbpUpdateSmsGruppe
		'
		Me.dbpUpdateSmsGruppe.DbType = System.Data.DbType.Int32
		Me.dbpUpdateSmsGruppe.ParameterName = "@smsgruppe"
		'
		'dbpUpdateVNummer
		'
		Me.dbpUpdateVNummer.ParameterName = "@vnummer"
		'
		'dbpUpdateVStatus
		'
		Me.dbpUpdateVStatus.ParameterName = "@vstatus"
		'
		'dbpUpdateKasIK
		'
		Me.dbpUpdateKasIK.ParameterName = "@kas_ik"
		'
		'dbpUpdateKasName
		'
		Me.dbpUpdateKasName.ParameterName = "@kas_name"
		'
		'dbcDelete
		'
		Me.dbcDelete.CommandText = "PRC_DELETE_PATIENT"
		Me.dbcDelete.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcDelete.HasResult = False
		Me.dbcDelete.Name = "dbcDelete"
		Me.dbcDelete.Parameters.Add(Me.dbpDeleteBenKurz)
		Me.dbcDelete.Parameters.Add(Me.dbpDeleteAnmZeit)
		Me.dbcDelete.Parameters.Add(Me.dbpDeleteTablename)
		Me.dbcDelete.Parameters.Add(Me.dbpDeletePrefix)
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
		'dbpDeleteTablename
		'
		Me.dbpDeleteTablename.ParameterName = "@tablename"
		Me.dbpDeleteTablename.Value = "ST_PATIENT"
		'
		'dbpDeletePrefix
		'
		Me.dbpDeletePrefix.ParameterName = "@prefix"
		Me.dbpDeletePrefix.Value = "PAT"
		'
		'dbpDeleteId
		'
		Me.dbpDeleteId.DbType = System.Data.DbType.Int32
		Me.dbpDeleteId.ParameterName = "@id"
		'
		'dbcAnonymize
		'
		Me.dbcAnonymize.CommandText = "PRC_ANONYMIZE_PATIENT"
		Me.dbcAnonymize.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcAnonymize.HasResult = False
		Me.dbcAnonymize.Name = "dbcAnonymize"
		Me.dbcAnonymize.Parameters.Add(Me.dbpAnonymizeBenKurz)
		Me.dbcAnonymize.Parameters.Add(Me.dbpAnonymizeAnmZeit)
		Me.dbcAnonymize.Parameters.Add(Me.dbpAnonymizeId)
		Me.dbcAnonymize.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpAnonymizeBenKurz
		'
		Me.dbpAnonymizeBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpAnonymizeAnmZeit
		'
		Me.dbpAnonymizeAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpAnonymizeAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpAnonymizeId
		'
		Me.dbpAnonymizeId.DbType = System.Data.DbType.Int32
		Me.dbpAnonymizeId.ParameterName = "@id"
		'
		'dbcInsert
		'
		Me.dbcInsert.CommandText = "PRC_INSERT_PATIENT"
		Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcInsert.HasResult = False
		Me.dbcInsert.Name = "dbcInsert"
		Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertNummer)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertNachname)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertVorname)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertGeburtsdatum)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertGeschlecht)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertTitel)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertNamenszusatz)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertTelefon)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertKatId)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertTarId)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertIK)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertSmsEinzel)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertSmsGruppe)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertVNummer)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertVStatus)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertKasIK)
		Me.dbcInsert.Parameters.Add(Me.dbpInsertKasName)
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
		'dbpInsertNummer
		'
		Me.dbpInsertNummer.ParameterName = "@nummer"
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
		'dbpInsertTelefon
		'
		Me.dbpInsertTelefon.ParameterName = "@telefon"
		'
		'dbpInsertKatId
		'
		Me.dbpInsertKatId.DbType = System.Data.DbType.Int32
		Me.dbpInsertKatId.ParameterName = "@kat_id"
		'
		'dbpInsertTarId
		'
		Me.dbpInsertTarId.DbType = System.Data.DbType.Int32
		Me.dbpInsertTarId.ParameterName = "@tar_id"
		'
		'dbpInsertText
		'
		Me.dbpInsertText.BinaryText = True
		Me.dbpInsertText.ParameterName = "@text"
		'
		'dbpInsertIK
		'
		Me.dbpInsertIK.ParameterName = "@ik"
		'
		'dbpInsertSmsEinzel
		'
		Me.dbpInsertSmsEinzel.DbType = System.Data.DbType.Int32
		Me.dbpInsertSmsEinzel.ParameterName = "@smseinzel"
		'
		'dbpInsertSmsGruppe
		'
		Me.dbpInsertSmsGruppe.DbType = System.Data.DbType.Int32
		Me.dbpInsertSmsGruppe.ParameterName = "@smsgruppe"
		'
		'dbpInsertVNummer
		'
		Me.dbpInsertVNummer.ParameterName = "@vnummer"
		'
		'dbpInsertVStatus
		'
		Me.dbpInsertVStatus.ParameterName = "@vstatus"
		'
		'dbpInsertKasIK
		'
		Me.dbpInsertKasIK.ParameterName = "@kas_ik"
		'
		'dbpInsertKasName
		'
		Me.dbpInsertKasName.ParameterName = "@kas_name"
		'
		'dbcGetAdresse
		'
		Me.dbcGetAdresse.CommandText = "PRC_GET_PATIENT_ADRESSE"
		Me.dbcGetAdresse.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcGetAdresse.HasResult = False
		Me.dbcGetAdresse.Name = "dbcGetAdresse"
		Me.dbcGetAdresse.Parameters.Add(Me.dbpGetAdresseBenKurz)
		Me.dbcGetAdresse.Parameters.Add(Me.dbpGetAdresseAnmZeit)
		Me.dbcGetAdresse.Parameters.Add(Me.dbpGetAdressePatId)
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
		'dbpGetAdressePatId
		'
		Me.dbpGetAdressePatId.DbType = System.Data.DbType.Int32
		Me.dbpGetAdressePatId.ParameterName = "@pat_id"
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
		'dbcTermin
		'
		Me.dbcTermin.CommandText = "PRC_FILL_TERMIN_PATIENT"
		Me.dbcTermin.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcTermin.HasResult = False
		Me.dbcTermin.Name = "dbcTermin"
		Me.dbcTermin.Parameters.Add(Me.dbpTerminBenKurz)
		Me.dbcTermin.Parameters.Add(Me.dbpTerminAnmZeit)
		Me.dbcTermin.Parameters.Add(Me.dbpTerminDeleted)
		Me.dbcTermin.Parameters.Add(Me.dbpTerminPatId)
		Me.dbcTermin.PrimaryKey = "TER_ID"
		Me.dbcTermin.TableName = "ST_TERMIN"
		Me.dbcTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpTerminBenKurz
		'
		Me.dbpTerminBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpTerminAnmZeit
		'
		Me.dbpTerminAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpTerminAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpTerminDeleted
		'
		Me.dbpTerminDeleted.DbType = System.Data.DbType.Boolean
		Me.dbpTerminDeleted.ParameterName = "@deleted"
		'
		'dbpTerminPatId
		'
		Me.dbpTerminPatId.DbType = System.Data.DbType.Int32
		Me.dbpTerminPatId.ParameterName = "@pat_id"
		'
		'dtsTermin
		'
		Me.dtsTermin.IndexValue = Nothing
		Me.dtsTermin.Name = "dtsTermin"
		'
		'dbcCheck
		'
		Me.dbcCheck.CommandText = "PRC_CHECK_PATIENT"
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
		'dbcGruppePatient
		'
		Me.dbcGruppePatient.CommandText = "PRC_FILL_GRUPPE_PATIENT"
		Me.dbcGruppePatient.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcGruppePatient.HasResult = False
		Me.dbcGruppePatient.Name = "dbcGruppePatient"
		Me.dbcGruppePatient.Parameters.Add(Me.dbpGruppePatientBenKurz)
		Me.dbcGruppePatient.Parameters.Add(Me.dbpGruppePatientAnmZeit)
		Me.dbcGruppePatient.Parameters.Add(Me.dbpGruppePatientPatId)
		Me.dbcGruppePatient.Parameters.Add(Me.dbpGruppePatientGruId)
		Me.dbcGruppePatient.PrimaryKey = "GRP_ID"
		Me.dbcGruppePatient.TableName = "ST_GRUPPE_PATIENT"
		Me.dbcGruppePatient.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpGruppePatientBenKurz
		'
		Me.dbpGruppePatientBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpGruppePatientAnmZeit
		'
		Me.dbpGruppePatientAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpGruppePatientAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpGruppePatientPatId
		'
		Me.dbpGruppePatientPatId.DbType = System.Data.DbType.Int32
		Me.dbpGruppePatientPatId.ParameterName = "@pat_id"
		'
		'dbpGruppePatientGruId
		'
		Me.dbpGruppePatientGruId.DbType = System.Data.DbType.Int32
		Me.dbpGruppePatientGruId.ParameterName = "@gru_id"
		'
		'dtsGruppePatient
		'
		Me.dtsGruppePatient.IndexValue = Nothing
		Me.dtsGruppePatient.Name = "dtsGruppePatient"
		'
		'dbcDeleteTerminGruppe
		'
		Me.dbcDeleteTerminGruppe.CommandText = "PRC_DELETE_TERMIN_GRUPPE"
		Me.dbcDeleteTerminGruppe.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcDeleteTerminGruppe.HasResult = False
		Me.dbcDeleteTerminGruppe.Name = "dbcDeleteTerminGruppe"
		Me.dbcDeleteTerminGruppe.Parameters.Add(Me.dbpDeleteTerminGruppeBenKurz)
		Me.dbcDeleteTerminGruppe.Parameters.Add(Me.dbpDeleteTerminGruppeAnmZeit)
		Me.dbcDeleteTerminGruppe.Parameters.Add(Me.dbpDeleteTerminGruppeTerId)
		Me.dbcDeleteTerminGruppe.Parameters.Add(Me.dbpDeleteTerminGruppePatId)
		Me.dbcDeleteTerminGruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpDeleteTerminGruppeBenKurz
		'
		Me.dbpDeleteTerminGruppeBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpDeleteTerminGruppeAnmZeit
		'
		Me.dbpDeleteTerminGruppeAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpDeleteTerminGruppeAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpDeleteTerminGruppeTerId
		'
		Me.dbpDeleteTerminGruppeTerId.DbType = System.Data.DbType.Int32
		Me.dbpDeleteTerminGruppeTerId.ParameterName = "@ter_id"
		'
		'dbpDeleteTerminGruppePatId
		'
		Me.dbpDeleteTerminGruppePatId.DbType = System.Data.DbType.Int32
		Me.dbpDeleteTerminGruppePatId.ParameterName = "@pat_id"
		'
		'dtsPatienten
		'
		Me.dtsPatienten.DataMember = "ST_PATIENT"
		Me.dtsPatienten.IndexMember = "PAT_ID"
		Me.dtsPatienten.IndexValue = Nothing
		Me.dtsPatienten.Name = "dtsPatienten"
		Me.dtsPatienten.OrderMember = "PAT_NACHNAME"
		'
		'dbcFillPatienten
		'
		Me.dbcFillPatienten.CommandText = "select * from ST_PATIENT where PAT_ID = ?"
		Me.dbcFillPatienten.Name = "dbcFillPatienten"
		Me.dbcFillPatienten.Parameters.Add(Me.dbpFillPatientenPatId)
		Me.dbcFillPatienten.PrimaryKey = "PAT_ID"
		Me.dbcFillPatienten.TableName = "ST_PATIENT"
		Me.dbcFillPatienten.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpFillPatientenPatId
		'
		Me.dbpFillPatientenPatId.DbType = System.Data.DbType.Int32
		Me.dbpFillPatientenPatId.ParameterName = "@pat_id"
		'
		'dbcCheckJoinPatienten
		'
		Me.dbcCheckJoinPatienten.CommandText = "select dbo.UDF_CHECK_JOIN_PATIENT (?, ?)"
		Me.dbcCheckJoinPatienten.Name = "dbcCheckJoinPatienten"
		Me.dbcCheckJoinPatienten.Parameters.Add(Me.dbpCheckJoinPatientPatId)
		Me.dbcCheckJoinPatienten.Parameters.Add(Me.dbpCheckJoinPatientDPatId)
		Me.dbcCheckJoinPatienten.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpCheckJoinPatientPatId
		'
		Me.dbpCheckJoinPatientPatId.DbType = System.Data.DbType.Int32
		Me.dbpCheckJoinPatientPatId.ParameterName = "@pat_id"
		'
		'dbpCheckJoinPatientDPatId
		'
		Me.dbpCheckJoinPatientDPatId.DbType = System.Data.DbType.Int32
		Me.dbpCheckJoinPatientDPatId.ParameterName = "@dublette_id"
		'
		'dbcJoinPatient
		'
		Me.dbcJoinPatient.CommandText = "PRC_JOIN_PATIENT"
		Me.dbcJoinPatient.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcJoinPatient.Name = "dbcJoinPatient"
		Me.dbcJoinPatient.Parameters.Add(Me.dbpJoinPatientBenKurz)
		Me.dbcJoinPatient.Parameters.Add(Me.dbpJoinPatientAnmZeit)
		Me.dbcJoinPatient.Parameters.Add(Me.dbpJoinPatientPatId)
		Me.dbcJoinPatient.Parameters.Add(Me.dbpJoinPatientDubletteId)
		Me.dbcJoinPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpJoinPatientBenKurz
		'
		Me.dbpJoinPatientBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpJoinPatientAnmZeit
		'
		Me.dbpJoinPatientAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpJoinPatientAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpJoinPatientPatId
		'
		Me.dbpJoinPatientPatId.DbType = System.Data.DbType.Int32
		Me.dbpJoinPatientPatId.ParameterName = "@pat_id"
		'
		'dbpJoinPatientDubletteId
		'
		Me.dbpJoinPatientDubletteId.DbType = System.Data.DbType.Int32
		Me.dbpJoinPatientDubletteId.ParameterName = "@dublette_id"
		'
		'dbcFillWarteliste
		'
		Me.dbcFillWarteliste.CommandText = "PRC_FILL_TERMIN_WARTELISTE"
		Me.dbcFillWarteliste.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcFillWarteliste.Name = "dbcFillWarteliste"
		Me.dbcFillWarteliste.Parameters.Add(Me.dbpFillWartelisteBenKurz)
		Me.dbcFillWarteliste.Parameters.Add(Me.dbpFillWartelisteAnmZeit)
		Me.dbcFillWarteliste.Parameters.Add(Me.dbpFillWartelisteTerId)
		Me.dbcFillWarteliste.TableName = "ST_TERMIN_WARTELISTE"
		Me.dbcFillWarteliste.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpFillWartelisteBenKurz
		'
		Me.dbpFillWartelisteBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpFillWartelisteAnmZeit
		'
		Me.dbpFillWartelisteAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpFillWartelisteAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpFillWartelisteTerId
		'
		Me.dbpFillWartelisteTerId.DbType = System.Data.DbType.Int32
		Me.dbpFillWartelisteTerId.ParameterName = "@ter_id"
		'
		'dbcCreateTerminWarteliste
		'
		Me.dbcCreateTerminWarteliste.CommandText = "PRC_CREATE_TERMIN_WARTELISTE"
		Me.dbcCreateTerminWarteliste.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcCreateTerminWarteliste.Name = "dbcCreateTerminWarteliste"
		Me.dbcCreateTerminWarteliste.Parameters.Add(Me.dbpCreateTerminWartelisteBenKurz)
		Me.dbcCreateTerminWarteliste.Parameters.Add(Me.dbpCreateTerminWartelisteAnmZeit)
		Me.dbcCreateTerminWarteliste.Parameters.Add(Me.dbpCreateTerminWartelisteTerId)
		Me.dbcCreateTerminWarteliste.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpCreateTerminWartelisteBenKurz
		'
		Me.dbpCreateTerminWartelisteBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpCreateTerminWartelisteAnmZeit
		'
		Me.dbpCreateTerminWartelisteAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpCreateTerminWartelisteAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpCreateTerminWartelisteTerId
		'
		Me.dbpCreateTerminWartelisteTerId.DbType = System.Data.DbType.Int32
		Me.dbpCreateTerminWartelisteTerId.ParameterName = "@ter_id"
		'
		'dtsWarteliste
		'
		Me.dtsWarteliste.IndexValue = Nothing
		Me.dtsWarteliste.Name = "dtsWarteliste"
		'
		'dbcWarteliste
		'
		Me.dbcWarteliste.CommandText = "PRC_FILL_PATIENT_WARTELISTE"
		Me.dbcWarteliste.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcWarteliste.Name = "dbcWarteliste"
		Me.dbcWarteliste.Parameters.Add(Me.dbpWartelisteBenKurz)
		Me.dbcWarteliste.Parameters.Add(Me.dbpWartelisteAnmZeit)
		Me.dbcWarteliste.Parameters.Add(Me.dbpWartelistePatId)
		Me.dbcWarteliste.PrimaryKey = "TER_ID"
		Me.dbcWarteliste.TableName = "ST_TERMIN"
		Me.dbcWarteliste.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpWartelisteBenKurz
		'
		Me.dbpWartelisteBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpWartelisteAnmZeit
		'
		Me.dbpWartelisteAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpWartelisteAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpWartelistePatId
		'
		Me.dbpWartelistePatId.DbType = System.Data.DbType.Int32
		Me.dbpWartelistePatId.ParameterName = "@pat_id"
		'
		'plzPatient
		'
		Me.plzPatient.Land = "D"
		'
		'setShowDeleted
		'
		Me.setShowDeleted.DefaultValue = ""
		Me.setShowDeleted.Group = "Global"
		Me.setShowDeleted.SettingName = "ShowDeleted"
		Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.Local
		'
		'setTerminWahrgenommen
		'
		Me.setTerminWahrgenommen.DefaultValue = "Green"
		Me.setTerminWahrgenommen.Group = "TerminstatusColor"
		Me.setTerminWahrgenommen.SettingName = "WAHRGENOMMEN"
		'
		'setTerminAusgefallen
		'
		Me.setTerminAusgefallen.DefaultValue = "OrangeRed"
		Me.setTerminAusgefallen.Group = "TerminstatusColor"
		Me.setTerminAusgefallen.SettingName = "AUSGEFALLEN"
		'
		'setTerminReserviert
		'
		Me.setTerminReserviert.DefaultValue = "DeepSkyBlue"
		Me.setTerminReserviert.Group = "TerminstatusColor"
		Me.setTerminReserviert.SettingName = "RESERVIERT"
		'
		'setTerminFrei
		'
		Me.setTerminFrei.DefaultValue = "White"
		Me.setTerminFrei.Group = "TerminstatusColor"
		Me.setTerminFrei.SettingName = "FREI"
		'
		'setTerminTerminiert
		'
		Me.setTerminTerminiert.DefaultValue = "Navy"
		Me.setTerminTerminiert.Group = "TerminstatusColor"
		Me.setTerminTerminiert.SettingName = "TERMINIERT"
		'
		'setTerminAbgesagt
		'
		Me.setTerminAbgesagt.DefaultValue = "DarkOrange"
		Me.setTerminAbgesagt.Group = "TerminstatusColor"
		Me.setTerminAbgesagt.SettingName = "ABGESAGT"
		'
		'setWartelisteSms
		'
		Me.setWartelisteSms.DefaultValue = "False"
		Me.setWartelisteSms.Group = "Gruppe"
		Me.setWartelisteSms.SettingName = "WartelisteSms"
		'
		'setPatientTerminSort
		'
		Me.setPatientTerminSort.DefaultValue = "1"
		Me.setPatientTerminSort.Group = "Global"
		Me.setPatientTerminSort.SettingName = "PatientTerminSort"
		'
		'setPatientValnotia
		'
		Me.setPatientValnotia.DefaultValue = "False"
		Me.setPatientValnotia.Group = "Extension"
		Me.setPatientValnotia.SettingName = "PatientValnotia"
		'
		'btnDeactivate
		'
		Me.btnDeactivate.ImageIndex = 4
		Me.btnDeactivate.Text = "&Deaktivieren"
		Me.btnDeactivate.ToolTipText = "Deaktivieren"
		'
		'btnErweitert
		'
		Me.btnErweitert.ImageIndex = 3
		Me.btnErweitert.Text = "&Erweitert"
		Me.btnErweitert.ToolTipText = "Erweitert"
		'
		'dbcFillPatientMandant
		'
		Me.dbcFillPatientMandant.CommandText = "SELECT *, (SELECT COUNT(*) FROM ST_PATIENT_MANDANT WHERE PMA_MAN_ID = MAN_ID AND " & _
			"PMA_PAT_ID = ?) AS FOUND FROM ST_MANDANT WHERE MAN_STATUS = " & Global.Microsoft.VisualBasic.ChrW(39) & "A" & Global.Microsoft.VisualBasic.ChrW(39)
		Me.dbcFillPatientMandant.Name = "dbcFillPatientMandant"
		Me.dbcFillPatientMandant.Parameters.Add(Me.dbpFillPatientMandantPatId)
		Me.dbcFillPatientMandant.PrimaryKey = "MAN_ID"
		Me.dbcFillPatientMandant.TableName = "ST_MANDANT"
		Me.dbcFillPatientMandant.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpFillPatientMandantPatId
		'
		Me.dbpFillPatientMandantPatId.DbType = System.Data.DbType.Int32
		Me.dbpFillPatientMandantPatId.ParameterName = "@pat_id"
		'
		'dbpUpdateKategorie
		'
		Me.dbpUpdateKategorie.DbType = System.Data.DbType.Boolean
		Me.dbpUpdateKategorie.ParameterName = "@kategorie"
		'
		'dbcTermineZukunft
		'
		Me.dbcTermineZukunft.CommandText = "SELECT COUNT(*) FROM ST_TERMIN WHERE TER_PAT_ID = ? AND TER_DELETED <> 1 AND TER_" & _
			"BEGINN > CONVERT(datetime, DATEDIFF(day, 0, GETDATE()))"
		Me.dbcTermineZukunft.Name = "dbcTermineZukunft"
		Me.dbcTermineZukunft.Parameters.Add(Me.dbpTermineZukunftPatId)
		Me.dbcTermineZukunft.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpTermineZukunftPatId
		'
		Me.dbpTermineZukunftPatId.DbType = System.Data.DbType.Int32
		Me.dbpTermineZukunftPatId.ParameterName = "@pat_id"
		'
		'PatientDialog
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(680, 412)
		Me.Controls.Add(Me.panData)
		Me.Dirty = True
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MinimumSize = New System.Drawing.Size(696, 436)
		Me.Name = "PatientDialog"
		Me.Text = "Patient"
		Me.Controls.SetChildIndex(Me.barCommand, 0)
		Me.Controls.SetChildIndex(Me.panData, 0)
		Me.tabData.ResumeLayout(False)
		Me.tabAllgemein.ResumeLayout(False)
		Me.panAllgemein.ResumeLayout(False)
		Me.panAllgemeinRight.ResumeLayout(False)
		Me.panAllgemeinRight.PerformLayout()
		Me.panAllgemeinLeft.ResumeLayout(False)
		Me.panMandant.ResumeLayout(False)
		Me.panMandantRight.ResumeLayout(False)
		Me.panMandantLeft.ResumeLayout(False)
		Me.tabAdresse.ResumeLayout(False)
		Me.panAdresse.ResumeLayout(False)
		Me.panAdresseRight.ResumeLayout(False)
		Me.panAdresseRight.PerformLayout()
		Me.panAdresseLeft.ResumeLayout(False)
		Me.tabVersicherung.ResumeLayout(False)
		Me.panVersicherung.ResumeLayout(False)
		Me.panVersicherungRight.ResumeLayout(False)
		Me.panVersicherungRight.PerformLayout()
		Me.panVersicherungLeft.ResumeLayout(False)
		Me.tabTermine.ResumeLayout(False)
		Me.panTermin.ResumeLayout(False)
		CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabWarteliste.ResumeLayout(False)
		Me.panWarteliste.ResumeLayout(False)
		CType(Me.grdWarteliste, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabGruppen.ResumeLayout(False)
		CType(Me.grdGruppen, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabMandanten.ResumeLayout(False)
		CType(Me.grdMandant, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabDubletten.ResumeLayout(False)
		Me.PanelBase2.ResumeLayout(False)
		CType(Me.grdDubletten, System.ComponentModel.ISupportInitialize).EndInit()
		Me.panData.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
End Class
