Partial Class EinstellungenDialog
    Inherits Priderex.Control.DialogBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.panData = New Priderex.Control.PanelBase()
        Me.tabEinstellungen = New Priderex.Control.TabControlBase()
        Me.tabAllgemein = New System.Windows.Forms.TabPage()
        Me.panDataRight = New System.Windows.Forms.Panel()
        Me.panDataLeft = New System.Windows.Forms.Panel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblKurz = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblWegezeit = New System.Windows.Forms.Label()
        Me.lblTimer = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtName = New Priderex.Control.TextBoxBase()
        Me.txtKurz = New System.Windows.Forms.Label()
        Me.txtText = New Priderex.Control.TextBoxBase()
        Me.numWegezeit = New Priderex.Control.IntegerUpDownBase()
        Me.lblWegezeit2 = New System.Windows.Forms.Label()
        Me.numTimer = New Priderex.Control.IntegerUpDownBase()
        Me.lblTimer2 = New System.Windows.Forms.Label()
        Me.lblTimer3 = New System.Windows.Forms.Label()
        Me.chkBackup = New Priderex.Control.CheckBoxBase()
        Me.chkOnlineUpdate = New Priderex.Control.CheckBoxBase()
        Me.tabZeit = New System.Windows.Forms.TabPage()
        Me.panZeitTop2 = New System.Windows.Forms.Panel()
        Me.panZeitTop3 = New System.Windows.Forms.Panel()
        Me.panZeitTop1 = New Priderex.Control.PanelBase()
        Me.panZeitRight1 = New Priderex.Control.PanelBase()
        Me.panZeitLeft1 = New System.Windows.Forms.Panel()
        Me.lblBeginn = New System.Windows.Forms.Label()
        Me.lblEnde = New System.Windows.Forms.Label()
        Me.lblTakt = New System.Windows.Forms.Label()
        Me.dteBeginn = New Priderex.Control.CalendarComboBase()
        Me.lblBeginn2 = New System.Windows.Forms.Label()
        Me.dteEnde = New Priderex.Control.CalendarComboBase()
        Me.lblEnde2 = New System.Windows.Forms.Label()
        Me.numTakt = New Priderex.Control.IntegerUpDownBase()
        Me.lblTakt2 = New System.Windows.Forms.Label()
        Me.chk5in2 = New Priderex.Control.CheckBoxBase()
        Me.lblTimestamp = New System.Windows.Forms.Label()
        Me.calTimestamp = New Priderex.Control.CalendarComboBase()
        Me.panZeitContainer = New System.Windows.Forms.Panel()
        Me.grdPlan = New Priderex.Control.TimeStatusGrid()
        Me.grpSettings = New Priderex.Control.GroupBoxBase()
        Me.radGeoeffnet = New System.Windows.Forms.RadioButton()
        Me.btnGeoeffnet = New System.Windows.Forms.Button()
        Me.radReserve = New System.Windows.Forms.RadioButton()
        Me.btnReserve = New System.Windows.Forms.Button()
        Me.radGeschlossen = New System.Windows.Forms.RadioButton()
        Me.btnGeschlossen = New System.Windows.Forms.Button()
        Me.tabOptionen = New System.Windows.Forms.TabPage()
        Me.panCheckPast = New System.Windows.Forms.Panel()
        Me.chkAllowPast = New Priderex.Control.CheckBoxBase()
        Me.lblCheckPast = New System.Windows.Forms.Label()
        Me.panCheckFuture = New System.Windows.Forms.Panel()
        Me.chkAllowFuture = New Priderex.Control.CheckBoxBase()
        Me.lblCheckFuture = New System.Windows.Forms.Label()
        Me.panCheckWork = New System.Windows.Forms.Panel()
        Me.chkAllowNotAvailable = New Priderex.Control.CheckBoxBase()
        Me.lblCheckWork = New System.Windows.Forms.Label()
        Me.panInit = New System.Windows.Forms.Panel()
        Me.chkInit = New Priderex.Control.CheckBoxBase()
        Me.lblInit = New System.Windows.Forms.Label()
        Me.lblHorizont = New System.Windows.Forms.Label()
        Me.numHorizont = New Priderex.Control.IntegerUpDownBase()
        Me.lblIntervall = New System.Windows.Forms.Label()
        Me.numIntervall = New Priderex.Control.IntegerUpDownBase()
        Me.panAutoFill = New System.Windows.Forms.Panel()
        Me.chkAutoFillPatient = New Priderex.Control.CheckBoxBase()
        Me.lblAutoFillPatient = New System.Windows.Forms.Label()
        Me.chkAutoFillAuftrag = New Priderex.Control.CheckBoxBase()
        Me.panConfirmDrag = New System.Windows.Forms.Panel()
        Me.chkConfirmDrag = New Priderex.Control.CheckBoxBase()
        Me.lblConfirmDrag = New System.Windows.Forms.Label()
        Me.lblKartenleser = New System.Windows.Forms.Label()
        Me.txtCtApi = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnKartenleser = New Janus.Windows.EditControls.UIButton()
        Me.cboPort = New Priderex.Control.DbComboBox()
        Me.lblTerminheld = New System.Windows.Forms.Label()
        Me.btnWebApiSync = New Janus.Windows.EditControls.UIButton()
        Me.ofdKartenleser = New System.Windows.Forms.OpenFileDialog()
        Me.tabAnzeige = New System.Windows.Forms.TabPage()
        Me.panTerminRight = New System.Windows.Forms.Panel()
        Me.panTerminLeft = New System.Windows.Forms.Panel()
        Me.lblTermin = New System.Windows.Forms.Label()
        Me.lblSymbol = New System.Windows.Forms.Label()
        Me.lblTerminstatus = New System.Windows.Forms.Label()
        Me.lblZeitspalten = New System.Windows.Forms.Label()
        Me.grpTermin = New Priderex.Control.GroupBoxBase()
        Me.radTerminStandard = New Janus.Windows.EditControls.UIRadioButton()
        Me.radTerminBenutzer = New Janus.Windows.EditControls.UIRadioButton()
        Me.chkTerminNachname = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTerminVorname = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTerminUhrzeit = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTerminLeistung = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTerminText = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTerminZahl = New Janus.Windows.EditControls.UICheckBox()
        Me.grpSymbol = New Priderex.Control.GroupBoxBase()
        Me.chkGruppe = New Janus.Windows.EditControls.UICheckBox()
        Me.chkSerie = New Janus.Windows.EditControls.UICheckBox()
        Me.chkVorbereitung = New Janus.Windows.EditControls.UICheckBox()
        Me.chkGeschlecht = New Janus.Windows.EditControls.UICheckBox()
        Me.chkZuzahlung = New Janus.Windows.EditControls.UICheckBox()
        Me.chkBesprechung = New Janus.Windows.EditControls.UICheckBox()
        Me.chkInfo = New Janus.Windows.EditControls.UICheckBox()
        Me.grpStatus = New Priderex.Control.GroupBoxBase()
        Me.lblStatusAbgesagt = New System.Windows.Forms.Label()
        Me.btnAbgesagt = New System.Windows.Forms.Button()
        Me.lblStatusAusgefallen = New System.Windows.Forms.Label()
        Me.btnAusgefallen = New System.Windows.Forms.Button()
        Me.lblStatusFrei = New System.Windows.Forms.Label()
        Me.btnFrei = New System.Windows.Forms.Button()
        Me.lblStatusReserviert = New System.Windows.Forms.Label()
        Me.btnReserviert = New System.Windows.Forms.Button()
        Me.lblStatusTerminiert = New System.Windows.Forms.Label()
        Me.btnTerminiert = New System.Windows.Forms.Button()
        Me.lblStatusWahrgenommen = New System.Windows.Forms.Label()
        Me.btnWahrgenommen = New System.Windows.Forms.Button()
        Me.lblFarbeHausbesuch = New System.Windows.Forms.Label()
        Me.btnFarbeHausbesuch = New System.Windows.Forms.Button()
        Me.lblFarbeUrlaub = New System.Windows.Forms.Label()
        Me.btnFarbeUrlaub = New System.Windows.Forms.Button()
        Me.lblFarbeFeiertag = New System.Windows.Forms.Label()
        Me.btnFarbeFeiertag = New System.Windows.Forms.Button()
        Me.lblFarbePatientenkalender = New System.Windows.Forms.Label()
        Me.btnFarbePatientenkalender = New System.Windows.Forms.Button()
        Me.chkShowAbgesagt = New Janus.Windows.EditControls.UICheckBox()
        Me.chkShowAusgefallen = New Janus.Windows.EditControls.UICheckBox()
        Me.numZeitspalten = New Priderex.Control.IntegerUpDownBase()
        Me.chkTimeToolTip = New Priderex.Control.CheckBoxBase()
        Me.chkNotModal = New Janus.Windows.EditControls.UICheckBox()
        Me.tabFeiertage = New System.Windows.Forms.TabPage()
        Me.grdFeiertage = New Priderex.Control.GridExBase()
        Me.btnNewFeiertag = New System.Windows.Forms.Button()
        Me.btnCalcFeiertage = New System.Windows.Forms.Button()
        Me.btnImportFeiertage = New System.Windows.Forms.Button()
        Me.btnDeleteFeiertage = New System.Windows.Forms.Button()
        Me.tabDruckvorlagen = New System.Windows.Forms.TabPage()
        Me.grpTerminzettel = New Priderex.Control.GroupBoxBase()
        Me.radStandard = New Janus.Windows.EditControls.UIRadioButton()
        Me.radDruckvorlage = New Janus.Windows.EditControls.UIRadioButton()
        Me.txtTerminzettel = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnTerminzettel = New Janus.Windows.EditControls.UIButton()
        Me.btnTerminzettelDrucker = New Janus.Windows.EditControls.UIButton()
        Me.lblTerminzettel = New System.Windows.Forms.Label()
        Me.lblTerminliste = New System.Windows.Forms.Label()
        Me.txtTerminliste = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnTerminliste = New Janus.Windows.EditControls.UIButton()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.cboPrinter = New Priderex.Control.ComboBoxBase()
        Me.lblPrinterWarning = New System.Windows.Forms.Label()
        Me.grdReport = New Priderex.Control.GridExBase()
        Me.btnImportReport = New System.Windows.Forms.Button()
        Me.btnChangeReport = New System.Windows.Forms.Button()
        Me.btnActivateReport = New System.Windows.Forms.Button()
        Me.btnDeleteReport = New System.Windows.Forms.Button()
        Me.chkReportActive = New Janus.Windows.EditControls.UICheckBox()
        Me.tabMail = New System.Windows.Forms.TabPage()
        Me.panMailRight = New Priderex.Control.PanelBase()
        Me.panMailLeft = New Priderex.Control.PanelBase()
        Me.lblSMTPServer = New System.Windows.Forms.Label()
        Me.lblSmtpPort = New System.Windows.Forms.Label()
        Me.lblSmtpSSL = New System.Windows.Forms.Label()
        Me.lblSmtpBenutzer = New System.Windows.Forms.Label()
        Me.lblSmtpPasswort = New System.Windows.Forms.Label()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblCc = New System.Windows.Forms.Label()
        Me.lblBcc = New System.Windows.Forms.Label()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.txtSMTPServer = New Priderex.Control.TextBoxBase()
        Me.numSmtpPort = New Priderex.Control.IntegerUpDownBase()
        Me.chkSmtpSSL = New Priderex.Control.CheckBoxBase()
        Me.txtSmtpBenutzer = New Priderex.Control.TextBoxBase()
        Me.txtSmtpPasswort = New Priderex.Control.TextBoxBase()
        Me.txtFrom = New Priderex.Control.TextBoxBase()
        Me.txtCc = New Priderex.Control.TextBoxBase()
        Me.txtBcc = New Priderex.Control.TextBoxBase()
        Me.txtSubject = New Priderex.Control.TextBoxBase()
        Me.btnDurchsuchen = New System.Windows.Forms.Button()
        Me.lblTemplateVorhanden = New System.Windows.Forms.Label()
        Me.rtfTemplate = New System.Windows.Forms.RichTextBox()
        Me.ofdVorlage = New System.Windows.Forms.OpenFileDialog()
        Me.tabSMS = New System.Windows.Forms.TabPage()
        Me.PanelBase1 = New Priderex.Control.PanelBase()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSmsUser = New Priderex.Control.TextBoxBase()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSMSPassword = New Priderex.Control.TextBoxBase()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSMSClientNumber = New Priderex.Control.TextBoxBase()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkSMSSingleAppointment = New Priderex.Control.CheckBoxBase()
        Me.lblSMSSingle = New System.Windows.Forms.Label()
        Me.chkSMSGroupAppointment = New Priderex.Control.CheckBoxBase()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblVorlauf = New System.Windows.Forms.Label()
        Me.cboSmsVorlauf = New Priderex.Control.DbComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSMSSender = New Priderex.Control.TextBoxBase()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSMSText = New Priderex.Control.TextBoxBase()
        Me.tabMandanten = New System.Windows.Forms.TabPage()
        Me.panMandantRight = New Priderex.Control.PanelBase()
        Me.panMandantLeft = New Priderex.Control.PanelBase()
        Me.grdMandant = New Priderex.Control.GridExBase()
        Me.grpOrdner = New Priderex.Control.GroupBoxBase()
        Me.lblOrdner = New System.Windows.Forms.Label()
        Me.lblBenutzer = New System.Windows.Forms.Label()
        Me.lstBenutzer = New Priderex.Control.LinkList()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dtsLizenz = New Priderex.Common.DbDataSet()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateName = New Priderex.Common.DbParameter()
        Me.dbpUpdateText = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbcMandantPlan = New Priderex.Common.DbCommand()
        Me.dbpLoadPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanWert = New Priderex.Common.DbParameter()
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
        Me.dbcMandant = New Priderex.Common.DbCommand()
        Me.dbpMandantDeleted = New Priderex.Common.DbParameter()
        Me.dbpMandantInactive = New Priderex.Common.DbParameter()
        Me.dbcLoadFeiertage = New Priderex.Common.DbCommand()
        Me.dbcReport = New Priderex.Common.DbCommand()
        Me.dbpReportBenKurz = New Priderex.Common.DbParameter()
        Me.dbpReportAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpReportBereich = New Priderex.Common.DbParameter()
        Me.dbpReportDeleted = New Priderex.Common.DbParameter()
        Me.dbpReportInactive = New Priderex.Common.DbParameter()
        Me.dbcUpdateReportActive = New Priderex.Common.DbCommand()
        Me.dbpUpdateReportActiveBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateReportActiveAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateReportActiveId = New Priderex.Common.DbParameter()
        Me.dbcCheckReport = New Priderex.Common.DbCommand()
        Me.dbpCheckReportBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCheckReportAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCheckReportId = New Priderex.Common.DbParameter()
        Me.dbcDelete = New Priderex.Common.DbCommand()
        Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteTableName = New Priderex.Common.DbParameter()
        Me.dbpDeletePrefix = New Priderex.Common.DbParameter()
        Me.dbpDeleteId = New Priderex.Common.DbParameter()
        Me.setGeoeffnetColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setReserveColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setGeschlossenColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setAbgesagtColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setAusgefallenColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setFreiColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setReserviertColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminiertColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setWahrgenommenColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setHausbesuchColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setPatientenkalenderColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setUrlaubColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setFeiertagColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setBeginn = New Priderex.TelteVex.Database.DbSetting()
        Me.setEnde = New Priderex.TelteVex.Database.DbSetting()
        Me.setTakt = New Priderex.TelteVex.Database.DbSetting()
        Me.set5in2 = New Priderex.TelteVex.Database.DbSetting()
        Me.setWegezeit = New Priderex.TelteVex.Database.DbSetting()
        Me.setTimer = New Priderex.TelteVex.Database.DbSetting()
        Me.setBackup = New Priderex.TelteVex.Database.DbSetting()
        Me.setOnlineUpdate = New Priderex.TelteVex.Database.DbSetting()
        Me.setCheckPast = New Priderex.TelteVex.Database.DbSetting()
        Me.setCheckFuture = New Priderex.TelteVex.Database.DbSetting()
        Me.setCheckWork = New Priderex.TelteVex.Database.DbSetting()
        Me.setInit = New Priderex.TelteVex.Database.DbSetting()
        Me.setHorizont = New Priderex.TelteVex.Database.DbSetting()
        Me.setIntervall = New Priderex.TelteVex.Database.DbSetting()
        Me.setAutoFillPatient = New Priderex.TelteVex.Database.DbSetting()
        Me.setAutoFillAuftrag = New Priderex.TelteVex.Database.DbSetting()
        Me.setConfirmDrag = New Priderex.TelteVex.Database.DbSetting()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellMode = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellLastName = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellFirstName = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellTime = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellActivity = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellTerminText = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellTerminZahl = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconGruppe = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconSerie = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconAusnahme = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconVorbereitung = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconNachbereitung = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconVornachbereitung = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconMaennlich = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconWeiblich = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconZuzahlung = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconBesprechung = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconInfo = New Priderex.TelteVex.Database.DbSetting()
        Me.setShowAbgesagt = New Priderex.TelteVex.Database.DbSetting()
        Me.setShowAusgefallen = New Priderex.TelteVex.Database.DbSetting()
        Me.setModal = New Priderex.TelteVex.Database.DbSetting()
        Me.setZeitspalten = New Priderex.TelteVex.Database.DbSetting()
        Me.setTimeToolTip = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminzettel = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminzettelStandard = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminzettelPage = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminliste = New Priderex.TelteVex.Database.DbSetting()
        Me.setPrinter = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailServer = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailPort = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailSSL = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailBenutzer = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailPasswort = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailFrom = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailCC = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailBCC = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailSubject = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailTemplate = New Priderex.TelteVex.Database.DbSetting()
        Me.setMailStencil = New Priderex.TelteVex.Database.DbSetting()
        Me.panData.SuspendLayout()
        Me.tabEinstellungen.SuspendLayout()
        Me.tabAllgemein.SuspendLayout()
        Me.panDataRight.SuspendLayout()
        Me.panDataLeft.SuspendLayout()
        Me.tabZeit.SuspendLayout()
        Me.panZeitTop2.SuspendLayout()
        Me.panZeitTop3.SuspendLayout()
        Me.panZeitTop1.SuspendLayout()
        Me.panZeitRight1.SuspendLayout()
        Me.panZeitLeft1.SuspendLayout()
        Me.panZeitContainer.SuspendLayout()
        CType(Me.grpSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSettings.SuspendLayout()
        Me.tabOptionen.SuspendLayout()
        Me.panCheckPast.SuspendLayout()
        Me.panCheckFuture.SuspendLayout()
        Me.panCheckWork.SuspendLayout()
        Me.panInit.SuspendLayout()
        Me.panAutoFill.SuspendLayout()
        Me.panConfirmDrag.SuspendLayout()
        Me.tabAnzeige.SuspendLayout()
        Me.panTerminRight.SuspendLayout()
        Me.panTerminLeft.SuspendLayout()
        CType(Me.grpTermin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTermin.SuspendLayout()
        CType(Me.grpSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSymbol.SuspendLayout()
        CType(Me.grpStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStatus.SuspendLayout()
        Me.tabFeiertage.SuspendLayout()
        Me.tabDruckvorlagen.SuspendLayout()
        CType(Me.grpTerminzettel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTerminzettel.SuspendLayout()
        Me.tabMail.SuspendLayout()
        Me.panMailRight.SuspendLayout()
        Me.panMailLeft.SuspendLayout()
        Me.tabSMS.SuspendLayout()
        Me.PanelBase1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tabMandanten.SuspendLayout()
        Me.panMandantRight.SuspendLayout()
        Me.panMandantLeft.SuspendLayout()
        CType(Me.grpOrdner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOrdner.SuspendLayout()
        CType(Me.grdFeiertage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdMandant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.tabEinstellungen)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Size = New System.Drawing.Size(600, 446)
        Me.panData.Name = "panData"
        Me.panData.TabIndex = 0
        '
        'tabEinstellungen
        '
        Me.tabEinstellungen.Controls.Add(Me.tabAllgemein)
        Me.tabEinstellungen.Controls.Add(Me.tabZeit)
        Me.tabEinstellungen.Controls.Add(Me.tabOptionen)
        Me.tabEinstellungen.Controls.Add(Me.tabAnzeige)
        Me.tabEinstellungen.Controls.Add(Me.tabFeiertage)
        Me.tabEinstellungen.Controls.Add(Me.tabDruckvorlagen)
        Me.tabEinstellungen.Controls.Add(Me.tabMail)
        Me.tabEinstellungen.Controls.Add(Me.tabSMS)
        Me.tabEinstellungen.Controls.Add(Me.tabMandanten)
        Me.tabEinstellungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabEinstellungen.Location = New System.Drawing.Point(0, 0)
        Me.tabEinstellungen.SelectedIndex = 0
        Me.tabEinstellungen.Size = New System.Drawing.Size(600, 446)
        Me.tabEinstellungen.Name = "tabEinstellungen"
        Me.tabEinstellungen.TabIndex = 0
        '
        'tabAllgemein
        '
        Me.tabAllgemein.Controls.Add(Me.panDataRight)
        Me.tabAllgemein.Controls.Add(Me.panDataLeft)
        Me.tabAllgemein.Location = New System.Drawing.Point(4, 22)
        Me.tabAllgemein.Size = New System.Drawing.Size(592, 420)
        Me.tabAllgemein.Text = "Allgemein"
        Me.tabAllgemein.Name = "tabAllgemein"
        Me.tabAllgemein.TabIndex = 0
        '
        'panDataRight
        '
        Me.panDataRight.Controls.Add(Me.txtName)
        Me.panDataRight.Controls.Add(Me.txtKurz)
        Me.panDataRight.Controls.Add(Me.txtText)
        Me.panDataRight.Controls.Add(Me.numWegezeit)
        Me.panDataRight.Controls.Add(Me.lblWegezeit2)
        Me.panDataRight.Controls.Add(Me.numTimer)
        Me.panDataRight.Controls.Add(Me.lblTimer2)
        Me.panDataRight.Controls.Add(Me.lblTimer3)
        Me.panDataRight.Controls.Add(Me.chkBackup)
        Me.panDataRight.Controls.Add(Me.chkOnlineUpdate)
        Me.panDataRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDataRight.Location = New System.Drawing.Point(120, 0)
        Me.panDataRight.Size = New System.Drawing.Size(472, 420)
        Me.panDataRight.Name = "panDataRight"
        Me.panDataRight.TabIndex = 0
        '
        'panDataLeft
        '
        Me.panDataLeft.Controls.Add(Me.lblName)
        Me.panDataLeft.Controls.Add(Me.lblKurz)
        Me.panDataLeft.Controls.Add(Me.lblText)
        Me.panDataLeft.Controls.Add(Me.lblWegezeit)
        Me.panDataLeft.Controls.Add(Me.lblTimer)
        Me.panDataLeft.Controls.Add(Me.Label4)
        Me.panDataLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panDataLeft.Location = New System.Drawing.Point(0, 0)
        Me.panDataLeft.Size = New System.Drawing.Size(120, 420)
        Me.panDataLeft.Name = "panDataLeft"
        Me.panDataLeft.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(10, 10)
        Me.lblName.Size = New System.Drawing.Size(100, 13)
        Me.lblName.Text = "Name"
        Me.lblName.Name = "lblName"
        Me.lblName.TabIndex = 0
        '
        'lblKurz
        '
        Me.lblKurz.Location = New System.Drawing.Point(10, 36)
        Me.lblKurz.Size = New System.Drawing.Size(100, 13)
        Me.lblKurz.Text = "Kurzname"
        Me.lblKurz.Name = "lblKurz"
        Me.lblKurz.TabIndex = 1
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(10, 62)
        Me.lblText.Size = New System.Drawing.Size(100, 13)
        Me.lblText.Text = "Text"
        Me.lblText.Name = "lblText"
        Me.lblText.TabIndex = 2
        '
        'lblWegezeit
        '
        Me.lblWegezeit.Location = New System.Drawing.Point(10, 130)
        Me.lblWegezeit.Size = New System.Drawing.Size(100, 13)
        Me.lblWegezeit.Text = "Wegezeit"
        Me.lblWegezeit.Name = "lblWegezeit"
        Me.lblWegezeit.TabIndex = 3
        '
        'lblTimer
        '
        Me.lblTimer.Location = New System.Drawing.Point(10, 156)
        Me.lblTimer.Size = New System.Drawing.Size(100, 13)
        Me.lblTimer.Text = "Aktualisierung"
        Me.lblTimer.Name = "lblTimer"
        Me.lblTimer.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 210)
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.Text = "Programm"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 5
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.SystemColors.Info
        Me.txtName.Location = New System.Drawing.Point(10, 6)
        Me.txtName.MaxLength = 50
        Me.txtName.Required = True
        Me.txtName.Size = New System.Drawing.Size(322, 20)
        Me.txtName.ValidateName = "Name"
        Me.txtName.Name = "txtName"
        Me.txtName.TabIndex = 0
        '
        'txtKurz
        '
        Me.txtKurz.Location = New System.Drawing.Point(10, 36)
        Me.txtKurz.Size = New System.Drawing.Size(322, 13)
        Me.txtKurz.Text = ""
        Me.txtKurz.Name = "txtKurz"
        Me.txtKurz.TabIndex = 1
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(10, 58)
        Me.txtText.MaxLength = 1000
        Me.txtText.Multiline = True
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(322, 60)
        Me.txtText.Name = "txtText"
        Me.txtText.TabIndex = 2
        '
        'numWegezeit
        '
        Me.numWegezeit.Increment = 5
        Me.numWegezeit.Location = New System.Drawing.Point(10, 126)
        Me.numWegezeit.Maximum = 120
        Me.numWegezeit.Minimum = 0
        Me.numWegezeit.Size = New System.Drawing.Size(60, 20)
        Me.numWegezeit.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numWegezeit.Value = 10
        Me.numWegezeit.Name = "numWegezeit"
        Me.numWegezeit.TabIndex = 3
        '
        'lblWegezeit2
        '
        Me.lblWegezeit2.Location = New System.Drawing.Point(74, 130)
        Me.lblWegezeit2.Size = New System.Drawing.Size(160, 13)
        Me.lblWegezeit2.Text = "Minuten bei Hausbesuchen"
        Me.lblWegezeit2.Name = "lblWegezeit2"
        Me.lblWegezeit2.TabIndex = 4
        '
        'numTimer
        '
        Me.numTimer.Increment = 1
        Me.numTimer.Location = New System.Drawing.Point(10, 152)
        Me.numTimer.Maximum = 3600
        Me.numTimer.Minimum = 1
        Me.numTimer.Size = New System.Drawing.Size(60, 20)
        Me.numTimer.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numTimer.Value = 5
        Me.numTimer.Name = "numTimer"
        Me.numTimer.TabIndex = 5
        '
        'lblTimer2
        '
        Me.lblTimer2.Location = New System.Drawing.Point(74, 156)
        Me.lblTimer2.Size = New System.Drawing.Size(60, 13)
        Me.lblTimer2.Text = "Sekunden"
        Me.lblTimer2.Name = "lblTimer2"
        Me.lblTimer2.TabIndex = 6
        '
        'lblTimer3
        '
        Me.lblTimer3.Location = New System.Drawing.Point(10, 178)
        Me.lblTimer3.Size = New System.Drawing.Size(400, 13)
        Me.lblTimer3.Text = "Die Aktualisierung wird beim nächsten Programmstart wirksam."
        Me.lblTimer3.Name = "lblTimer3"
        Me.lblTimer3.TabIndex = 7
        '
        'chkBackup
        '
        Me.chkBackup.Location = New System.Drawing.Point(10, 208)
        Me.chkBackup.Size = New System.Drawing.Size(360, 16)
        Me.chkBackup.Text = "Beim Beenden eine Datensicherung anbieten"
        Me.chkBackup.Name = "chkBackup"
        Me.chkBackup.TabIndex = 8
        '
        'chkOnlineUpdate
        '
        Me.chkOnlineUpdate.Location = New System.Drawing.Point(10, 230)
        Me.chkOnlineUpdate.Size = New System.Drawing.Size(360, 16)
        Me.chkOnlineUpdate.Text = "Beim Programmstart nach Updates suchen"
        Me.chkOnlineUpdate.Name = "chkOnlineUpdate"
        Me.chkOnlineUpdate.TabIndex = 9
        '
        'tabZeit
        '
        Me.tabZeit.Controls.Add(Me.panZeitTop2)
        Me.tabZeit.Controls.Add(Me.panZeitTop3)
        Me.tabZeit.Controls.Add(Me.panZeitTop1)
        Me.tabZeit.Location = New System.Drawing.Point(4, 22)
        Me.tabZeit.Size = New System.Drawing.Size(592, 420)
        Me.tabZeit.Text = "Öffnungszeiten"
        Me.tabZeit.Name = "tabZeit"
        Me.tabZeit.TabIndex = 1
        '
        'panZeitTop2
        '
        Me.panZeitTop2.Controls.Add(Me.panZeitContainer)
        Me.panZeitTop2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panZeitTop2.Location = New System.Drawing.Point(0, 86)
        Me.panZeitTop2.Size = New System.Drawing.Size(592, 294)
        Me.panZeitTop2.Name = "panZeitTop2"
        Me.panZeitTop2.TabIndex = 0
        '
        'panZeitTop3
        '
        Me.panZeitTop3.Controls.Add(Me.grpSettings)
        Me.panZeitTop3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panZeitTop3.Location = New System.Drawing.Point(0, 380)
        Me.panZeitTop3.Size = New System.Drawing.Size(592, 40)
        Me.panZeitTop3.Name = "panZeitTop3"
        Me.panZeitTop3.TabIndex = 1
        '
        'panZeitTop1
        '
        Me.panZeitTop1.Controls.Add(Me.panZeitRight1)
        Me.panZeitTop1.Controls.Add(Me.panZeitLeft1)
        Me.panZeitTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panZeitTop1.Location = New System.Drawing.Point(0, 0)
        Me.panZeitTop1.Size = New System.Drawing.Size(592, 86)
        Me.panZeitTop1.Name = "panZeitTop1"
        Me.panZeitTop1.TabIndex = 2
        '
        'panZeitRight1
        '
        Me.panZeitRight1.Controls.Add(Me.dteBeginn)
        Me.panZeitRight1.Controls.Add(Me.lblBeginn2)
        Me.panZeitRight1.Controls.Add(Me.dteEnde)
        Me.panZeitRight1.Controls.Add(Me.lblEnde2)
        Me.panZeitRight1.Controls.Add(Me.numTakt)
        Me.panZeitRight1.Controls.Add(Me.lblTakt2)
        Me.panZeitRight1.Controls.Add(Me.chk5in2)
        Me.panZeitRight1.Controls.Add(Me.lblTimestamp)
        Me.panZeitRight1.Controls.Add(Me.calTimestamp)
        Me.panZeitRight1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panZeitRight1.Location = New System.Drawing.Point(120, 0)
        Me.panZeitRight1.Size = New System.Drawing.Size(472, 86)
        Me.panZeitRight1.Name = "panZeitRight1"
        Me.panZeitRight1.TabIndex = 0
        '
        'panZeitLeft1
        '
        Me.panZeitLeft1.Controls.Add(Me.lblBeginn)
        Me.panZeitLeft1.Controls.Add(Me.lblEnde)
        Me.panZeitLeft1.Controls.Add(Me.lblTakt)
        Me.panZeitLeft1.Dock = System.Windows.Forms.DockStyle.Left
        Me.panZeitLeft1.Location = New System.Drawing.Point(0, 0)
        Me.panZeitLeft1.Size = New System.Drawing.Size(120, 86)
        Me.panZeitLeft1.Name = "panZeitLeft1"
        Me.panZeitLeft1.TabIndex = 1
        '
        'lblBeginn
        '
        Me.lblBeginn.Location = New System.Drawing.Point(10, 10)
        Me.lblBeginn.Size = New System.Drawing.Size(100, 13)
        Me.lblBeginn.Text = "Beginn"
        Me.lblBeginn.Name = "lblBeginn"
        Me.lblBeginn.TabIndex = 0
        '
        'lblEnde
        '
        Me.lblEnde.Location = New System.Drawing.Point(10, 36)
        Me.lblEnde.Size = New System.Drawing.Size(100, 13)
        Me.lblEnde.Text = "Ende"
        Me.lblEnde.Name = "lblEnde"
        Me.lblEnde.TabIndex = 1
        '
        'lblTakt
        '
        Me.lblTakt.Location = New System.Drawing.Point(10, 62)
        Me.lblTakt.Size = New System.Drawing.Size(100, 13)
        Me.lblTakt.Text = "Takt"
        Me.lblTakt.Name = "lblTakt"
        Me.lblTakt.TabIndex = 2
        '
        'dteBeginn
        '
        Me.dteBeginn.CustomFormat = "HH:mm"
        Me.dteBeginn.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.dteBeginn.ShowDropDown = False
        Me.dteBeginn.ShowUpDown = True
        Me.dteBeginn.BackColor = System.Drawing.SystemColors.Info
        Me.dteBeginn.Location = New System.Drawing.Point(10, 6)
        Me.dteBeginn.Required = True
        Me.dteBeginn.Size = New System.Drawing.Size(70, 20)
        Me.dteBeginn.ValidateName = "Beginn"
        Me.dteBeginn.Name = "dteBeginn"
        Me.dteBeginn.TabIndex = 0
        '
        'lblBeginn2
        '
        Me.lblBeginn2.Location = New System.Drawing.Point(84, 10)
        Me.lblBeginn2.Size = New System.Drawing.Size(30, 13)
        Me.lblBeginn2.Text = "Uhr"
        Me.lblBeginn2.Name = "lblBeginn2"
        Me.lblBeginn2.TabIndex = 1
        '
        'dteEnde
        '
        Me.dteEnde.CustomFormat = "HH:mm"
        Me.dteEnde.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.dteEnde.ShowDropDown = False
        Me.dteEnde.ShowUpDown = True
        Me.dteEnde.BackColor = System.Drawing.SystemColors.Info
        Me.dteEnde.Location = New System.Drawing.Point(10, 32)
        Me.dteEnde.Required = True
        Me.dteEnde.Size = New System.Drawing.Size(70, 20)
        Me.dteEnde.ValidateName = "Ende"
        Me.dteEnde.Name = "dteEnde"
        Me.dteEnde.TabIndex = 2
        '
        'lblEnde2
        '
        Me.lblEnde2.Location = New System.Drawing.Point(84, 36)
        Me.lblEnde2.Size = New System.Drawing.Size(30, 13)
        Me.lblEnde2.Text = "Uhr"
        Me.lblEnde2.Name = "lblEnde2"
        Me.lblEnde2.TabIndex = 3
        '
        'numTakt
        '
        Me.numTakt.BackColor = System.Drawing.SystemColors.Info
        Me.numTakt.Increment = 5
        Me.numTakt.Location = New System.Drawing.Point(10, 58)
        Me.numTakt.Maximum = 60
        Me.numTakt.Minimum = 5
        Me.numTakt.Required = True
        Me.numTakt.Size = New System.Drawing.Size(60, 20)
        Me.numTakt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numTakt.ValidateName = "Takt"
        Me.numTakt.Value = 15
        Me.numTakt.Name = "numTakt"
        Me.numTakt.TabIndex = 4
        '
        'lblTakt2
        '
        Me.lblTakt2.Location = New System.Drawing.Point(74, 62)
        Me.lblTakt2.Size = New System.Drawing.Size(50, 13)
        Me.lblTakt2.Text = "Minuten"
        Me.lblTakt2.Name = "lblTakt2"
        Me.lblTakt2.TabIndex = 5
        '
        'chk5in2
        '
        Me.chk5in2.Location = New System.Drawing.Point(130, 61)
        Me.chk5in2.Size = New System.Drawing.Size(150, 16)
        Me.chk5in2.Text = "5 Termine in 2 Stunden"
        Me.chk5in2.Name = "chk5in2"
        Me.chk5in2.TabIndex = 6
        '
        'lblTimestamp
        '
        Me.lblTimestamp.Location = New System.Drawing.Point(250, 10)
        Me.lblTimestamp.Size = New System.Drawing.Size(60, 13)
        Me.lblTimestamp.Text = "Gültig ab"
        Me.lblTimestamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTimestamp.Name = "lblTimestamp"
        Me.lblTimestamp.TabIndex = 7
        '
        'calTimestamp
        '
        Me.calTimestamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.calTimestamp.BackColor = System.Drawing.SystemColors.Info
        Me.calTimestamp.Enabled = False
        Me.calTimestamp.Location = New System.Drawing.Point(314, 6)
        Me.calTimestamp.Size = New System.Drawing.Size(100, 20)
        Me.calTimestamp.ValidateName = "Gültig ab"
        Me.calTimestamp.Name = "calTimestamp"
        Me.calTimestamp.TabIndex = 8
        '
        'panZeitContainer
        '
        Me.panZeitContainer.Controls.Add(Me.grdPlan)
        Me.panZeitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panZeitContainer.AutoScroll = True
        Me.panZeitContainer.Location = New System.Drawing.Point(4, 2)
        Me.panZeitContainer.Size = New System.Drawing.Size(584, 290)
        Me.panZeitContainer.Name = "panZeitContainer"
        Me.panZeitContainer.TabIndex = 0
        '
        'grdPlan
        '
        Me.grdPlan.Check5In2 = False
        Me.grdPlan.DataMember = "ST_PLAN"
        Me.grdPlan.EndTimeMember = "PLA_ENDE"
        Me.grdPlan.Location = New System.Drawing.Point(0, 0)
        Me.grdPlan.Size = New System.Drawing.Size(584, 272)
        Me.grdPlan.StartTime = New Date(1900, 1, 1, 7, 0, 0, 0)
        Me.grdPlan.StartTimeMember = "PLA_BEGINN"
        Me.grdPlan.ValueMember = "PLA_WERT"
        Me.grdPlan.WeekDayMember = "PLA_WOCHENTAG"
        Me.grdPlan.Name = "grdPlan"
        Me.grdPlan.TabIndex = 0
        '
        'grpSettings
        '
        Me.grpSettings.Controls.Add(Me.radGeoeffnet)
        Me.grpSettings.Controls.Add(Me.btnGeoeffnet)
        Me.grpSettings.Controls.Add(Me.radReserve)
        Me.grpSettings.Controls.Add(Me.btnReserve)
        Me.grpSettings.Controls.Add(Me.radGeschlossen)
        Me.grpSettings.Controls.Add(Me.btnGeschlossen)
        Me.grpSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSettings.Location = New System.Drawing.Point(4, 0)
        Me.grpSettings.Size = New System.Drawing.Size(584, 36)
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.TabIndex = 0
        '
        'radGeoeffnet
        '
        Me.radGeoeffnet.Checked = True
        Me.radGeoeffnet.Location = New System.Drawing.Point(8, 14)
        Me.radGeoeffnet.Size = New System.Drawing.Size(72, 16)
        Me.radGeoeffnet.TabStop = True
        Me.radGeoeffnet.Text = "Geöffnet"
        Me.radGeoeffnet.Name = "radGeoeffnet"
        Me.radGeoeffnet.TabIndex = 0
        '
        'btnGeoeffnet
        '
        Me.btnGeoeffnet.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGeoeffnet.Location = New System.Drawing.Point(84, 12)
        Me.btnGeoeffnet.Size = New System.Drawing.Size(50, 18)
        Me.btnGeoeffnet.Name = "btnGeoeffnet"
        Me.btnGeoeffnet.TabIndex = 1
        '
        'radReserve
        '
        Me.radReserve.Location = New System.Drawing.Point(148, 14)
        Me.radReserve.Size = New System.Drawing.Size(72, 16)
        Me.radReserve.Text = "Reserve"
        Me.radReserve.Name = "radReserve"
        Me.radReserve.TabIndex = 2
        '
        'btnReserve
        '
        Me.btnReserve.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnReserve.Location = New System.Drawing.Point(224, 12)
        Me.btnReserve.Size = New System.Drawing.Size(50, 18)
        Me.btnReserve.Name = "btnReserve"
        Me.btnReserve.TabIndex = 3
        '
        'radGeschlossen
        '
        Me.radGeschlossen.Location = New System.Drawing.Point(288, 14)
        Me.radGeschlossen.Size = New System.Drawing.Size(86, 16)
        Me.radGeschlossen.Text = "Geschlossen"
        Me.radGeschlossen.Name = "radGeschlossen"
        Me.radGeschlossen.TabIndex = 4
        '
        'btnGeschlossen
        '
        Me.btnGeschlossen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGeschlossen.Location = New System.Drawing.Point(378, 12)
        Me.btnGeschlossen.Size = New System.Drawing.Size(50, 18)
        Me.btnGeschlossen.Name = "btnGeschlossen"
        Me.btnGeschlossen.TabIndex = 5
        '
        'tabOptionen
        '
        Me.tabOptionen.Controls.Add(Me.panCheckPast)
        Me.tabOptionen.Controls.Add(Me.panCheckFuture)
        Me.tabOptionen.Controls.Add(Me.panCheckWork)
        Me.tabOptionen.Controls.Add(Me.panInit)
        Me.tabOptionen.Controls.Add(Me.panAutoFill)
        Me.tabOptionen.Controls.Add(Me.panConfirmDrag)
        Me.tabOptionen.Controls.Add(Me.lblKartenleser)
        Me.tabOptionen.Controls.Add(Me.txtCtApi)
        Me.tabOptionen.Controls.Add(Me.btnKartenleser)
        Me.tabOptionen.Controls.Add(Me.cboPort)
        Me.tabOptionen.Controls.Add(Me.lblTerminheld)
        Me.tabOptionen.Controls.Add(Me.btnWebApiSync)
        Me.tabOptionen.Location = New System.Drawing.Point(4, 22)
        Me.tabOptionen.Size = New System.Drawing.Size(592, 420)
        Me.tabOptionen.Text = "Optionen"
        Me.tabOptionen.Name = "tabOptionen"
        Me.tabOptionen.TabIndex = 2
        '
        'panCheckPast
        '
        Me.panCheckPast.Controls.Add(Me.chkAllowPast)
        Me.panCheckPast.Controls.Add(Me.lblCheckPast)
        Me.panCheckPast.Location = New System.Drawing.Point(0, 0)
        Me.panCheckPast.Size = New System.Drawing.Size(592, 40)
        Me.panCheckPast.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCheckPast.Name = "panCheckPast"
        Me.panCheckPast.TabIndex = 0
        '
        'chkAllowPast
        '
        Me.chkAllowPast.Location = New System.Drawing.Point(10, 4)
        Me.chkAllowPast.Size = New System.Drawing.Size(400, 16)
        Me.chkAllowPast.Text = "Termine in der Vergangenheit zulassen"
        Me.chkAllowPast.Name = "chkAllowPast"
        Me.chkAllowPast.TabIndex = 0
        '
        'lblCheckPast
        '
        Me.lblCheckPast.Location = New System.Drawing.Point(28, 22)
        Me.lblCheckPast.Size = New System.Drawing.Size(540, 13)
        Me.lblCheckPast.Text = "Neue Termine dürfen vor dem heutigen Tag liegen."
        Me.lblCheckPast.Name = "lblCheckPast"
        Me.lblCheckPast.TabIndex = 1
        '
        'panCheckFuture
        '
        Me.panCheckFuture.Controls.Add(Me.chkAllowFuture)
        Me.panCheckFuture.Controls.Add(Me.lblCheckFuture)
        Me.panCheckFuture.Location = New System.Drawing.Point(0, 40)
        Me.panCheckFuture.Size = New System.Drawing.Size(592, 40)
        Me.panCheckFuture.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCheckFuture.Name = "panCheckFuture"
        Me.panCheckFuture.TabIndex = 1
        '
        'chkAllowFuture
        '
        Me.chkAllowFuture.Location = New System.Drawing.Point(10, 4)
        Me.chkAllowFuture.Size = New System.Drawing.Size(400, 16)
        Me.chkAllowFuture.Text = "Termine in der Zukunft zulassen"
        Me.chkAllowFuture.Name = "chkAllowFuture"
        Me.chkAllowFuture.TabIndex = 0
        '
        'lblCheckFuture
        '
        Me.lblCheckFuture.Location = New System.Drawing.Point(28, 22)
        Me.lblCheckFuture.Size = New System.Drawing.Size(540, 13)
        Me.lblCheckFuture.Text = "Neue Termine dürfen nach dem Planungshorizont liegen."
        Me.lblCheckFuture.Name = "lblCheckFuture"
        Me.lblCheckFuture.TabIndex = 1
        '
        'panCheckWork
        '
        Me.panCheckWork.Controls.Add(Me.chkAllowNotAvailable)
        Me.panCheckWork.Controls.Add(Me.lblCheckWork)
        Me.panCheckWork.Location = New System.Drawing.Point(0, 80)
        Me.panCheckWork.Size = New System.Drawing.Size(592, 40)
        Me.panCheckWork.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCheckWork.Name = "panCheckWork"
        Me.panCheckWork.TabIndex = 2
        '
        'chkAllowNotAvailable
        '
        Me.chkAllowNotAvailable.Location = New System.Drawing.Point(10, 4)
        Me.chkAllowNotAvailable.Size = New System.Drawing.Size(400, 16)
        Me.chkAllowNotAvailable.Text = "Termine außerhalb der Verfügbarkeitszeiten zulassen"
        Me.chkAllowNotAvailable.Name = "chkAllowNotAvailable"
        Me.chkAllowNotAvailable.TabIndex = 0
        '
        'lblCheckWork
        '
        Me.lblCheckWork.Location = New System.Drawing.Point(28, 22)
        Me.lblCheckWork.Size = New System.Drawing.Size(540, 13)
        Me.lblCheckWork.Text = "Termine dürfen auch außerhalb der Arbeits- und Verfügbarkeitszeiten liegen."
        Me.lblCheckWork.Name = "lblCheckWork"
        Me.lblCheckWork.TabIndex = 1
        '
        'panInit
        '
        Me.panInit.Controls.Add(Me.chkInit)
        Me.panInit.Controls.Add(Me.lblInit)
        Me.panInit.Controls.Add(Me.lblHorizont)
        Me.panInit.Controls.Add(Me.numHorizont)
        Me.panInit.Controls.Add(Me.lblIntervall)
        Me.panInit.Controls.Add(Me.numIntervall)
        Me.panInit.Location = New System.Drawing.Point(0, 120)
        Me.panInit.Size = New System.Drawing.Size(592, 64)
        Me.panInit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panInit.Name = "panInit"
        Me.panInit.TabIndex = 3
        '
        'chkInit
        '
        Me.chkInit.Location = New System.Drawing.Point(10, 4)
        Me.chkInit.Size = New System.Drawing.Size(400, 16)
        Me.chkInit.Text = "Kalender automatisch vorbereiten"
        Me.chkInit.Name = "chkInit"
        Me.chkInit.TabIndex = 0
        '
        'lblInit
        '
        Me.lblInit.Location = New System.Drawing.Point(28, 22)
        Me.lblInit.Size = New System.Drawing.Size(540, 13)
        Me.lblInit.Text = "Die Kalender werden beim Programmstart für den Horizont im Voraus aufgebaut."
        Me.lblInit.Name = "lblInit"
        Me.lblInit.TabIndex = 1
        '
        'lblHorizont
        '
        Me.lblHorizont.Location = New System.Drawing.Point(28, 44)
        Me.lblHorizont.Size = New System.Drawing.Size(80, 13)
        Me.lblHorizont.Text = "Horizont"
        Me.lblHorizont.Name = "lblHorizont"
        Me.lblHorizont.TabIndex = 2
        '
        'numHorizont
        '
        Me.numHorizont.Increment = 7
        Me.numHorizont.Location = New System.Drawing.Point(110, 40)
        Me.numHorizont.Maximum = 730
        Me.numHorizont.Minimum = 7
        Me.numHorizont.Size = New System.Drawing.Size(60, 20)
        Me.numHorizont.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numHorizont.Value = 42
        Me.numHorizont.Name = "numHorizont"
        Me.numHorizont.TabIndex = 3
        '
        'lblIntervall
        '
        Me.lblIntervall.Location = New System.Drawing.Point(200, 44)
        Me.lblIntervall.Size = New System.Drawing.Size(80, 13)
        Me.lblIntervall.Text = "Intervall"
        Me.lblIntervall.Name = "lblIntervall"
        Me.lblIntervall.TabIndex = 4
        '
        'numIntervall
        '
        Me.numIntervall.Increment = 7
        Me.numIntervall.Location = New System.Drawing.Point(282, 40)
        Me.numIntervall.Maximum = 365
        Me.numIntervall.Minimum = 1
        Me.numIntervall.Size = New System.Drawing.Size(60, 20)
        Me.numIntervall.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numIntervall.Value = 14
        Me.numIntervall.Name = "numIntervall"
        Me.numIntervall.TabIndex = 5
        '
        'panAutoFill
        '
        Me.panAutoFill.Controls.Add(Me.chkAutoFillPatient)
        Me.panAutoFill.Controls.Add(Me.lblAutoFillPatient)
        Me.panAutoFill.Controls.Add(Me.chkAutoFillAuftrag)
        Me.panAutoFill.Location = New System.Drawing.Point(0, 184)
        Me.panAutoFill.Size = New System.Drawing.Size(592, 70)
        Me.panAutoFill.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panAutoFill.Name = "panAutoFill"
        Me.panAutoFill.TabIndex = 4
        '
        'chkAutoFillPatient
        '
        Me.chkAutoFillPatient.Location = New System.Drawing.Point(10, 4)
        Me.chkAutoFillPatient.Size = New System.Drawing.Size(400, 16)
        Me.chkAutoFillPatient.Text = "Leistungen automatisch vorschlagen"
        Me.chkAutoFillPatient.Name = "chkAutoFillPatient"
        Me.chkAutoFillPatient.TabIndex = 0
        '
        'lblAutoFillPatient
        '
        Me.lblAutoFillPatient.Location = New System.Drawing.Point(28, 22)
        Me.lblAutoFillPatient.Size = New System.Drawing.Size(540, 26)
        Me.lblAutoFillPatient.Name = "lblAutoFillPatient"
        Me.lblAutoFillPatient.TabIndex = 1
        '
        'chkAutoFillAuftrag
        '
        Me.chkAutoFillAuftrag.Location = New System.Drawing.Point(28, 50)
        Me.chkAutoFillAuftrag.Size = New System.Drawing.Size(400, 16)
        Me.chkAutoFillAuftrag.Text = ""
        Me.chkAutoFillAuftrag.Name = "chkAutoFillAuftrag"
        Me.chkAutoFillAuftrag.TabIndex = 2
        '
        'panConfirmDrag
        '
        Me.panConfirmDrag.Controls.Add(Me.chkConfirmDrag)
        Me.panConfirmDrag.Controls.Add(Me.lblConfirmDrag)
        Me.panConfirmDrag.Location = New System.Drawing.Point(0, 254)
        Me.panConfirmDrag.Size = New System.Drawing.Size(592, 40)
        Me.panConfirmDrag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panConfirmDrag.Name = "panConfirmDrag"
        Me.panConfirmDrag.TabIndex = 5
        '
        'chkConfirmDrag
        '
        Me.chkConfirmDrag.Location = New System.Drawing.Point(10, 4)
        Me.chkConfirmDrag.Size = New System.Drawing.Size(400, 16)
        Me.chkConfirmDrag.Text = "Verschieben von Terminen bestätigen"
        Me.chkConfirmDrag.Name = "chkConfirmDrag"
        Me.chkConfirmDrag.TabIndex = 0
        '
        'lblConfirmDrag
        '
        Me.lblConfirmDrag.Location = New System.Drawing.Point(28, 22)
        Me.lblConfirmDrag.Size = New System.Drawing.Size(540, 13)
        Me.lblConfirmDrag.Text = "Vor dem Verschieben eines Termins mit der Maus wird nachgefragt."
        Me.lblConfirmDrag.Name = "lblConfirmDrag"
        Me.lblConfirmDrag.TabIndex = 1
        '
        'lblKartenleser
        '
        Me.lblKartenleser.Location = New System.Drawing.Point(10, 304)
        Me.lblKartenleser.Size = New System.Drawing.Size(100, 13)
        Me.lblKartenleser.Text = "Kartenleser"
        Me.lblKartenleser.Name = "lblKartenleser"
        Me.lblKartenleser.TabIndex = 6
        '
        'txtCtApi
        '
        Me.txtCtApi.Location = New System.Drawing.Point(110, 300)
        Me.txtCtApi.ReadOnly = True
        Me.txtCtApi.Size = New System.Drawing.Size(300, 20)
        Me.txtCtApi.Name = "txtCtApi"
        Me.txtCtApi.TabIndex = 7
        '
        'btnKartenleser
        '
        Me.btnKartenleser.Location = New System.Drawing.Point(414, 299)
        Me.btnKartenleser.Size = New System.Drawing.Size(24, 23)
        Me.btnKartenleser.Text = "..."
        Me.btnKartenleser.Name = "btnKartenleser"
        Me.btnKartenleser.TabIndex = 8
        '
        'cboPort
        '
        Me.cboPort.DisableWhenNull = False
        Me.cboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPort.Location = New System.Drawing.Point(444, 300)
        Me.cboPort.Size = New System.Drawing.Size(60, 21)
        Me.cboPort.Name = "cboPort"
        Me.cboPort.TabIndex = 9
        '
        'lblTerminheld
        '
        Me.lblTerminheld.Location = New System.Drawing.Point(10, 336)
        Me.lblTerminheld.Size = New System.Drawing.Size(100, 13)
        Me.lblTerminheld.Text = "TERMINHELD"
        Me.lblTerminheld.Name = "lblTerminheld"
        Me.lblTerminheld.TabIndex = 10
        '
        'btnWebApiSync
        '
        Me.btnWebApiSync.Location = New System.Drawing.Point(110, 331)
        Me.btnWebApiSync.Size = New System.Drawing.Size(160, 23)
        Me.btnWebApiSync.Text = "Schnittstelle einrichten..."
        Me.btnWebApiSync.Name = "btnWebApiSync"
        Me.btnWebApiSync.TabIndex = 11
        '
        'ofdKartenleser
        '
        '
        'tabAnzeige
        '
        Me.tabAnzeige.Controls.Add(Me.panTerminRight)
        Me.tabAnzeige.Controls.Add(Me.panTerminLeft)
        Me.tabAnzeige.Location = New System.Drawing.Point(4, 22)
        Me.tabAnzeige.Size = New System.Drawing.Size(592, 420)
        Me.tabAnzeige.Text = "Anzeige"
        Me.tabAnzeige.Name = "tabAnzeige"
        Me.tabAnzeige.TabIndex = 3
        '
        'panTerminRight
        '
        Me.panTerminRight.Controls.Add(Me.grpTermin)
        Me.panTerminRight.Controls.Add(Me.grpSymbol)
        Me.panTerminRight.Controls.Add(Me.grpStatus)
        Me.panTerminRight.Controls.Add(Me.numZeitspalten)
        Me.panTerminRight.Controls.Add(Me.chkTimeToolTip)
        Me.panTerminRight.Controls.Add(Me.chkNotModal)
        Me.panTerminRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTerminRight.Location = New System.Drawing.Point(110, 0)
        Me.panTerminRight.Size = New System.Drawing.Size(482, 420)
        Me.panTerminRight.Name = "panTerminRight"
        Me.panTerminRight.TabIndex = 0
        '
        'panTerminLeft
        '
        Me.panTerminLeft.Controls.Add(Me.lblTermin)
        Me.panTerminLeft.Controls.Add(Me.lblSymbol)
        Me.panTerminLeft.Controls.Add(Me.lblTerminstatus)
        Me.panTerminLeft.Controls.Add(Me.lblZeitspalten)
        Me.panTerminLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panTerminLeft.Location = New System.Drawing.Point(0, 0)
        Me.panTerminLeft.Size = New System.Drawing.Size(110, 420)
        Me.panTerminLeft.Name = "panTerminLeft"
        Me.panTerminLeft.TabIndex = 1
        '
        'lblTermin
        '
        Me.lblTermin.Location = New System.Drawing.Point(10, 10)
        Me.lblTermin.Size = New System.Drawing.Size(96, 13)
        Me.lblTermin.Text = "Termine"
        Me.lblTermin.Name = "lblTermin"
        Me.lblTermin.TabIndex = 0
        '
        'lblSymbol
        '
        Me.lblSymbol.Location = New System.Drawing.Point(10, 132)
        Me.lblSymbol.Size = New System.Drawing.Size(96, 13)
        Me.lblSymbol.Text = "Symbole"
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.TabIndex = 1
        '
        'lblTerminstatus
        '
        Me.lblTerminstatus.Location = New System.Drawing.Point(10, 208)
        Me.lblTerminstatus.Size = New System.Drawing.Size(96, 13)
        Me.lblTerminstatus.Text = "Farben"
        Me.lblTerminstatus.Name = "lblTerminstatus"
        Me.lblTerminstatus.TabIndex = 2
        '
        'lblZeitspalten
        '
        Me.lblZeitspalten.Location = New System.Drawing.Point(10, 378)
        Me.lblZeitspalten.Size = New System.Drawing.Size(96, 13)
        Me.lblZeitspalten.Text = "Zeitspalten"
        Me.lblZeitspalten.Name = "lblZeitspalten"
        Me.lblZeitspalten.TabIndex = 3
        '
        'grpTermin
        '
        Me.grpTermin.Controls.Add(Me.radTerminStandard)
        Me.grpTermin.Controls.Add(Me.radTerminBenutzer)
        Me.grpTermin.Controls.Add(Me.chkTerminNachname)
        Me.grpTermin.Controls.Add(Me.chkTerminVorname)
        Me.grpTermin.Controls.Add(Me.chkTerminUhrzeit)
        Me.grpTermin.Controls.Add(Me.chkTerminLeistung)
        Me.grpTermin.Controls.Add(Me.chkTerminText)
        Me.grpTermin.Controls.Add(Me.chkTerminZahl)
        Me.grpTermin.Location = New System.Drawing.Point(4, 0)
        Me.grpTermin.Size = New System.Drawing.Size(470, 124)
        Me.grpTermin.Name = "grpTermin"
        Me.grpTermin.TabIndex = 0
        '
        'radTerminStandard
        '
        Me.radTerminStandard.Location = New System.Drawing.Point(8, 14)
        Me.radTerminStandard.Size = New System.Drawing.Size(200, 16)
        Me.radTerminStandard.Text = "Standard"
        Me.radTerminStandard.Name = "radTerminStandard"
        Me.radTerminStandard.TabIndex = 0
        '
        'radTerminBenutzer
        '
        Me.radTerminBenutzer.Location = New System.Drawing.Point(8, 34)
        Me.radTerminBenutzer.Size = New System.Drawing.Size(200, 16)
        Me.radTerminBenutzer.Text = "Benutzerdefiniert"
        Me.radTerminBenutzer.Name = "radTerminBenutzer"
        Me.radTerminBenutzer.TabIndex = 1
        '
        'chkTerminNachname
        '
        Me.chkTerminNachname.Location = New System.Drawing.Point(28, 56)
        Me.chkTerminNachname.Size = New System.Drawing.Size(110, 16)
        Me.chkTerminNachname.Text = "Nachname"
        Me.chkTerminNachname.Name = "chkTerminNachname"
        Me.chkTerminNachname.TabIndex = 2
        '
        'chkTerminVorname
        '
        Me.chkTerminVorname.Location = New System.Drawing.Point(140, 56)
        Me.chkTerminVorname.Size = New System.Drawing.Size(110, 16)
        Me.chkTerminVorname.Text = "Vorname"
        Me.chkTerminVorname.Name = "chkTerminVorname"
        Me.chkTerminVorname.TabIndex = 3
        '
        'chkTerminUhrzeit
        '
        Me.chkTerminUhrzeit.Location = New System.Drawing.Point(28, 78)
        Me.chkTerminUhrzeit.Size = New System.Drawing.Size(110, 16)
        Me.chkTerminUhrzeit.Text = "Uhrzeit"
        Me.chkTerminUhrzeit.Name = "chkTerminUhrzeit"
        Me.chkTerminUhrzeit.TabIndex = 4
        '
        'chkTerminLeistung
        '
        Me.chkTerminLeistung.Location = New System.Drawing.Point(140, 78)
        Me.chkTerminLeistung.Size = New System.Drawing.Size(110, 16)
        Me.chkTerminLeistung.Text = "Leistung"
        Me.chkTerminLeistung.Name = "chkTerminLeistung"
        Me.chkTerminLeistung.TabIndex = 5
        '
        'chkTerminText
        '
        Me.chkTerminText.Location = New System.Drawing.Point(28, 100)
        Me.chkTerminText.Size = New System.Drawing.Size(110, 16)
        Me.chkTerminText.Text = "Termintext"
        Me.chkTerminText.Name = "chkTerminText"
        Me.chkTerminText.TabIndex = 6
        '
        'chkTerminZahl
        '
        Me.chkTerminZahl.Location = New System.Drawing.Point(270, 14)
        Me.chkTerminZahl.Size = New System.Drawing.Size(190, 16)
        Me.chkTerminZahl.Text = "Terminzahl anzeigen"
        Me.chkTerminZahl.Name = "chkTerminZahl"
        Me.chkTerminZahl.TabIndex = 7
        '
        'grpSymbol
        '
        Me.grpSymbol.Controls.Add(Me.chkGruppe)
        Me.grpSymbol.Controls.Add(Me.chkSerie)
        Me.grpSymbol.Controls.Add(Me.chkVorbereitung)
        Me.grpSymbol.Controls.Add(Me.chkGeschlecht)
        Me.grpSymbol.Controls.Add(Me.chkZuzahlung)
        Me.grpSymbol.Controls.Add(Me.chkBesprechung)
        Me.grpSymbol.Controls.Add(Me.chkInfo)
        Me.grpSymbol.Location = New System.Drawing.Point(4, 126)
        Me.grpSymbol.Size = New System.Drawing.Size(470, 78)
        Me.grpSymbol.Name = "grpSymbol"
        Me.grpSymbol.TabIndex = 1
        '
        'chkGruppe
        '
        Me.chkGruppe.Location = New System.Drawing.Point(8, 14)
        Me.chkGruppe.Size = New System.Drawing.Size(110, 16)
        Me.chkGruppe.Text = "Gruppe"
        Me.chkGruppe.Name = "chkGruppe"
        Me.chkGruppe.TabIndex = 0
        '
        'chkSerie
        '
        Me.chkSerie.Location = New System.Drawing.Point(140, 14)
        Me.chkSerie.Size = New System.Drawing.Size(110, 16)
        Me.chkSerie.Text = "Serie"
        Me.chkSerie.Name = "chkSerie"
        Me.chkSerie.TabIndex = 1
        '
        'chkVorbereitung
        '
        Me.chkVorbereitung.Location = New System.Drawing.Point(270, 14)
        Me.chkVorbereitung.Size = New System.Drawing.Size(190, 16)
        Me.chkVorbereitung.Text = "Vor-/Nachbereitung"
        Me.chkVorbereitung.Name = "chkVorbereitung"
        Me.chkVorbereitung.TabIndex = 2
        '
        'chkGeschlecht
        '
        Me.chkGeschlecht.Location = New System.Drawing.Point(8, 34)
        Me.chkGeschlecht.Size = New System.Drawing.Size(110, 16)
        Me.chkGeschlecht.Text = "Geschlecht"
        Me.chkGeschlecht.Name = "chkGeschlecht"
        Me.chkGeschlecht.TabIndex = 3
        '
        'chkZuzahlung
        '
        Me.chkZuzahlung.Location = New System.Drawing.Point(140, 34)
        Me.chkZuzahlung.Size = New System.Drawing.Size(110, 16)
        Me.chkZuzahlung.Text = "Zuzahlung"
        Me.chkZuzahlung.Name = "chkZuzahlung"
        Me.chkZuzahlung.TabIndex = 4
        '
        'chkBesprechung
        '
        Me.chkBesprechung.Location = New System.Drawing.Point(270, 34)
        Me.chkBesprechung.Size = New System.Drawing.Size(190, 16)
        Me.chkBesprechung.Text = "Besprechung"
        Me.chkBesprechung.Name = "chkBesprechung"
        Me.chkBesprechung.TabIndex = 5
        '
        'chkInfo
        '
        Me.chkInfo.Location = New System.Drawing.Point(8, 54)
        Me.chkInfo.Size = New System.Drawing.Size(110, 16)
        Me.chkInfo.Text = "Info"
        Me.chkInfo.Name = "chkInfo"
        Me.chkInfo.TabIndex = 6
        '
        'grpStatus
        '
        Me.grpStatus.Controls.Add(Me.lblStatusAbgesagt)
        Me.grpStatus.Controls.Add(Me.btnAbgesagt)
        Me.grpStatus.Controls.Add(Me.lblStatusAusgefallen)
        Me.grpStatus.Controls.Add(Me.btnAusgefallen)
        Me.grpStatus.Controls.Add(Me.lblStatusFrei)
        Me.grpStatus.Controls.Add(Me.btnFrei)
        Me.grpStatus.Controls.Add(Me.lblStatusReserviert)
        Me.grpStatus.Controls.Add(Me.btnReserviert)
        Me.grpStatus.Controls.Add(Me.lblStatusTerminiert)
        Me.grpStatus.Controls.Add(Me.btnTerminiert)
        Me.grpStatus.Controls.Add(Me.lblStatusWahrgenommen)
        Me.grpStatus.Controls.Add(Me.btnWahrgenommen)
        Me.grpStatus.Controls.Add(Me.lblFarbeHausbesuch)
        Me.grpStatus.Controls.Add(Me.btnFarbeHausbesuch)
        Me.grpStatus.Controls.Add(Me.lblFarbeUrlaub)
        Me.grpStatus.Controls.Add(Me.btnFarbeUrlaub)
        Me.grpStatus.Controls.Add(Me.lblFarbeFeiertag)
        Me.grpStatus.Controls.Add(Me.btnFarbeFeiertag)
        Me.grpStatus.Controls.Add(Me.lblFarbePatientenkalender)
        Me.grpStatus.Controls.Add(Me.btnFarbePatientenkalender)
        Me.grpStatus.Controls.Add(Me.chkShowAbgesagt)
        Me.grpStatus.Controls.Add(Me.chkShowAusgefallen)
        Me.grpStatus.Location = New System.Drawing.Point(4, 206)
        Me.grpStatus.Size = New System.Drawing.Size(470, 164)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.TabIndex = 2
        '
        'lblStatusAbgesagt
        '
        Me.lblStatusAbgesagt.Location = New System.Drawing.Point(8, 16)
        Me.lblStatusAbgesagt.Size = New System.Drawing.Size(96, 13)
        Me.lblStatusAbgesagt.Text = "Abgesagt"
        Me.lblStatusAbgesagt.Name = "lblStatusAbgesagt"
        Me.lblStatusAbgesagt.TabIndex = 0
        '
        'btnAbgesagt
        '
        Me.btnAbgesagt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAbgesagt.Location = New System.Drawing.Point(106, 14)
        Me.btnAbgesagt.Size = New System.Drawing.Size(50, 18)
        Me.btnAbgesagt.Name = "btnAbgesagt"
        Me.btnAbgesagt.TabIndex = 1
        '
        'lblStatusAusgefallen
        '
        Me.lblStatusAusgefallen.Location = New System.Drawing.Point(8, 38)
        Me.lblStatusAusgefallen.Size = New System.Drawing.Size(96, 13)
        Me.lblStatusAusgefallen.Text = "Ausgefallen"
        Me.lblStatusAusgefallen.Name = "lblStatusAusgefallen"
        Me.lblStatusAusgefallen.TabIndex = 2
        '
        'btnAusgefallen
        '
        Me.btnAusgefallen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAusgefallen.Location = New System.Drawing.Point(106, 36)
        Me.btnAusgefallen.Size = New System.Drawing.Size(50, 18)
        Me.btnAusgefallen.Name = "btnAusgefallen"
        Me.btnAusgefallen.TabIndex = 3
        '
        'lblStatusFrei
        '
        Me.lblStatusFrei.Location = New System.Drawing.Point(8, 60)
        Me.lblStatusFrei.Size = New System.Drawing.Size(96, 13)
        Me.lblStatusFrei.Text = "Frei"
        Me.lblStatusFrei.Name = "lblStatusFrei"
        Me.lblStatusFrei.TabIndex = 4
        '
        'btnFrei
        '
        Me.btnFrei.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFrei.Location = New System.Drawing.Point(106, 58)
        Me.btnFrei.Size = New System.Drawing.Size(50, 18)
        Me.btnFrei.Name = "btnFrei"
        Me.btnFrei.TabIndex = 5
        '
        'lblStatusReserviert
        '
        Me.lblStatusReserviert.Location = New System.Drawing.Point(8, 82)
        Me.lblStatusReserviert.Size = New System.Drawing.Size(96, 13)
        Me.lblStatusReserviert.Text = "Reserviert"
        Me.lblStatusReserviert.Name = "lblStatusReserviert"
        Me.lblStatusReserviert.TabIndex = 6
        '
        'btnReserviert
        '
        Me.btnReserviert.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnReserviert.Location = New System.Drawing.Point(106, 80)
        Me.btnReserviert.Size = New System.Drawing.Size(50, 18)
        Me.btnReserviert.Name = "btnReserviert"
        Me.btnReserviert.TabIndex = 7
        '
        'lblStatusTerminiert
        '
        Me.lblStatusTerminiert.Location = New System.Drawing.Point(8, 104)
        Me.lblStatusTerminiert.Size = New System.Drawing.Size(96, 13)
        Me.lblStatusTerminiert.Text = "Terminiert"
        Me.lblStatusTerminiert.Name = "lblStatusTerminiert"
        Me.lblStatusTerminiert.TabIndex = 8
        '
        'btnTerminiert
        '
        Me.btnTerminiert.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnTerminiert.Location = New System.Drawing.Point(106, 102)
        Me.btnTerminiert.Size = New System.Drawing.Size(50, 18)
        Me.btnTerminiert.Name = "btnTerminiert"
        Me.btnTerminiert.TabIndex = 9
        '
        'lblStatusWahrgenommen
        '
        Me.lblStatusWahrgenommen.Location = New System.Drawing.Point(8, 126)
        Me.lblStatusWahrgenommen.Size = New System.Drawing.Size(96, 13)
        Me.lblStatusWahrgenommen.Text = "Wahrgenommen"
        Me.lblStatusWahrgenommen.Name = "lblStatusWahrgenommen"
        Me.lblStatusWahrgenommen.TabIndex = 10
        '
        'btnWahrgenommen
        '
        Me.btnWahrgenommen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnWahrgenommen.Location = New System.Drawing.Point(106, 124)
        Me.btnWahrgenommen.Size = New System.Drawing.Size(50, 18)
        Me.btnWahrgenommen.Name = "btnWahrgenommen"
        Me.btnWahrgenommen.TabIndex = 11
        '
        'lblFarbeHausbesuch
        '
        Me.lblFarbeHausbesuch.Location = New System.Drawing.Point(190, 16)
        Me.lblFarbeHausbesuch.Size = New System.Drawing.Size(110, 13)
        Me.lblFarbeHausbesuch.Text = "Hausbesuch"
        Me.lblFarbeHausbesuch.Name = "lblFarbeHausbesuch"
        Me.lblFarbeHausbesuch.TabIndex = 12
        '
        'btnFarbeHausbesuch
        '
        Me.btnFarbeHausbesuch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFarbeHausbesuch.Location = New System.Drawing.Point(304, 14)
        Me.btnFarbeHausbesuch.Size = New System.Drawing.Size(50, 18)
        Me.btnFarbeHausbesuch.Name = "btnFarbeHausbesuch"
        Me.btnFarbeHausbesuch.TabIndex = 13
        '
        'lblFarbeUrlaub
        '
        Me.lblFarbeUrlaub.Location = New System.Drawing.Point(190, 38)
        Me.lblFarbeUrlaub.Size = New System.Drawing.Size(110, 13)
        Me.lblFarbeUrlaub.Text = "Urlaub"
        Me.lblFarbeUrlaub.Name = "lblFarbeUrlaub"
        Me.lblFarbeUrlaub.TabIndex = 14
        '
        'btnFarbeUrlaub
        '
        Me.btnFarbeUrlaub.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFarbeUrlaub.Location = New System.Drawing.Point(304, 36)
        Me.btnFarbeUrlaub.Size = New System.Drawing.Size(50, 18)
        Me.btnFarbeUrlaub.Name = "btnFarbeUrlaub"
        Me.btnFarbeUrlaub.TabIndex = 15
        '
        'lblFarbeFeiertag
        '
        Me.lblFarbeFeiertag.Location = New System.Drawing.Point(190, 60)
        Me.lblFarbeFeiertag.Size = New System.Drawing.Size(110, 13)
        Me.lblFarbeFeiertag.Text = "Feiertag"
        Me.lblFarbeFeiertag.Name = "lblFarbeFeiertag"
        Me.lblFarbeFeiertag.TabIndex = 16
        '
        'btnFarbeFeiertag
        '
        Me.btnFarbeFeiertag.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFarbeFeiertag.Location = New System.Drawing.Point(304, 58)
        Me.btnFarbeFeiertag.Size = New System.Drawing.Size(50, 18)
        Me.btnFarbeFeiertag.Name = "btnFarbeFeiertag"
        Me.btnFarbeFeiertag.TabIndex = 17
        '
        'lblFarbePatientenkalender
        '
        Me.lblFarbePatientenkalender.Location = New System.Drawing.Point(190, 82)
        Me.lblFarbePatientenkalender.Size = New System.Drawing.Size(110, 13)
        Me.lblFarbePatientenkalender.Text = "Patientenkalender"
        Me.lblFarbePatientenkalender.Name = "lblFarbePatientenkalender"
        Me.lblFarbePatientenkalender.TabIndex = 18
        '
        'btnFarbePatientenkalender
        '
        Me.btnFarbePatientenkalender.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFarbePatientenkalender.Location = New System.Drawing.Point(304, 80)
        Me.btnFarbePatientenkalender.Size = New System.Drawing.Size(50, 18)
        Me.btnFarbePatientenkalender.Name = "btnFarbePatientenkalender"
        Me.btnFarbePatientenkalender.TabIndex = 19
        '
        'chkShowAbgesagt
        '
        Me.chkShowAbgesagt.Location = New System.Drawing.Point(190, 106)
        Me.chkShowAbgesagt.Size = New System.Drawing.Size(200, 16)
        Me.chkShowAbgesagt.Text = "Abgesagte Termine anzeigen"
        Me.chkShowAbgesagt.Name = "chkShowAbgesagt"
        Me.chkShowAbgesagt.TabIndex = 20
        '
        'chkShowAusgefallen
        '
        Me.chkShowAusgefallen.Location = New System.Drawing.Point(190, 128)
        Me.chkShowAusgefallen.Size = New System.Drawing.Size(200, 16)
        Me.chkShowAusgefallen.Text = "Ausgefallene Termine anzeigen"
        Me.chkShowAusgefallen.Name = "chkShowAusgefallen"
        Me.chkShowAusgefallen.TabIndex = 21
        '
        'numZeitspalten
        '
        Me.numZeitspalten.Increment = 1
        Me.numZeitspalten.Location = New System.Drawing.Point(10, 374)
        Me.numZeitspalten.Maximum = 4
        Me.numZeitspalten.Minimum = 1
        Me.numZeitspalten.Size = New System.Drawing.Size(50, 20)
        Me.numZeitspalten.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numZeitspalten.Value = 1
        Me.numZeitspalten.Name = "numZeitspalten"
        Me.numZeitspalten.TabIndex = 3
        '
        'chkTimeToolTip
        '
        Me.chkTimeToolTip.Location = New System.Drawing.Point(80, 376)
        Me.chkTimeToolTip.Size = New System.Drawing.Size(160, 16)
        Me.chkTimeToolTip.Text = "Uhrzeit als Tooltip"
        Me.chkTimeToolTip.Name = "chkTimeToolTip"
        Me.chkTimeToolTip.TabIndex = 4
        '
        'chkNotModal
        '
        Me.chkNotModal.Location = New System.Drawing.Point(250, 376)
        Me.chkNotModal.Size = New System.Drawing.Size(220, 16)
        Me.chkNotModal.Text = "Termindialog nicht modal öffnen"
        Me.chkNotModal.Name = "chkNotModal"
        Me.chkNotModal.TabIndex = 5
        '
        'tabFeiertage
        '
        Me.tabFeiertage.Controls.Add(Me.grdFeiertage)
        Me.tabFeiertage.Controls.Add(Me.btnNewFeiertag)
        Me.tabFeiertage.Controls.Add(Me.btnCalcFeiertage)
        Me.tabFeiertage.Controls.Add(Me.btnImportFeiertage)
        Me.tabFeiertage.Controls.Add(Me.btnDeleteFeiertage)
        Me.tabFeiertage.Location = New System.Drawing.Point(4, 22)
        Me.tabFeiertage.Size = New System.Drawing.Size(592, 420)
        Me.tabFeiertage.Text = "Feiertage"
        Me.tabFeiertage.Name = "tabFeiertage"
        Me.tabFeiertage.TabIndex = 4
        '
        'grdFeiertage
        '
        Me.grdFeiertage.AcceptsEscape = False
        Me.grdFeiertage.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdFeiertage.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdFeiertage.GroupByBoxVisible = False
        Me.grdFeiertage.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightUnfocused
        Me.grdFeiertage.IndexMember = "TFE_ID"
        Me.grdFeiertage.TextMember = "TFE_TEXT"
        Me.grdFeiertage.RecordNavigator = True
        Me.grdFeiertage.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdFeiertage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdFeiertage.DataMember = "ST_TERMIN_FEIERTAG"
        Me.grdFeiertage.DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout With {.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""TFE_ID""><DataMember>TFE_ID</DataMember><Key>TFE_ID</Key><Position>0</Position><Visible>False</Visible></Column0><Column1 ID=""TFE_DATUM""><Caption>Datum</Caption><DataMember>TFE_DATUM</DataMember><FormatString>d</FormatString><Key>TFE_DATUM</Key><Position>1</Position><Width>80</Width></Column1><Column2 ID=""TFE_TEXT""><Caption>Feiertag</Caption><DataMember>TFE_TEXT</DataMember><Key>TFE_TEXT</Key><Position>2</Position><Width>200</Width></Column2></Columns><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>1</ColIndex></SortKey0></SortKeys></RootTable></GridEXLayoutData>"}
        Me.grdFeiertage.Location = New System.Drawing.Point(4, 4)
        Me.grdFeiertage.Size = New System.Drawing.Size(472, 410)
        Me.grdFeiertage.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.grdFeiertage.Name = "grdFeiertage"
        Me.grdFeiertage.TabIndex = 0
        '
        'btnNewFeiertag
        '
        Me.btnNewFeiertag.Location = New System.Drawing.Point(482, 4)
        Me.btnNewFeiertag.Size = New System.Drawing.Size(104, 23)
        Me.btnNewFeiertag.Text = "Neu..."
        Me.btnNewFeiertag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNewFeiertag.Name = "btnNewFeiertag"
        Me.btnNewFeiertag.TabIndex = 1
        '
        'btnCalcFeiertage
        '
        Me.btnCalcFeiertage.Location = New System.Drawing.Point(482, 32)
        Me.btnCalcFeiertage.Size = New System.Drawing.Size(104, 23)
        Me.btnCalcFeiertage.Text = "Berechnen..."
        Me.btnCalcFeiertage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCalcFeiertage.Name = "btnCalcFeiertage"
        Me.btnCalcFeiertage.TabIndex = 2
        '
        'btnImportFeiertage
        '
        Me.btnImportFeiertage.Location = New System.Drawing.Point(482, 60)
        Me.btnImportFeiertage.Size = New System.Drawing.Size(104, 23)
        Me.btnImportFeiertage.Text = "Importieren..."
        Me.btnImportFeiertage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportFeiertage.Name = "btnImportFeiertage"
        Me.btnImportFeiertage.TabIndex = 3
        '
        'btnDeleteFeiertage
        '
        Me.btnDeleteFeiertage.Location = New System.Drawing.Point(482, 88)
        Me.btnDeleteFeiertage.Size = New System.Drawing.Size(104, 23)
        Me.btnDeleteFeiertage.Text = "Löschen"
        Me.btnDeleteFeiertage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteFeiertage.Name = "btnDeleteFeiertage"
        Me.btnDeleteFeiertage.TabIndex = 4
        '
        'tabDruckvorlagen
        '
        Me.tabDruckvorlagen.Controls.Add(Me.grpTerminzettel)
        Me.tabDruckvorlagen.Controls.Add(Me.lblTerminliste)
        Me.tabDruckvorlagen.Controls.Add(Me.txtTerminliste)
        Me.tabDruckvorlagen.Controls.Add(Me.btnTerminliste)
        Me.tabDruckvorlagen.Controls.Add(Me.lblPrinter)
        Me.tabDruckvorlagen.Controls.Add(Me.cboPrinter)
        Me.tabDruckvorlagen.Controls.Add(Me.lblPrinterWarning)
        Me.tabDruckvorlagen.Controls.Add(Me.grdReport)
        Me.tabDruckvorlagen.Controls.Add(Me.btnImportReport)
        Me.tabDruckvorlagen.Controls.Add(Me.btnChangeReport)
        Me.tabDruckvorlagen.Controls.Add(Me.btnActivateReport)
        Me.tabDruckvorlagen.Controls.Add(Me.btnDeleteReport)
        Me.tabDruckvorlagen.Controls.Add(Me.chkReportActive)
        Me.tabDruckvorlagen.Location = New System.Drawing.Point(4, 22)
        Me.tabDruckvorlagen.Size = New System.Drawing.Size(592, 420)
        Me.tabDruckvorlagen.Text = "Drucken"
        Me.tabDruckvorlagen.Name = "tabDruckvorlagen"
        Me.tabDruckvorlagen.TabIndex = 5
        '
        'grpTerminzettel
        '
        Me.grpTerminzettel.Controls.Add(Me.radStandard)
        Me.grpTerminzettel.Controls.Add(Me.radDruckvorlage)
        Me.grpTerminzettel.Controls.Add(Me.txtTerminzettel)
        Me.grpTerminzettel.Controls.Add(Me.btnTerminzettel)
        Me.grpTerminzettel.Controls.Add(Me.btnTerminzettelDrucker)
        Me.grpTerminzettel.Controls.Add(Me.lblTerminzettel)
        Me.grpTerminzettel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTerminzettel.Location = New System.Drawing.Point(4, 0)
        Me.grpTerminzettel.Size = New System.Drawing.Size(584, 66)
        Me.grpTerminzettel.Text = "Terminzettel"
        Me.grpTerminzettel.Name = "grpTerminzettel"
        Me.grpTerminzettel.TabIndex = 0
        '
        'radStandard
        '
        Me.radStandard.Location = New System.Drawing.Point(8, 18)
        Me.radStandard.Size = New System.Drawing.Size(150, 16)
        Me.radStandard.Text = "Standard"
        Me.radStandard.Name = "radStandard"
        Me.radStandard.TabIndex = 0
        '
        'radDruckvorlage
        '
        Me.radDruckvorlage.Location = New System.Drawing.Point(8, 42)
        Me.radDruckvorlage.Size = New System.Drawing.Size(100, 16)
        Me.radDruckvorlage.Text = "Druckvorlage"
        Me.radDruckvorlage.Name = "radDruckvorlage"
        Me.radDruckvorlage.TabIndex = 1
        '
        'txtTerminzettel
        '
        Me.txtTerminzettel.Location = New System.Drawing.Point(110, 40)
        Me.txtTerminzettel.ReadOnly = True
        Me.txtTerminzettel.Size = New System.Drawing.Size(270, 20)
        Me.txtTerminzettel.Name = "txtTerminzettel"
        Me.txtTerminzettel.TabIndex = 2
        '
        'btnTerminzettel
        '
        Me.btnTerminzettel.Location = New System.Drawing.Point(384, 39)
        Me.btnTerminzettel.Size = New System.Drawing.Size(24, 23)
        Me.btnTerminzettel.Text = "..."
        Me.btnTerminzettel.Name = "btnTerminzettel"
        Me.btnTerminzettel.TabIndex = 3
        '
        'btnTerminzettelDrucker
        '
        Me.btnTerminzettelDrucker.Location = New System.Drawing.Point(414, 39)
        Me.btnTerminzettelDrucker.Size = New System.Drawing.Size(100, 23)
        Me.btnTerminzettelDrucker.Text = "Drucker..."
        Me.btnTerminzettelDrucker.Name = "btnTerminzettelDrucker"
        Me.btnTerminzettelDrucker.TabIndex = 4
        '
        'lblTerminzettel
        '
        Me.lblTerminzettel.Location = New System.Drawing.Point(160, 20)
        Me.lblTerminzettel.Size = New System.Drawing.Size(410, 13)
        Me.lblTerminzettel.Text = ""
        Me.lblTerminzettel.Name = "lblTerminzettel"
        Me.lblTerminzettel.TabIndex = 5
        '
        'lblTerminliste
        '
        Me.lblTerminliste.Location = New System.Drawing.Point(12, 78)
        Me.lblTerminliste.Size = New System.Drawing.Size(96, 13)
        Me.lblTerminliste.Text = "Terminliste"
        Me.lblTerminliste.Name = "lblTerminliste"
        Me.lblTerminliste.TabIndex = 1
        '
        'txtTerminliste
        '
        Me.txtTerminliste.Location = New System.Drawing.Point(114, 74)
        Me.txtTerminliste.ReadOnly = True
        Me.txtTerminliste.Size = New System.Drawing.Size(270, 20)
        Me.txtTerminliste.Name = "txtTerminliste"
        Me.txtTerminliste.TabIndex = 2
        '
        'btnTerminliste
        '
        Me.btnTerminliste.Location = New System.Drawing.Point(388, 73)
        Me.btnTerminliste.Size = New System.Drawing.Size(24, 23)
        Me.btnTerminliste.Text = "..."
        Me.btnTerminliste.Name = "btnTerminliste"
        Me.btnTerminliste.TabIndex = 3
        '
        'lblPrinter
        '
        Me.lblPrinter.Location = New System.Drawing.Point(12, 104)
        Me.lblPrinter.Size = New System.Drawing.Size(96, 13)
        Me.lblPrinter.Text = "Kalenderdruck"
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.TabIndex = 4
        '
        'cboPrinter
        '
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.Location = New System.Drawing.Point(114, 100)
        Me.cboPrinter.Size = New System.Drawing.Size(270, 21)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.TabIndex = 5
        '
        'lblPrinterWarning
        '
        Me.lblPrinterWarning.ForeColor = System.Drawing.Color.Red
        Me.lblPrinterWarning.Location = New System.Drawing.Point(388, 104)
        Me.lblPrinterWarning.Size = New System.Drawing.Size(200, 13)
        Me.lblPrinterWarning.Text = "Drucker nicht verfügbar"
        Me.lblPrinterWarning.Visible = False
        Me.lblPrinterWarning.Name = "lblPrinterWarning"
        Me.lblPrinterWarning.TabIndex = 6
        '
        'grdReport
        '
        Me.grdReport.AcceptsEscape = False
        Me.grdReport.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdReport.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdReport.GroupByBoxVisible = False
        Me.grdReport.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightUnfocused
        Me.grdReport.IndexMember = "REP_ID"
        Me.grdReport.TextMember = "REP_NAME"
        Me.grdReport.RecordNavigator = True
        Me.grdReport.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdReport.DataMember = "ST_REPORT"
        Me.grdReport.DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout With {.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""REP_ID""><DataMember>REP_ID</DataMember><Key>REP_ID</Key><Position>0</Position><Visible>False</Visible></Column0><Column1 ID=""REP_NAME""><Caption>Vorlage</Caption><DataMember>REP_NAME</DataMember><Key>REP_NAME</Key><Position>1</Position><Width>180</Width></Column1><Column2 ID=""REP_BEREICH""><Caption>Bereich</Caption><DataMember>REP_BEREICH</DataMember><Key>REP_BEREICH</Key><Position>2</Position><Width>100</Width></Column2><Column3 ID=""REP_KOMMENTAR""><Caption>Kommentar</Caption><DataMember>REP_KOMMENTAR</DataMember><Key>REP_KOMMENTAR</Key><Position>3</Position><Width>150</Width></Column3><Column4 ID=""REP_STATUS""><DataMember>REP_STATUS</DataMember><Key>REP_STATUS</Key><Position>4</Position><Visible>False</Visible></Column4></Columns><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>1</ColIndex></SortKey0></SortKeys></RootTable></GridEXLayoutData>"}
        Me.grdReport.Location = New System.Drawing.Point(4, 130)
        Me.grdReport.Size = New System.Drawing.Size(472, 284)
        Me.grdReport.Name = "grdReport"
        Me.grdReport.TabIndex = 7
        '
        'btnImportReport
        '
        Me.btnImportReport.Location = New System.Drawing.Point(482, 130)
        Me.btnImportReport.Size = New System.Drawing.Size(104, 23)
        Me.btnImportReport.Text = "Importieren..."
        Me.btnImportReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportReport.Name = "btnImportReport"
        Me.btnImportReport.TabIndex = 8
        '
        'btnChangeReport
        '
        Me.btnChangeReport.Location = New System.Drawing.Point(482, 158)
        Me.btnChangeReport.Size = New System.Drawing.Size(104, 23)
        Me.btnChangeReport.Text = "Bearbeiten..."
        Me.btnChangeReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChangeReport.Name = "btnChangeReport"
        Me.btnChangeReport.TabIndex = 9
        '
        'btnActivateReport
        '
        Me.btnActivateReport.Location = New System.Drawing.Point(482, 186)
        Me.btnActivateReport.Size = New System.Drawing.Size(104, 23)
        Me.btnActivateReport.Text = "Aktivieren"
        Me.btnActivateReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnActivateReport.Name = "btnActivateReport"
        Me.btnActivateReport.TabIndex = 10
        '
        'btnDeleteReport
        '
        Me.btnDeleteReport.Location = New System.Drawing.Point(482, 214)
        Me.btnDeleteReport.Size = New System.Drawing.Size(104, 23)
        Me.btnDeleteReport.Text = "Löschen"
        Me.btnDeleteReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteReport.Name = "btnDeleteReport"
        Me.btnDeleteReport.TabIndex = 11
        '
        'chkReportActive
        '
        Me.chkReportActive.Location = New System.Drawing.Point(482, 246)
        Me.chkReportActive.Size = New System.Drawing.Size(104, 16)
        Me.chkReportActive.Text = "Nur aktive"
        Me.chkReportActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkReportActive.Checked = True
        Me.chkReportActive.Name = "chkReportActive"
        Me.chkReportActive.TabIndex = 12
        '
        'tabMail
        '
        Me.tabMail.Controls.Add(Me.panMailRight)
        Me.tabMail.Controls.Add(Me.panMailLeft)
        Me.tabMail.Location = New System.Drawing.Point(4, 22)
        Me.tabMail.Size = New System.Drawing.Size(592, 420)
        Me.tabMail.Text = "E-Mail"
        Me.tabMail.Name = "tabMail"
        Me.tabMail.TabIndex = 6
        '
        'panMailRight
        '
        Me.panMailRight.Controls.Add(Me.txtSMTPServer)
        Me.panMailRight.Controls.Add(Me.numSmtpPort)
        Me.panMailRight.Controls.Add(Me.chkSmtpSSL)
        Me.panMailRight.Controls.Add(Me.txtSmtpBenutzer)
        Me.panMailRight.Controls.Add(Me.txtSmtpPasswort)
        Me.panMailRight.Controls.Add(Me.txtFrom)
        Me.panMailRight.Controls.Add(Me.txtCc)
        Me.panMailRight.Controls.Add(Me.txtBcc)
        Me.panMailRight.Controls.Add(Me.txtSubject)
        Me.panMailRight.Controls.Add(Me.btnDurchsuchen)
        Me.panMailRight.Controls.Add(Me.lblTemplateVorhanden)
        Me.panMailRight.Controls.Add(Me.rtfTemplate)
        Me.panMailRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMailRight.Location = New System.Drawing.Point(120, 0)
        Me.panMailRight.Size = New System.Drawing.Size(472, 420)
        Me.panMailRight.Name = "panMailRight"
        Me.panMailRight.TabIndex = 0
        '
        'panMailLeft
        '
        Me.panMailLeft.Controls.Add(Me.lblSMTPServer)
        Me.panMailLeft.Controls.Add(Me.lblSmtpPort)
        Me.panMailLeft.Controls.Add(Me.lblSmtpSSL)
        Me.panMailLeft.Controls.Add(Me.lblSmtpBenutzer)
        Me.panMailLeft.Controls.Add(Me.lblSmtpPasswort)
        Me.panMailLeft.Controls.Add(Me.lblFrom)
        Me.panMailLeft.Controls.Add(Me.lblCc)
        Me.panMailLeft.Controls.Add(Me.lblBcc)
        Me.panMailLeft.Controls.Add(Me.lblSubject)
        Me.panMailLeft.Controls.Add(Me.lblTemplate)
        Me.panMailLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panMailLeft.Location = New System.Drawing.Point(0, 0)
        Me.panMailLeft.Size = New System.Drawing.Size(120, 420)
        Me.panMailLeft.Name = "panMailLeft"
        Me.panMailLeft.TabIndex = 1
        '
        'lblSMTPServer
        '
        Me.lblSMTPServer.Location = New System.Drawing.Point(10, 10)
        Me.lblSMTPServer.Size = New System.Drawing.Size(106, 13)
        Me.lblSMTPServer.Text = "SMTP-Server"
        Me.lblSMTPServer.Name = "lblSMTPServer"
        Me.lblSMTPServer.TabIndex = 0
        '
        'lblSmtpPort
        '
        Me.lblSmtpPort.Location = New System.Drawing.Point(10, 36)
        Me.lblSmtpPort.Size = New System.Drawing.Size(106, 13)
        Me.lblSmtpPort.Text = "Port"
        Me.lblSmtpPort.Name = "lblSmtpPort"
        Me.lblSmtpPort.TabIndex = 1
        '
        'lblSmtpSSL
        '
        Me.lblSmtpSSL.Location = New System.Drawing.Point(10, 62)
        Me.lblSmtpSSL.Size = New System.Drawing.Size(106, 13)
        Me.lblSmtpSSL.Text = "Verschlüsselung"
        Me.lblSmtpSSL.Name = "lblSmtpSSL"
        Me.lblSmtpSSL.TabIndex = 2
        '
        'lblSmtpBenutzer
        '
        Me.lblSmtpBenutzer.Location = New System.Drawing.Point(10, 88)
        Me.lblSmtpBenutzer.Size = New System.Drawing.Size(106, 13)
        Me.lblSmtpBenutzer.Text = "Benutzer"
        Me.lblSmtpBenutzer.Name = "lblSmtpBenutzer"
        Me.lblSmtpBenutzer.TabIndex = 3
        '
        'lblSmtpPasswort
        '
        Me.lblSmtpPasswort.Location = New System.Drawing.Point(10, 114)
        Me.lblSmtpPasswort.Size = New System.Drawing.Size(106, 13)
        Me.lblSmtpPasswort.Text = "Passwort"
        Me.lblSmtpPasswort.Name = "lblSmtpPasswort"
        Me.lblSmtpPasswort.TabIndex = 4
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(10, 140)
        Me.lblFrom.Size = New System.Drawing.Size(106, 13)
        Me.lblFrom.Text = "Absender"
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.TabIndex = 5
        '
        'lblCc
        '
        Me.lblCc.Location = New System.Drawing.Point(10, 166)
        Me.lblCc.Size = New System.Drawing.Size(106, 13)
        Me.lblCc.Text = "Kopie (Cc)"
        Me.lblCc.Name = "lblCc"
        Me.lblCc.TabIndex = 6
        '
        'lblBcc
        '
        Me.lblBcc.Location = New System.Drawing.Point(10, 192)
        Me.lblBcc.Size = New System.Drawing.Size(106, 13)
        Me.lblBcc.Text = "Blindkopie (Bcc)"
        Me.lblBcc.Name = "lblBcc"
        Me.lblBcc.TabIndex = 7
        '
        'lblSubject
        '
        Me.lblSubject.Location = New System.Drawing.Point(10, 218)
        Me.lblSubject.Size = New System.Drawing.Size(106, 13)
        Me.lblSubject.Text = "Betreff"
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.TabIndex = 8
        '
        'lblTemplate
        '
        Me.lblTemplate.Location = New System.Drawing.Point(10, 244)
        Me.lblTemplate.Size = New System.Drawing.Size(106, 13)
        Me.lblTemplate.Text = "Vorlage"
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.TabIndex = 9
        '
        'txtSMTPServer
        '
        Me.txtSMTPServer.Location = New System.Drawing.Point(10, 6)
        Me.txtSMTPServer.MaxLength = 255
        Me.txtSMTPServer.Size = New System.Drawing.Size(322, 20)
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.TabIndex = 0
        '
        'numSmtpPort
        '
        Me.numSmtpPort.Increment = 1
        Me.numSmtpPort.Location = New System.Drawing.Point(10, 32)
        Me.numSmtpPort.Maximum = 65535
        Me.numSmtpPort.Minimum = 1
        Me.numSmtpPort.Size = New System.Drawing.Size(60, 20)
        Me.numSmtpPort.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numSmtpPort.Value = 25
        Me.numSmtpPort.Name = "numSmtpPort"
        Me.numSmtpPort.TabIndex = 1
        '
        'chkSmtpSSL
        '
        Me.chkSmtpSSL.Location = New System.Drawing.Point(10, 60)
        Me.chkSmtpSSL.Size = New System.Drawing.Size(300, 16)
        Me.chkSmtpSSL.Text = "SSL/TLS verwenden"
        Me.chkSmtpSSL.Name = "chkSmtpSSL"
        Me.chkSmtpSSL.TabIndex = 2
        '
        'txtSmtpBenutzer
        '
        Me.txtSmtpBenutzer.Location = New System.Drawing.Point(10, 84)
        Me.txtSmtpBenutzer.MaxLength = 255
        Me.txtSmtpBenutzer.Size = New System.Drawing.Size(322, 20)
        Me.txtSmtpBenutzer.Name = "txtSmtpBenutzer"
        Me.txtSmtpBenutzer.TabIndex = 3
        '
        'txtSmtpPasswort
        '
        Me.txtSmtpPasswort.Location = New System.Drawing.Point(10, 110)
        Me.txtSmtpPasswort.MaxLength = 255
        Me.txtSmtpPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSmtpPasswort.Size = New System.Drawing.Size(322, 20)
        Me.txtSmtpPasswort.Name = "txtSmtpPasswort"
        Me.txtSmtpPasswort.TabIndex = 4
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(10, 136)
        Me.txtFrom.MaxLength = 255
        Me.txtFrom.Size = New System.Drawing.Size(322, 20)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.TabIndex = 5
        '
        'txtCc
        '
        Me.txtCc.Location = New System.Drawing.Point(10, 162)
        Me.txtCc.MaxLength = 255
        Me.txtCc.Size = New System.Drawing.Size(322, 20)
        Me.txtCc.Name = "txtCc"
        Me.txtCc.TabIndex = 6
        '
        'txtBcc
        '
        Me.txtBcc.Location = New System.Drawing.Point(10, 188)
        Me.txtBcc.MaxLength = 255
        Me.txtBcc.Size = New System.Drawing.Size(322, 20)
        Me.txtBcc.Name = "txtBcc"
        Me.txtBcc.TabIndex = 7
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(10, 214)
        Me.txtSubject.MaxLength = 255
        Me.txtSubject.Size = New System.Drawing.Size(322, 20)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.TabIndex = 8
        '
        'btnDurchsuchen
        '
        Me.btnDurchsuchen.Location = New System.Drawing.Point(10, 239)
        Me.btnDurchsuchen.Size = New System.Drawing.Size(100, 23)
        Me.btnDurchsuchen.Text = "Durchsuchen..."
        Me.btnDurchsuchen.Name = "btnDurchsuchen"
        Me.btnDurchsuchen.TabIndex = 9
        '
        'lblTemplateVorhanden
        '
        Me.lblTemplateVorhanden.Location = New System.Drawing.Point(116, 244)
        Me.lblTemplateVorhanden.Size = New System.Drawing.Size(216, 13)
        Me.lblTemplateVorhanden.Text = "Keine Vorlage vorhanden"
        Me.lblTemplateVorhanden.Name = "lblTemplateVorhanden"
        Me.lblTemplateVorhanden.TabIndex = 10
        '
        'rtfTemplate
        '
        Me.rtfTemplate.Location = New System.Drawing.Point(10, 270)
        Me.rtfTemplate.Size = New System.Drawing.Size(322, 60)
        Me.rtfTemplate.Visible = False
        Me.rtfTemplate.Name = "rtfTemplate"
        Me.rtfTemplate.TabIndex = 11
        '
        'ofdVorlage
        '
        '
        'tabSMS
        '
        Me.tabSMS.Controls.Add(Me.PanelBase1)
        Me.tabSMS.Location = New System.Drawing.Point(4, 22)
        Me.tabSMS.Size = New System.Drawing.Size(592, 420)
        Me.tabSMS.Text = "SMS"
        Me.tabSMS.Name = "tabSMS"
        Me.tabSMS.TabIndex = 7
        '
        'PanelBase1
        '
        Me.PanelBase1.Controls.Add(Me.GroupBox1)
        Me.PanelBase1.Controls.Add(Me.GroupBox2)
        Me.PanelBase1.Controls.Add(Me.GroupBox3)
        Me.PanelBase1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBase1.Location = New System.Drawing.Point(0, 0)
        Me.PanelBase1.Size = New System.Drawing.Size(592, 420)
        Me.PanelBase1.Name = "PanelBase1"
        Me.PanelBase1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtSmsUser)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtSMSPassword)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtSMSClientNumber)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(576, 100)
        Me.GroupBox1.Text = "Zugangsdaten"
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 22)
        Me.Label1.Size = New System.Drawing.Size(106, 13)
        Me.Label1.Text = "Benutzer"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'txtSmsUser
        '
        Me.txtSmsUser.Location = New System.Drawing.Point(120, 18)
        Me.txtSmsUser.MaxLength = 50
        Me.txtSmsUser.Size = New System.Drawing.Size(200, 20)
        Me.txtSmsUser.Name = "txtSmsUser"
        Me.txtSmsUser.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 48)
        Me.Label2.Size = New System.Drawing.Size(106, 13)
        Me.Label2.Text = "Passwort"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        '
        'txtSMSPassword
        '
        Me.txtSMSPassword.Location = New System.Drawing.Point(120, 44)
        Me.txtSMSPassword.MaxLength = 50
        Me.txtSMSPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSMSPassword.Size = New System.Drawing.Size(200, 20)
        Me.txtSMSPassword.Name = "txtSMSPassword"
        Me.txtSMSPassword.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 74)
        Me.Label3.Size = New System.Drawing.Size(106, 13)
        Me.Label3.Text = "Kundennummer"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        '
        'txtSMSClientNumber
        '
        Me.txtSMSClientNumber.Location = New System.Drawing.Point(120, 70)
        Me.txtSMSClientNumber.MaxLength = 50
        Me.txtSMSClientNumber.Size = New System.Drawing.Size(200, 20)
        Me.txtSMSClientNumber.Name = "txtSMSClientNumber"
        Me.txtSMSClientNumber.TabIndex = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkSMSSingleAppointment)
        Me.GroupBox2.Controls.Add(Me.lblSMSSingle)
        Me.GroupBox2.Controls.Add(Me.chkSMSGroupAppointment)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.lblVorlauf)
        Me.GroupBox2.Controls.Add(Me.cboSmsVorlauf)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 110)
        Me.GroupBox2.Size = New System.Drawing.Size(576, 100)
        Me.GroupBox2.Text = "Erinnerung"
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabIndex = 1
        '
        'chkSMSSingleAppointment
        '
        Me.chkSMSSingleAppointment.Location = New System.Drawing.Point(10, 20)
        Me.chkSMSSingleAppointment.Size = New System.Drawing.Size(16, 16)
        Me.chkSMSSingleAppointment.Text = ""
        Me.chkSMSSingleAppointment.Name = "chkSMSSingleAppointment"
        Me.chkSMSSingleAppointment.TabIndex = 0
        '
        'lblSMSSingle
        '
        Me.lblSMSSingle.Location = New System.Drawing.Point(30, 22)
        Me.lblSMSSingle.Size = New System.Drawing.Size(300, 13)
        Me.lblSMSSingle.Text = "SMS-Erinnerung bei Einzelterminen"
        Me.lblSMSSingle.Name = "lblSMSSingle"
        Me.lblSMSSingle.TabIndex = 1
        '
        'chkSMSGroupAppointment
        '
        Me.chkSMSGroupAppointment.Location = New System.Drawing.Point(10, 44)
        Me.chkSMSGroupAppointment.Size = New System.Drawing.Size(16, 16)
        Me.chkSMSGroupAppointment.Text = ""
        Me.chkSMSGroupAppointment.Name = "chkSMSGroupAppointment"
        Me.chkSMSGroupAppointment.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(30, 46)
        Me.Label5.Size = New System.Drawing.Size(300, 13)
        Me.Label5.Text = "SMS-Erinnerung bei Gruppenterminen"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 3
        '
        'lblVorlauf
        '
        Me.lblVorlauf.Location = New System.Drawing.Point(10, 74)
        Me.lblVorlauf.Size = New System.Drawing.Size(106, 13)
        Me.lblVorlauf.Text = "Vorlauf (Tage)"
        Me.lblVorlauf.Name = "lblVorlauf"
        Me.lblVorlauf.TabIndex = 4
        '
        'cboSmsVorlauf
        '
        Me.cboSmsVorlauf.DisableWhenNull = False
        Me.cboSmsVorlauf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSmsVorlauf.Location = New System.Drawing.Point(120, 70)
        Me.cboSmsVorlauf.Size = New System.Drawing.Size(60, 21)
        Me.cboSmsVorlauf.Name = "cboSmsVorlauf"
        Me.cboSmsVorlauf.TabIndex = 5
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtSMSSender)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtSMSText)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 216)
        Me.GroupBox3.Size = New System.Drawing.Size(576, 130)
        Me.GroupBox3.Text = "Nachricht"
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 22)
        Me.Label7.Size = New System.Drawing.Size(106, 13)
        Me.Label7.Text = "Absender"
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 0
        '
        'txtSMSSender
        '
        Me.txtSMSSender.Location = New System.Drawing.Point(120, 18)
        Me.txtSMSSender.MaxLength = 11
        Me.txtSMSSender.Size = New System.Drawing.Size(200, 20)
        Me.txtSMSSender.Name = "txtSMSSender"
        Me.txtSMSSender.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 48)
        Me.Label8.Size = New System.Drawing.Size(106, 13)
        Me.Label8.Text = "Text"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 2
        '
        'txtSMSText
        '
        Me.txtSMSText.Location = New System.Drawing.Point(120, 44)
        Me.txtSMSText.MaxLength = 160
        Me.txtSMSText.Multiline = True
        Me.txtSMSText.Size = New System.Drawing.Size(440, 74)
        Me.txtSMSText.Name = "txtSMSText"
        Me.txtSMSText.TabIndex = 3
        '
        'tabMandanten
        '
        Me.tabMandanten.Controls.Add(Me.panMandantRight)
        Me.tabMandanten.Controls.Add(Me.panMandantLeft)
        Me.tabMandanten.Location = New System.Drawing.Point(4, 22)
        Me.tabMandanten.Size = New System.Drawing.Size(592, 420)
        Me.tabMandanten.Text = "Mandanten"
        Me.tabMandanten.Name = "tabMandanten"
        Me.tabMandanten.TabIndex = 8
        '
        'panMandantRight
        '
        Me.panMandantRight.Controls.Add(Me.grpOrdner)
        Me.panMandantRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMandantRight.Location = New System.Drawing.Point(300, 0)
        Me.panMandantRight.Size = New System.Drawing.Size(292, 420)
        Me.panMandantRight.Name = "panMandantRight"
        Me.panMandantRight.TabIndex = 0
        '
        'panMandantLeft
        '
        Me.panMandantLeft.Controls.Add(Me.grdMandant)
        Me.panMandantLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panMandantLeft.Location = New System.Drawing.Point(0, 0)
        Me.panMandantLeft.Size = New System.Drawing.Size(300, 420)
        Me.panMandantLeft.Name = "panMandantLeft"
        Me.panMandantLeft.TabIndex = 1
        '
        'grdMandant
        '
        Me.grdMandant.AcceptsEscape = False
        Me.grdMandant.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdMandant.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdMandant.GroupByBoxVisible = False
        Me.grdMandant.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightUnfocused
        Me.grdMandant.IndexMember = "MAN_ID"
        Me.grdMandant.TextMember = "MAN_NAME"
        Me.grdMandant.RecordNavigator = True
        Me.grdMandant.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdMandant.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMandant.DataMember = "ST_MANDANT"
        Me.grdMandant.DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout With {.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""MAN_ID""><DataMember>MAN_ID</DataMember><Key>MAN_ID</Key><Position>0</Position><Visible>False</Visible></Column0><Column1 ID=""MAN_IK""><Caption>IK</Caption><DataMember>MAN_IK</DataMember><Key>MAN_IK</Key><Position>1</Position><Width>90</Width></Column1><Column2 ID=""MAN_NAME""><Caption>Name</Caption><DataMember>MAN_NAME</DataMember><Key>MAN_NAME</Key><Position>2</Position><Width>180</Width></Column2><Column3 ID=""MAN_ORDNER""><DataMember>MAN_ORDNER</DataMember><Key>MAN_ORDNER</Key><Position>3</Position><Visible>False</Visible></Column3></Columns><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>1</ColIndex></SortKey0></SortKeys></RootTable></GridEXLayoutData>"}
        Me.grdMandant.Location = New System.Drawing.Point(0, 0)
        Me.grdMandant.Size = New System.Drawing.Size(300, 420)
        Me.grdMandant.Name = "grdMandant"
        Me.grdMandant.TabIndex = 0
        '
        'grpOrdner
        '
        Me.grpOrdner.Controls.Add(Me.lblOrdner)
        Me.grpOrdner.Controls.Add(Me.lblBenutzer)
        Me.grpOrdner.Controls.Add(Me.lstBenutzer)
        Me.grpOrdner.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOrdner.Location = New System.Drawing.Point(4, 0)
        Me.grpOrdner.Size = New System.Drawing.Size(284, 416)
        Me.grpOrdner.Name = "grpOrdner"
        Me.grpOrdner.TabIndex = 0
        '
        'lblOrdner
        '
        Me.lblOrdner.Location = New System.Drawing.Point(8, 16)
        Me.lblOrdner.Size = New System.Drawing.Size(268, 13)
        Me.lblOrdner.Text = ""
        Me.lblOrdner.Name = "lblOrdner"
        Me.lblOrdner.TabIndex = 0
        '
        'lblBenutzer
        '
        Me.lblBenutzer.Location = New System.Drawing.Point(8, 40)
        Me.lblBenutzer.Size = New System.Drawing.Size(268, 13)
        Me.lblBenutzer.Text = "Benutzer"
        Me.lblBenutzer.Name = "lblBenutzer"
        Me.lblBenutzer.TabIndex = 1
        '
        'lstBenutzer
        '
        Me.lstBenutzer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstBenutzer.DataMember = "ST_BENUTZER"
        Me.lstBenutzer.DisplayMember = "BEN_KURZ"
        Me.lstBenutzer.LinkDataMember = "BMA_BEN_ID"
        Me.lstBenutzer.LinkMember = "ST_BENUTZER_MANDANT"
        Me.lstBenutzer.LinkRelatedMember = "BMA_MAN_ID"
        Me.lstBenutzer.Location = New System.Drawing.Point(8, 58)
        Me.lstBenutzer.OrderByClause = "BEN_KURZ"
        Me.lstBenutzer.RelatedMember = "ST_MANDANT"
        Me.lstBenutzer.RelatedValueMember = "MAN_ID"
        Me.lstBenutzer.Size = New System.Drawing.Size(268, 350)
        Me.lstBenutzer.ValueMember = "BEN_ID"
        Me.lstBenutzer.WhereClause = "BEN_STATUS = 'A'"
        Me.lstBenutzer.Name = "lstBenutzer"
        Me.lstBenutzer.TabIndex = 2
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_LIZENZ where LIZ_ID = @id"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dtsLizenz
        '
        Me.dtsLizenz.IndexMember = "LIZ_ID"
        Me.dtsLizenz.IndexValue = Nothing
        Me.dtsLizenz.Name = "dtsLizenz"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "update ST_LIZENZ set LIZ_NAME = @name, LIZ_TEXT = @text where LIZ_ID = @id"
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateName
        '
        Me.dbpUpdateName.ParameterName = "@name"
        '
        'dbpUpdateText
        '
        Me.dbpUpdateText.ParameterName = "@text"
        '
        'dbpUpdateId
        '
        Me.dbpUpdateId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateId.ParameterName = "@id"
        '
        'dbcMandantPlan
        '
        Me.dbcMandantPlan.CommandText = "PRC_FILL_PLAN"
        Me.dbcMandantPlan.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcMandantPlan.HasResult = False
        Me.dbcMandantPlan.Name = "dbcMandantPlan"
        Me.dbcMandantPlan.Parameters.Add(Me.dbpLoadPlanBenKurz)
        Me.dbcMandantPlan.Parameters.Add(Me.dbpLoadPlanAnmZeit)
        Me.dbcMandantPlan.Parameters.Add(Me.dbpLoadPlanWert)
        Me.dbcMandantPlan.PrimaryKey = "PLA_ID"
        Me.dbcMandantPlan.TableName = "ST_PLAN"
        Me.dbcMandantPlan.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'dbpLoadPlanWert
        '
        Me.dbpLoadPlanWert.DbType = System.Data.DbType.Int32
        Me.dbpLoadPlanWert.ParameterName = "@wert"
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
        Me.dbpInsertPlanGuid.DbType = System.Data.DbType.[Guid]
        Me.dbpInsertPlanGuid.ParameterName = "@guid"
        '
        'dbpInsertPlanTimestamp
        '
        Me.dbpInsertPlanTimestamp.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPlanTimestamp.ParameterName = "@timestamp"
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
        Me.dbpMandantDeleted.DbType = System.Data.DbType.[Boolean]
        Me.dbpMandantDeleted.ParameterName = "@deleted"
        '
        'dbpMandantInactive
        '
        Me.dbpMandantInactive.DbType = System.Data.DbType.[Boolean]
        Me.dbpMandantInactive.ParameterName = "@inactive"
        '
        'dbcLoadFeiertage
        '
        Me.dbcLoadFeiertage.CommandText = "select TFE_ID, TFE_DATUM, TFE_TEXT from ST_TERMIN_FEIERTAG order by TFE_DATUM"
        Me.dbcLoadFeiertage.Name = "dbcLoadFeiertage"
        Me.dbcLoadFeiertage.TableName = "ST_TERMIN_FEIERTAG"
        Me.dbcLoadFeiertage.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcReport
        '
        Me.dbcReport.CommandText = "PRC_FILL_REPORT"
        Me.dbcReport.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcReport.HasResult = False
        Me.dbcReport.Name = "dbcReport"
        Me.dbcReport.Parameters.Add(Me.dbpReportBenKurz)
        Me.dbcReport.Parameters.Add(Me.dbpReportAnmZeit)
        Me.dbcReport.Parameters.Add(Me.dbpReportBereich)
        Me.dbcReport.Parameters.Add(Me.dbpReportDeleted)
        Me.dbcReport.Parameters.Add(Me.dbpReportInactive)
        Me.dbcReport.PrimaryKey = "REP_ID"
        Me.dbcReport.TableName = "ST_REPORT"
        Me.dbcReport.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpReportBenKurz
        '
        Me.dbpReportBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpReportAnmZeit
        '
        Me.dbpReportAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpReportAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpReportBereich
        '
        Me.dbpReportBereich.ParameterName = "@bereich"
        '
        'dbpReportDeleted
        '
        Me.dbpReportDeleted.DbType = System.Data.DbType.[Boolean]
        Me.dbpReportDeleted.ParameterName = "@deleted"
        '
        'dbpReportInactive
        '
        Me.dbpReportInactive.DbType = System.Data.DbType.[Boolean]
        Me.dbpReportInactive.ParameterName = "@inactive"
        '
        'dbcUpdateReportActive
        '
        Me.dbcUpdateReportActive.CommandText = "PRC_UPDATE_REPORT_ACTIVE"
        Me.dbcUpdateReportActive.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateReportActive.HasResult = False
        Me.dbcUpdateReportActive.Name = "dbcUpdateReportActive"
        Me.dbcUpdateReportActive.Parameters.Add(Me.dbpUpdateReportActiveBenKurz)
        Me.dbcUpdateReportActive.Parameters.Add(Me.dbpUpdateReportActiveAnmZeit)
        Me.dbcUpdateReportActive.Parameters.Add(Me.dbpUpdateReportActiveId)
        Me.dbcUpdateReportActive.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateReportActiveBenKurz
        '
        Me.dbpUpdateReportActiveBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateReportActiveAnmZeit
        '
        Me.dbpUpdateReportActiveAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateReportActiveAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateReportActiveId
        '
        Me.dbpUpdateReportActiveId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateReportActiveId.ParameterName = "@id"
        '
        'dbcCheckReport
        '
        Me.dbcCheckReport.CommandText = "PRC_CHECK_REPORT"
        Me.dbcCheckReport.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheckReport.HasResult = False
        Me.dbcCheckReport.Name = "dbcCheckReport"
        Me.dbcCheckReport.Parameters.Add(Me.dbpCheckReportBenKurz)
        Me.dbcCheckReport.Parameters.Add(Me.dbpCheckReportAnmZeit)
        Me.dbcCheckReport.Parameters.Add(Me.dbpCheckReportId)
        Me.dbcCheckReport.ShowErrors = False
        Me.dbcCheckReport.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckReportBenKurz
        '
        Me.dbpCheckReportBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCheckReportAnmZeit
        '
        Me.dbpCheckReportAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCheckReportAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCheckReportId
        '
        Me.dbpCheckReportId.DbType = System.Data.DbType.Int32
        Me.dbpCheckReportId.ParameterName = "@id"
        '
        'dbcDelete
        '
        Me.dbcDelete.CommandText = "PRC_DELETE"
        Me.dbcDelete.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDelete.HasResult = False
        Me.dbcDelete.Name = "dbcDelete"
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteBenKurz)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteAnmZeit)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteTableName)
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
        'dbpDeleteTableName
        '
        Me.dbpDeleteTableName.ParameterName = "@tablename"
        Me.dbpDeleteTableName.Value = "ST_REPORT"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "REP"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteId.ParameterName = "@id"
        '
        'setGeoeffnetColor
        '
        Me.setGeoeffnetColor.DefaultValue = "White"
        Me.setGeoeffnetColor.Group = "MandantPlanStatusColor"
        Me.setGeoeffnetColor.SettingName = "GEOEFFNET"
        '
        'setReserveColor
        '
        Me.setReserveColor.DefaultValue = "DarkGray"
        Me.setReserveColor.Group = "MandantPlanStatusColor"
        Me.setReserveColor.SettingName = "RESERVE"
        '
        'setGeschlossenColor
        '
        Me.setGeschlossenColor.DefaultValue = "Gray"
        Me.setGeschlossenColor.Group = "MandantPlanStatusColor"
        Me.setGeschlossenColor.SettingName = "GESCHLOSSEN"
        '
        'setAbgesagtColor
        '
        Me.setAbgesagtColor.DefaultValue = "DarkOrange"
        Me.setAbgesagtColor.Group = "TerminstatusColor"
        Me.setAbgesagtColor.SettingName = "ABGESAGT"
        '
        'setAusgefallenColor
        '
        Me.setAusgefallenColor.DefaultValue = "OrangeRed"
        Me.setAusgefallenColor.Group = "TerminstatusColor"
        Me.setAusgefallenColor.SettingName = "AUSGEFALLEN"
        '
        'setFreiColor
        '
        Me.setFreiColor.DefaultValue = "White"
        Me.setFreiColor.Group = "TerminstatusColor"
        Me.setFreiColor.SettingName = "FREI"
        '
        'setReserviertColor
        '
        Me.setReserviertColor.DefaultValue = "DeepSkyBlue"
        Me.setReserviertColor.Group = "TerminstatusColor"
        Me.setReserviertColor.SettingName = "RESERVIERT"
        '
        'setTerminiertColor
        '
        Me.setTerminiertColor.DefaultValue = "Navy"
        Me.setTerminiertColor.Group = "TerminstatusColor"
        Me.setTerminiertColor.SettingName = "TERMINIERT"
        '
        'setWahrgenommenColor
        '
        Me.setWahrgenommenColor.DefaultValue = "Green"
        Me.setWahrgenommenColor.Group = "TerminstatusColor"
        Me.setWahrgenommenColor.SettingName = "WAHRGENOMMEN"
        '
        'setHausbesuchColor
        '
        Me.setHausbesuchColor.DefaultValue = "Orchid"
        Me.setHausbesuchColor.Group = "CellColor"
        Me.setHausbesuchColor.SettingName = "Hausbesuch"
        '
        'setPatientenkalenderColor
        '
        Me.setPatientenkalenderColor.DefaultValue = "LightPink"
        Me.setPatientenkalenderColor.Group = "PatientPlanStatusColor"
        Me.setPatientenkalenderColor.SettingName = "VERFUEGBAR"
        '
        'setUrlaubColor
        '
        Me.setUrlaubColor.DefaultValue = "SteelBlue"
        Me.setUrlaubColor.Group = "Global"
        Me.setUrlaubColor.SettingName = "FarbeUrlaub"
        '
        'setFeiertagColor
        '
        Me.setFeiertagColor.DefaultValue = "SteelBlue"
        Me.setFeiertagColor.Group = "Global"
        Me.setFeiertagColor.SettingName = "FarbeFeiertag"
        '
        'setBeginn
        '
        Me.setBeginn.DefaultValue = "01.01.1900 07:00:00"
        Me.setBeginn.Group = "Global"
        Me.setBeginn.SettingName = "Beginn"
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
        'set5in2
        '
        Me.set5in2.DefaultValue = "False"
        Me.set5in2.Group = "Global"
        Me.set5in2.SettingName = "5in2"
        '
        'setWegezeit
        '
        Me.setWegezeit.DefaultValue = "10"
        Me.setWegezeit.Group = "Global"
        Me.setWegezeit.SettingName = "Wegezeit"
        '
        'setTimer
        '
        Me.setTimer.DefaultValue = "5000"
        Me.setTimer.Group = "Global"
        Me.setTimer.SettingName = "Timer"
        '
        'setBackup
        '
        Me.setBackup.DefaultValue = "True"
        Me.setBackup.Group = "Global"
        Me.setBackup.SettingName = "Backup"
        '
        'setOnlineUpdate
        '
        Me.setOnlineUpdate.DefaultValue = "True"
        Me.setOnlineUpdate.Group = "Global"
        Me.setOnlineUpdate.SettingName = "OnlineUpdate"
        '
        'setCheckPast
        '
        Me.setCheckPast.DefaultValue = "True"
        Me.setCheckPast.Group = "Global"
        Me.setCheckPast.SettingName = "CheckPast"
        '
        'setCheckFuture
        '
        Me.setCheckFuture.DefaultValue = "True"
        Me.setCheckFuture.Group = "Global"
        Me.setCheckFuture.SettingName = "CheckFuture"
        '
        'setCheckWork
        '
        Me.setCheckWork.DefaultValue = "True"
        Me.setCheckWork.Group = "Global"
        Me.setCheckWork.SettingName = "CheckWork"
        '
        'setInit
        '
        Me.setInit.DefaultValue = "True"
        Me.setInit.Group = "Global"
        Me.setInit.SettingName = "Init"
        '
        'setHorizont
        '
        Me.setHorizont.DefaultValue = "42"
        Me.setHorizont.Group = "Global"
        Me.setHorizont.SettingName = "TerminHorizont"
        '
        'setIntervall
        '
        Me.setIntervall.DefaultValue = "14"
        Me.setIntervall.Group = "Global"
        Me.setIntervall.SettingName = "TerminIntervall"
        '
        'setAutoFillPatient
        '
        Me.setAutoFillPatient.DefaultValue = "True"
        Me.setAutoFillPatient.Group = "Global"
        Me.setAutoFillPatient.SettingName = "AutoFillPatient"
        '
        'setAutoFillAuftrag
        '
        Me.setAutoFillAuftrag.DefaultValue = "True"
        Me.setAutoFillAuftrag.Group = "Global"
        Me.setAutoFillAuftrag.SettingName = "AutoFillAuftrag"
        '
        'setConfirmDrag
        '
        Me.setConfirmDrag.DefaultValue = "True"
        Me.setConfirmDrag.Group = "Global"
        Me.setConfirmDrag.SettingName = "ConfirmDrag"
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = "False"
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        '
        'setCellMode
        '
        Me.setCellMode.DefaultValue = "Standard"
        Me.setCellMode.Group = "CellDisplay"
        Me.setCellMode.SettingName = "Mode"
        '
        'setCellLastName
        '
        Me.setCellLastName.DefaultValue = "True"
        Me.setCellLastName.Group = "CellDisplay"
        Me.setCellLastName.SettingName = "LastName"
        '
        'setCellFirstName
        '
        Me.setCellFirstName.DefaultValue = "False"
        Me.setCellFirstName.Group = "CellDisplay"
        Me.setCellFirstName.SettingName = "FirstName"
        '
        'setCellTime
        '
        Me.setCellTime.DefaultValue = "False"
        Me.setCellTime.Group = "CellDisplay"
        Me.setCellTime.SettingName = "Time"
        '
        'setCellActivity
        '
        Me.setCellActivity.DefaultValue = "True"
        Me.setCellActivity.Group = "CellDisplay"
        Me.setCellActivity.SettingName = "Activity"
        '
        'setCellTerminText
        '
        Me.setCellTerminText.DefaultValue = "False"
        Me.setCellTerminText.Group = "CellDisplay"
        Me.setCellTerminText.SettingName = "TerminText"
        '
        'setCellTerminZahl
        '
        Me.setCellTerminZahl.DefaultValue = "True"
        Me.setCellTerminZahl.Group = "CellDisplay"
        Me.setCellTerminZahl.SettingName = "TerminZahl"
        '
        'setIconGruppe
        '
        Me.setIconGruppe.DefaultValue = "True"
        Me.setIconGruppe.Group = "TerminIcon"
        Me.setIconGruppe.SettingName = "Gruppe"
        '
        'setIconSerie
        '
        Me.setIconSerie.DefaultValue = "True"
        Me.setIconSerie.Group = "TerminIcon"
        Me.setIconSerie.SettingName = "Serie"
        '
        'setIconAusnahme
        '
        Me.setIconAusnahme.DefaultValue = "True"
        Me.setIconAusnahme.Group = "TerminIcon"
        Me.setIconAusnahme.SettingName = "Ausnahme"
        '
        'setIconVorbereitung
        '
        Me.setIconVorbereitung.DefaultValue = "True"
        Me.setIconVorbereitung.Group = "TerminIcon"
        Me.setIconVorbereitung.SettingName = "Vorbereitung"
        '
        'setIconNachbereitung
        '
        Me.setIconNachbereitung.DefaultValue = "True"
        Me.setIconNachbereitung.Group = "TerminIcon"
        Me.setIconNachbereitung.SettingName = "Nachbereitung"
        '
        'setIconVornachbereitung
        '
        Me.setIconVornachbereitung.DefaultValue = "True"
        Me.setIconVornachbereitung.Group = "TerminIcon"
        Me.setIconVornachbereitung.SettingName = "Vornachbereitung"
        '
        'setIconMaennlich
        '
        Me.setIconMaennlich.DefaultValue = "True"
        Me.setIconMaennlich.Group = "TerminIcon"
        Me.setIconMaennlich.SettingName = "Männlich"
        '
        'setIconWeiblich
        '
        Me.setIconWeiblich.DefaultValue = "True"
        Me.setIconWeiblich.Group = "TerminIcon"
        Me.setIconWeiblich.SettingName = "Weiblich"
        '
        'setIconZuzahlung
        '
        Me.setIconZuzahlung.DefaultValue = "True"
        Me.setIconZuzahlung.Group = "TerminIcon"
        Me.setIconZuzahlung.SettingName = "Zuzahlung"
        '
        'setIconBesprechung
        '
        Me.setIconBesprechung.DefaultValue = "True"
        Me.setIconBesprechung.Group = "TerminIcon"
        Me.setIconBesprechung.SettingName = "Besprechung"
        '
        'setIconInfo
        '
        Me.setIconInfo.DefaultValue = "True"
        Me.setIconInfo.Group = "TerminIcon"
        Me.setIconInfo.SettingName = "Info"
        '
        'setShowAbgesagt
        '
        Me.setShowAbgesagt.DefaultValue = "True"
        Me.setShowAbgesagt.Group = "ShowTerminstatus"
        Me.setShowAbgesagt.SettingName = "ABGESAGT"
        '
        'setShowAusgefallen
        '
        Me.setShowAusgefallen.DefaultValue = "True"
        Me.setShowAusgefallen.Group = "ShowTerminstatus"
        Me.setShowAusgefallen.SettingName = "AUSGEFALLEN"
        '
        'setModal
        '
        Me.setModal.DefaultValue = "True"
        Me.setModal.Group = "Termin"
        Me.setModal.SettingName = "Modal"
        '
        'setZeitspalten
        '
        Me.setZeitspalten.DefaultValue = "1"
        Me.setZeitspalten.Group = "Calendar"
        Me.setZeitspalten.SettingName = "TimeColumns"
        '
        'setTimeToolTip
        '
        Me.setTimeToolTip.DefaultValue = "True"
        Me.setTimeToolTip.Group = "Calendar"
        Me.setTimeToolTip.SettingName = "TimeToolTip"
        '
        'setTerminzettel
        '
        Me.setTerminzettel.DefaultValue = "terminzettel_a6.rpx"
        Me.setTerminzettel.Group = "Global"
        Me.setTerminzettel.SettingName = "Terminzettel"
        '
        'setTerminzettelStandard
        '
        Me.setTerminzettelStandard.DefaultValue = "True"
        Me.setTerminzettelStandard.Group = "Terminzettel"
        Me.setTerminzettelStandard.SettingName = "Standard"
        '
        'setTerminzettelPage
        '
        Me.setTerminzettelPage.DefaultValue = ""
        Me.setTerminzettelPage.Group = "PageSettings"
        Me.setTerminzettelPage.SettingName = "Terminzettel"
        '
        'setTerminliste
        '
        Me.setTerminliste.DefaultValue = "terminliste.rpx"
        Me.setTerminliste.Group = "Global"
        Me.setTerminliste.SettingName = "Terminliste"
        '
        'setPrinter
        '
        Me.setPrinter.Group = "Printer"
        Me.setPrinter.SettingName = "Calendar"
        '
        'setMailServer
        '
        Me.setMailServer.Group = "Mail"
        Me.setMailServer.SettingName = "SMTP-Server"
        '
        'setMailPort
        '
        Me.setMailPort.DefaultValue = "25"
        Me.setMailPort.Group = "Mail"
        Me.setMailPort.SettingName = "Port"
        '
        'setMailSSL
        '
        Me.setMailSSL.DefaultValue = "False"
        Me.setMailSSL.Group = "Mail"
        Me.setMailSSL.SettingName = "SSL"
        '
        'setMailBenutzer
        '
        Me.setMailBenutzer.Group = "Mail"
        Me.setMailBenutzer.SettingName = "Benutzer"
        '
        'setMailPasswort
        '
        Me.setMailPasswort.Group = "Mail"
        Me.setMailPasswort.SettingName = "Passwort"
        '
        'setMailFrom
        '
        Me.setMailFrom.Group = "Mail"
        Me.setMailFrom.SettingName = "From"
        '
        'setMailCC
        '
        Me.setMailCC.Group = "Mail"
        Me.setMailCC.SettingName = "CC"
        '
        'setMailBCC
        '
        Me.setMailBCC.Group = "Mail"
        Me.setMailBCC.SettingName = "BCC"
        '
        'setMailSubject
        '
        Me.setMailSubject.Group = "Mail"
        Me.setMailSubject.SettingName = "Subject"
        '
        'setMailTemplate
        '
        Me.setMailTemplate.Group = "Mail"
        Me.setMailTemplate.SettingName = "Template"
        '
        'setMailStencil
        '
        Me.setMailStencil.Group = "Mail"
        Me.setMailStencil.SettingName = "Stencil"
        '
        'EinstellungenDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 472)
        Me.Controls.Add(Me.panData)
        Me.MinimumSize = New System.Drawing.Size(608, 499)
        Me.Name = "EinstellungenDialog"
        Me.Text = "Einstellungen"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        CType(Me.grdFeiertage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdMandant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.tabEinstellungen.ResumeLayout(False)
        Me.tabAllgemein.ResumeLayout(False)
        Me.panDataRight.ResumeLayout(False)
        Me.panDataLeft.ResumeLayout(False)
        Me.tabZeit.ResumeLayout(False)
        Me.panZeitTop2.ResumeLayout(False)
        Me.panZeitTop3.ResumeLayout(False)
        Me.panZeitTop1.ResumeLayout(False)
        Me.panZeitRight1.ResumeLayout(False)
        Me.panZeitLeft1.ResumeLayout(False)
        Me.panZeitContainer.ResumeLayout(False)
        CType(Me.grpSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSettings.ResumeLayout(False)
        Me.tabOptionen.ResumeLayout(False)
        Me.panCheckPast.ResumeLayout(False)
        Me.panCheckFuture.ResumeLayout(False)
        Me.panCheckWork.ResumeLayout(False)
        Me.panInit.ResumeLayout(False)
        Me.panAutoFill.ResumeLayout(False)
        Me.panConfirmDrag.ResumeLayout(False)
        Me.tabAnzeige.ResumeLayout(False)
        Me.panTerminRight.ResumeLayout(False)
        Me.panTerminLeft.ResumeLayout(False)
        CType(Me.grpTermin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTermin.ResumeLayout(False)
        CType(Me.grpSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSymbol.ResumeLayout(False)
        CType(Me.grpStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStatus.ResumeLayout(False)
        Me.tabFeiertage.ResumeLayout(False)
        Me.tabDruckvorlagen.ResumeLayout(False)
        CType(Me.grpTerminzettel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTerminzettel.ResumeLayout(False)
        Me.tabMail.ResumeLayout(False)
        Me.panMailRight.ResumeLayout(False)
        Me.panMailLeft.ResumeLayout(False)
        Me.tabSMS.ResumeLayout(False)
        Me.PanelBase1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.tabMandanten.ResumeLayout(False)
        Me.panMandantRight.ResumeLayout(False)
        Me.panMandantLeft.ResumeLayout(False)
        CType(Me.grpOrdner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOrdner.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
