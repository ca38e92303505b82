Partial Public Class PatientTerminSearchDialog
    Inherits Control.DialogBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PatientTerminSearchDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout4 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panData = New Control.PanelBase()
        Me.panSearchResults = New Control.PanelBase()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnTermin = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.grdTermin = New Control.GridExBase()
        Me.panDayTimeSelector = New Control.PanelBase()
        Me.panDayTimeSelectorRight = New Control.PanelBase()
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.cboMitarbeiter = New Control.DbMultiColumnCombo()
        Me.dbcMitarbeiter = New Common.DbCommand()
        Me.dbpMitarbeiterBenKurz = New Common.DbParameter()
        Me.dbpMitarbeiterAnmZeit = New Common.DbParameter()
        Me.dbpMitarbeiterDeleted = New Common.DbParameter()
        Me.dbpMitarbeiterBerId = New Common.DbParameter()
        Me.dbpMitarbeiterQuaId = New Common.DbParameter()
        Me.DayTimeSelector = New Control.DayTimeSelector()
        Me.panDate = New Control.PanelBase()
        Me.panDateRight = New Control.PanelBase()
        Me.calDatum = New Control.CalendarComboBase()
        Me.lblTage = New System.Windows.Forms.Label()
        Me.numTage = New Control.IntegerUpDownBase()
        Me.lblTage2 = New System.Windows.Forms.Label()
        Me.chkHausbesuch = New Control.CheckBoxBase()
        Me.panDateLeft = New System.Windows.Forms.Panel()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.panLeistungen = New Control.PanelBase()
        Me.panLeistungenRight = New Control.PanelBase()
        Me.txtTaskList = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnRemove = New Control.FormLink()
        Me.btnAddLeistung = New Control.FormLink()
        Me.btnAddLeistungsgruppe = New Control.FormLink()
        Me.panLeistungenLeft = New System.Windows.Forms.Panel()
        Me.lblLeistungen = New System.Windows.Forms.Label()
        Me.panPatient = New Control.PanelBase()
        Me.panPatientRight = New Control.PanelBase()
        Me.btnOpenPatient = New Database.PatientLink()
        Me.cboPatient = New Control.DbMultiColumnCombo()
        Me.btnAuftragNeu = New Control.FormLink()
        Me.cboAuftrag = New Control.DbMultiColumnCombo()
        Me.dbcAuftrag = New Common.DbCommand()
        Me.dbpAuftragBenKurz = New Common.DbParameter()
        Me.dbpAuftragAnmZeit = New Common.DbParameter()
        Me.dbpAuftragDeleted = New Common.DbParameter()
        Me.dbpAuftragClosed = New Common.DbParameter()
        Me.dbpAuftragPatId = New Common.DbParameter()
        Me.btnAuftragSuche = New Control.FormLink()
        Me.btnPatientNeu = New Control.FormLink()
        Me.btnPatientSuche = New Database.PatientLink()
        Me.panPatientLeft = New System.Windows.Forms.Panel()
        Me.lblAuftrag = New System.Windows.Forms.Label()
        Me.lblPatient = New System.Windows.Forms.Label()
        Me.dbpGeraetBenKurz = New Common.DbParameter()
        Me.dbpGeraetAnmZeit = New Common.DbParameter()
        Me.dbpGeraetDeleted = New Common.DbParameter()
        Me.dbpGeraetGgrId = New Common.DbParameter()
        Me.dbpRaumBenKurz = New Common.DbParameter()
        Me.dbpRaumAnmZeit = New Common.DbParameter()
        Me.dbpRaumDeleted = New Common.DbParameter()
        Me.dbpRaumRgrId = New Common.DbParameter()
        Me.dbpStatusBenKurz = New Common.DbParameter()
        Me.dbpStatusAnmZeit = New Common.DbParameter()
        Me.dbpStatusGruppe = New Common.DbParameter()
        Me.dbpKategorieBenKurz = New Common.DbParameter()
        Me.dbpKategorieAnmZeit = New Common.DbParameter()
        Me.dbpKategorieDeleted = New Common.DbParameter()
        Me.dbpKategorieIK = New Common.DbParameter()
        Me.dbpPatientBenKurz = New Common.DbParameter()
        Me.dbpPatientAnmZeit = New Common.DbParameter()
        Me.dbpPatientDeleted = New Common.DbParameter()
        Me.dbpPatientUnique = New Common.DbParameter()
        Me.dbpInsertTerminGruppeBenKurz = New Common.DbParameter()
        Me.dbpInsertTerminGruppeAnmZeit = New Common.DbParameter()
        Me.dbpInsertTerminGruppeTerId = New Common.DbParameter()
        Me.dbpInsertTerminGruppeGruId = New Common.DbParameter()
        Me.dbpInsertTerminGruppePatId = New Common.DbParameter()
        Me.dbpInsertTerminGruppeAufId = New Common.DbParameter()
        Me.dbpInsertTerminGruppeManId = New Common.DbParameter()
        Me.dbpAuftragLeistungBenKurz = New Common.DbParameter()
        Me.dbpAuftragLeistungAnmZeit = New Common.DbParameter()
        Me.dbpAuftragLeistungAufId = New Common.DbParameter()
        Me.dbcLeistung = New Common.DbCommand()
        Me.dbpLeistungId = New Common.DbParameter()
        Me.dbpLeistungsgruppeId = New Common.DbParameter()
        Me.dtsLeistung = New Common.DbDataSet()
        Me.dbcLeistungsgruppe = New Common.DbCommand()
        Me.dtsLeistungsgruppe = New Common.DbDataSet()
        Me.dbpLeistungsgruppeLeistungBenKurz = New Common.DbParameter()
        Me.dbpLeistungsgruppeLeistungAnmZeit = New Common.DbParameter()
        Me.dbpLeistungsgruppeLeistungLgrId = New Common.DbParameter()
        Me.dbpInsertBenKurz = New Common.DbParameter()
        Me.dbpInsertAnmZeit = New Common.DbParameter()
        Me.dbpInsertTyp = New Common.DbParameter()
        Me.dbpInsertBeginn = New Common.DbParameter()
        Me.dbpInsertEnde = New Common.DbParameter()
        Me.dbpInsertDauer = New Common.DbParameter()
        Me.dbpInsertAufId = New Common.DbParameter()
        Me.dbpInsertPatId = New Common.DbParameter()
        Me.dbpInsertGruId = New Common.DbParameter()
        Me.dbpInsertGruMinimum = New Common.DbParameter()
        Me.dbpInsertGruMaximum = New Common.DbParameter()
        Me.dbpInsertKatId = New Common.DbParameter()
        Me.dbpInsertLgrId = New Common.DbParameter()
        Me.dbpInsertLeiId = New Common.DbParameter()
        Me.dbpInsertMitId = New Common.DbParameter()
        Me.dbpInsertRauId = New Common.DbParameter()
        Me.dbpInsertGerId = New Common.DbParameter()
        Me.dbpInsertNewMitId = New Common.DbParameter()
        Me.dbpInsertNewRauId = New Common.DbParameter()
        Me.dbpInsertNewGerId = New Common.DbParameter()
        Me.dbpInsertSerId = New Common.DbParameter()
        Me.dbpInsertVorbereitung = New Common.DbParameter()
        Me.dbpInsertNachbereitung = New Common.DbParameter()
        Me.dbpInsertHausbesuch = New Common.DbParameter()
        Me.dbpInsertWegegeld = New Common.DbParameter()
        Me.dbpInsertText = New Common.DbParameter()
        Me.dbpInsertStatus = New Common.DbParameter()
        Me.dbpInsertInit = New Common.DbParameter()
        Me.dbpInsertCheckPast = New Common.DbParameter()
        Me.dbpInsertBookAll = New Common.DbParameter()
        Me.tipTool = New System.Windows.Forms.ToolTip(Me.components)
        Me.dbpFillPatientLeistungPatId = New Common.DbParameter()
        Me.dbpInsertSerieBenKurz = New Common.DbParameter()
        Me.dbpInsertSerieAnmZeit = New Common.DbParameter()
        Me.dbpInsertSerieTyp = New Common.DbParameter()
        Me.dbpInsertSerieMuster = New Common.DbParameter()
        Me.dbpInsertSerieBeginn = New Common.DbParameter()
        Me.dbpInsertSerieDauer = New Common.DbParameter()
        Me.dbpInsertSerieEnde = New Common.DbParameter()
        Me.dbpInsertSerieStatus = New Common.DbParameter()
        Me.dbpInsertSerieHausbesuch = New Common.DbParameter()
        Me.dbpInsertSerieWegegeld = New Common.DbParameter()
        Me.dbpInsertSerieBetreff = New Common.DbParameter()
        Me.dbpInsertSerieText = New Common.DbParameter()
        Me.dbpInsertSerieForce = New Common.DbParameter()
        Me.dbpDeleteBenKurz = New Common.DbParameter()
        Me.dbpDeleteAnmZeit = New Common.DbParameter()
        Me.dbpDeleteTablename = New Common.DbParameter()
        Me.dbpDeletePrefix = New Common.DbParameter()
        Me.dbpDeleteId = New Common.DbParameter()
        Me.dbpDeleteSerieBenKurz = New Common.DbParameter()
        Me.dbpDeleteSerieAnmZeit = New Common.DbParameter()
        Me.dbpDeleteSerieTablename = New Common.DbParameter()
        Me.dbpDeleteSeriePrefix = New Common.DbParameter()
        Me.dbpDeleteSerieId = New Common.DbParameter()
        Me.dbpGruppePatientBenKurz = New Common.DbParameter()
        Me.dbpGruppePatientAnmZeit = New Common.DbParameter()
        Me.dbpGruppePatientPatId = New Common.DbParameter()
        Me.dbpGruppePatientGruId = New Common.DbParameter()
        Me.dbpLoadPatientId = New Common.DbParameter()
        Me.dbpLoadPatientManIk = New Common.DbParameter()
        Me.dbpLoadAuftragId = New Common.DbParameter()
        Me.dbpCheckAuftragGruppeBenKurz = New Common.DbParameter()
        Me.dbpCheckAuftragGruppeAnmZeit = New Common.DbParameter()
        Me.dbpCheckAuftragGruppeAufId = New Common.DbParameter()
        Me.dbpCheckAuftragGruppeLeiId = New Common.DbParameter()
        Me.dbpCheckAuftragGruppeHausbesuch = New Common.DbParameter()
        Me.dbpUpdateTerminGruppeBenKurz = New Common.DbParameter()
        Me.dbpUpdateTerminGruppeAnmZeit = New Common.DbParameter()
        Me.dbpUpdateTerminGruppeId = New Common.DbParameter()
        Me.dbpUpdateTerminGruppeGruMinimum = New Common.DbParameter()
        Me.dbpUpdateTerminGruppeGruMaximum = New Common.DbParameter()
        Me.dbpGruppeLeistungBenKurz = New Common.DbParameter()
        Me.dbpGruppeLeistungAnmZeit = New Common.DbParameter()
        Me.dbpGruppeLeistungGruId = New Common.DbParameter()
        Me.dbpInsertParameterBenKurz = New Common.DbParameter()
        Me.dbpInsertParameterAnmZeit = New Common.DbParameter()
        Me.dbpInsertParameterBereich = New Common.DbParameter()
        Me.dbpInsertParameterFolge = New Common.DbParameter()
        Me.dbpInsertParameterName = New Common.DbParameter()
        Me.dbpInsertParameterWert = New Common.DbParameter()
        Me.dbpDeleteParameterBenKurz = New Common.DbParameter()
        Me.dbpDeleteParameterAnmZeit = New Common.DbParameter()
        Me.dbpDeleteParameterBereich = New Common.DbParameter()
        Me.dbpCheckRessourceBenKurz = New Common.DbParameter()
        Me.dbpCheckRessourceAnmZeit = New Common.DbParameter()
        Me.dbpCheckRessourceMitId = New Common.DbParameter()
        Me.dbpCheckRessourceRauId = New Common.DbParameter()
        Me.dbpCheckRessourceGerId = New Common.DbParameter()
        Me.dbpCheckRessourceHausbesuch = New Common.DbParameter()
        Me.dbpBesprechungBenKurz = New Common.DbParameter()
        Me.dbpBesprechungAnmZeit = New Common.DbParameter()
        Me.dbpBesprechungTerId = New Common.DbParameter()
        Me.dbpBesprechungDeleted = New Common.DbParameter()
        Me.dbpInsertBesprechungBenKurz = New Common.DbParameter()
        Me.dbpInsertBesprechungAnmZeit = New Common.DbParameter()
        Me.dbpInsertBesprechungGuid = New Common.DbParameter()
        Me.dbpInsertBesprechungBeginn = New Common.DbParameter()
        Me.dbpInsertBesprechungEnde = New Common.DbParameter()
        Me.dbpInsertBesprechungDauer = New Common.DbParameter()
        Me.dbpInsertBesprechungMitId = New Common.DbParameter()
        Me.dbpInsertBesprechungRauId = New Common.DbParameter()
        Me.dbpInsertBesprechungGerId = New Common.DbParameter()
        Me.dbpInsertBesprechungSerId = New Common.DbParameter()
        Me.dbpInsertBesprechungText = New Common.DbParameter()
        Me.dbpInsertBesprechungStatus = New Common.DbParameter()
        Me.dbpInsertBesprechungInit = New Common.DbParameter()
        Me.dbcFillAuftragLeistung = New Common.DbCommand()
        Me.dbpFillAuftragLeistungBenKurz = New Common.DbParameter()
        Me.dbpFillAuftragLeistungAnmZeit = New Common.DbParameter()
        Me.dbpFillAuftragLeistungAufId = New Common.DbParameter()
        Me.dbpUpdateTerminTextTerId = New Common.DbParameter()
        Me.dbpUpdateTerminTextText = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionBenKurz = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionAnmZeit = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionTyp = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionMuster = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionBeginn = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionDauer = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionEnde = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionStatus = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionHausbesuch = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionWegegeld = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionBetreff = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionText = New Common.DbParameter()
        Me.DbpInsertSerieDefinitionForce = New Common.DbParameter()
        Me.dbpBenKurz = New Common.DbParameter()
        Me.dbpAnmZeit = New Common.DbParameter()
        Me.dpbLeiId = New Common.DbParameter()
        Me.dbcFind = New Common.DbCommand()
        Me.dbpFindBenKurz = New Common.DbParameter()
        Me.dbpFindAnmZeit = New Common.DbParameter()
        Me.dbpFindGuid = New Common.DbParameter()
        Me.dbpFindBeginn = New Common.DbParameter()
        Me.dbpFindDauer = New Common.DbParameter()
        Me.dbpFindAnzahl = New Common.DbParameter()
        Me.dbpFindHausbesuch = New Common.DbParameter()
        Me.dbpFindWegezeit = New Common.DbParameter()
        Me.dbpFindHorizont = New Common.DbParameter()
        Me.dbpFindMitarbeiter = New Common.DbParameter()
        Me.dtsTermin = New Common.DbDataSet()
        Me.dbcInsert = New Common.DbCommand()
        Me.dbpInsertGesamtdauer = New Common.DbParameter()
        Me.setCheckPast = New Database.DbSetting()
        Me.setDays = New Database.DbSetting()
        Me.setWegezeit = New Database.DbSetting()
        Me.dbcUpdateTerminFarbe = New Common.DbCommand()
        Me.dbpUpdateTerminFarbeId = New Common.DbParameter()
        Me.panData.SuspendLayout()
        Me.panSearchResults.SuspendLayout()
        Me.panBottom.SuspendLayout()
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDayTimeSelector.SuspendLayout()
        Me.panDayTimeSelectorRight.SuspendLayout()
        Me.panDate.SuspendLayout()
        Me.panDateRight.SuspendLayout()
        Me.panDateLeft.SuspendLayout()
        Me.panLeistungen.SuspendLayout()
        Me.panLeistungenRight.SuspendLayout()
        Me.panLeistungenLeft.SuspendLayout()
        Me.panPatient.SuspendLayout()
        Me.panPatientRight.SuspendLayout()
        Me.panPatientLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(628, 26)
        Me.barCommand.Visible = False
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
        Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
        Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
        '
        'panData
        '
        Me.panData.Controls.Add(Me.panSearchResults)
        Me.panData.Controls.Add(Me.panDayTimeSelector)
        Me.panData.Controls.Add(Me.panDate)
        Me.panData.Controls.Add(Me.panLeistungen)
        Me.panData.Controls.Add(Me.panPatient)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(628, 579)
        Me.panData.TabIndex = 1
        Me.panData.ValidateName = "Data"
        '
        'panSearchResults
        '
        Me.panSearchResults.Controls.Add(Me.panBottom)
        Me.panSearchResults.Controls.Add(Me.grdTermin)
        Me.panSearchResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSearchResults.Location = New System.Drawing.Point(0, 318)
        Me.panSearchResults.Name = "panSearchResults"
        Me.panSearchResults.Size = New System.Drawing.Size(628, 261)
        Me.panSearchResults.TabIndex = 5
        Me.panSearchResults.ValidateName = "GruppeRight"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnSend)
        Me.panBottom.Controls.Add(Me.btnPrint)
        Me.panBottom.Controls.Add(Me.btnTermin)
        Me.panBottom.Controls.Add(Me.btnSearch)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 229)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(628, 32)
        Me.panBottom.TabIndex = 18
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.Location = New System.Drawing.Point(530, 4)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(90, 24)
        Me.btnSend.TabIndex = 3
        Me.btnSend.Text = "E-Mail senden"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Location = New System.Drawing.Point(404, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(120, 24)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "Terminzettel drucken"
        '
        'btnTermin
        '
        Me.btnTermin.Enabled = False
        Me.btnTermin.Location = New System.Drawing.Point(87, 4)
        Me.btnTermin.Name = "btnTermin"
        Me.btnTermin.Size = New System.Drawing.Size(106, 24)
        Me.btnTermin.TabIndex = 1
        Me.btnTermin.Text = "&Termin eintragen"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(6, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 24)
        Me.btnSearch.TabIndex = 0
        Me.btnSearch.Text = "Suchen"
        '
        'grdTermin
        '
        Me.grdTermin.AcceptsEscape = False
        Me.grdTermin.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdTermin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTermin.AutoSizeColumns = False
        Me.grdTermin.BuiltInTextsData = resources.GetString("grdTermin.BuiltInTextsData")
        Me.grdTermin.CollapseCheckEnabled = False
        Me.grdTermin.DataMember = "SUCHE"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdTermin.DesignTimeLayout = GridEXLayout1
        Me.grdTermin.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdTermin.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabToNextControl
        Me.grdTermin.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdTermin.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTermin.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdTermin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdTermin.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdTermin.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdTermin.IndexMember = "ID"
        Me.grdTermin.Location = New System.Drawing.Point(6, 4)
        Me.grdTermin.Name = "grdTermin"
        Me.grdTermin.RecordNavigator = True
        Me.grdTermin.Size = New System.Drawing.Size(614, 219)
        Me.grdTermin.TabIndex = 14
        Me.grdTermin.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        '
        'panDayTimeSelector
        '
        Me.panDayTimeSelector.Controls.Add(Me.panDayTimeSelectorRight)
        Me.panDayTimeSelector.Dock = System.Windows.Forms.DockStyle.Top
        Me.panDayTimeSelector.Location = New System.Drawing.Point(0, 120)
        Me.panDayTimeSelector.Name = "panDayTimeSelector"
        Me.panDayTimeSelector.Size = New System.Drawing.Size(628, 198)
        Me.panDayTimeSelector.TabIndex = 4
        Me.panDayTimeSelector.ValidateName = "Gruppe"
        '
        'panDayTimeSelectorRight
        '
        Me.panDayTimeSelectorRight.Controls.Add(Me.lblMitarbeiter)
        Me.panDayTimeSelectorRight.Controls.Add(Me.cboMitarbeiter)
        Me.panDayTimeSelectorRight.Controls.Add(Me.DayTimeSelector)
        Me.panDayTimeSelectorRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDayTimeSelectorRight.Location = New System.Drawing.Point(0, 0)
        Me.panDayTimeSelectorRight.Name = "panDayTimeSelectorRight"
        Me.panDayTimeSelectorRight.Size = New System.Drawing.Size(628, 198)
        Me.panDayTimeSelectorRight.TabIndex = 1
        Me.panDayTimeSelectorRight.ValidateName = "GruppeRight"
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.Location = New System.Drawing.Point(10, 11)
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        Me.lblMitarbeiter.Size = New System.Drawing.Size(100, 13)
        Me.lblMitarbeiter.TabIndex = 0
        Me.lblMitarbeiter.Text = "Mitarbeiter"
        '
        'cboMitarbeiter
        '
        Me.cboMitarbeiter.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboMitarbeiter.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboMitarbeiter.Command = Me.dbcMitarbeiter
        Me.cboMitarbeiter.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboMitarbeiter.DataMember = "ST_MITARBEITER"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.cboMitarbeiter.DesignTimeLayout = GridEXLayout2
        Me.cboMitarbeiter.DisplayMember = "DisplayMember"
        Me.cboMitarbeiter.DisplayMember1 = "DisplayMember"
        Me.cboMitarbeiter.EmptyText = "Kein Mitarbeiter erforderlich"
        Me.cboMitarbeiter.Location = New System.Drawing.Point(130, 8)
        Me.cboMitarbeiter.Name = "cboMitarbeiter"
        Me.cboMitarbeiter.Nullable = True
        Me.cboMitarbeiter.NullText = "Bitte wählen Sie einen Mitarbeiter aus"
        Me.cboMitarbeiter.SelectedItem = Nothing
        Me.cboMitarbeiter.Size = New System.Drawing.Size(270, 21)
        Me.cboMitarbeiter.TabIndex = 1
        Me.cboMitarbeiter.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboMitarbeiter.ValidateName = "Mitarbeiter"
        Me.cboMitarbeiter.ValueMember = "MIT_ID"
        Me.cboMitarbeiter.ValueMember1 = "MIT_ID"
        '
        'dbcMitarbeiter
        '
        Me.dbcMitarbeiter.CommandText = "PRC_FILL_MITARBEITER"
        Me.dbcMitarbeiter.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcMitarbeiter.HasResult = False
        Me.dbcMitarbeiter.Name = "dbcMitarbeiter"
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterBenKurz)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterAnmZeit)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterDeleted)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterBerId)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterQuaId)
        Me.dbcMitarbeiter.PrimaryKey = "MIT_ID"
        Me.dbcMitarbeiter.TableName = "ST_MITARBEITER"
        Me.dbcMitarbeiter.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpMitarbeiterBenKurz
        '
        Me.dbpMitarbeiterBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpMitarbeiterAnmZeit
        '
        Me.dbpMitarbeiterAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpMitarbeiterAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpMitarbeiterDeleted
        '
        Me.dbpMitarbeiterDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpMitarbeiterDeleted.ParameterName = "@deleted"
        Me.dbpMitarbeiterDeleted.Value = "False"
        '
        'dbpMitarbeiterBerId
        '
        Me.dbpMitarbeiterBerId.DbType = System.Data.DbType.Int32
        Me.dbpMitarbeiterBerId.ParameterName = "@ber_id"
        '
        'dbpMitarbeiterQuaId
        '
        Me.dbpMitarbeiterQuaId.DbType = System.Data.DbType.Int32
        Me.dbpMitarbeiterQuaId.ParameterName = "@qua_id"
        '
        'DayTimeSelector
        '
        Me.DayTimeSelector.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DayTimeSelector.LabelDock = Control.DayTimeSelector.HorizontalDocking.DockLeft
        Me.DayTimeSelector.Location = New System.Drawing.Point(77, 23)
        Me.DayTimeSelector.Name = "DayTimeSelector"
        Me.DayTimeSelector.ShowWeekend = Control.DayTimeSelector.WeekendDisplay.DontShowWeekend
        Me.DayTimeSelector.Size = New System.Drawing.Size(456, 168)
        Me.DayTimeSelector.TabIndex = 3
        '
        'panDate
        '
        Me.panDate.Controls.Add(Me.panDateRight)
        Me.panDate.Controls.Add(Me.panDateLeft)
        Me.panDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.panDate.Location = New System.Drawing.Point(0, 90)
        Me.panDate.Name = "panDate"
        Me.panDate.Size = New System.Drawing.Size(628, 30)
        Me.panDate.TabIndex = 3
        Me.panDate.ValidateName = "Date"
        '
        'panDateRight
        '
        Me.panDateRight.Controls.Add(Me.calDatum)
        Me.panDateRight.Controls.Add(Me.lblTage)
        Me.panDateRight.Controls.Add(Me.numTage)
        Me.panDateRight.Controls.Add(Me.lblTage2)
        Me.panDateRight.Controls.Add(Me.chkHausbesuch)
        Me.panDateRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDateRight.Location = New System.Drawing.Point(120, 0)
        Me.panDateRight.Name = "panDateRight"
        Me.panDateRight.Size = New System.Drawing.Size(508, 30)
        Me.panDateRight.TabIndex = 1
        Me.panDateRight.ValidateName = "DateRight"
        '
        'calDatum
        '
        Me.calDatum.BackColor = System.Drawing.SystemColors.Info
        Me.calDatum.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calDatum.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calDatum.DropDownCalendar.Name = ""
        Me.calDatum.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calDatum.DropDownCalendar.TabIndex = 0
        Me.calDatum.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calDatum.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.calDatum.IsNullDate = True
        Me.calDatum.Location = New System.Drawing.Point(10, 6)
        Me.calDatum.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calDatum.MaxValue = New Date(CType(0, Long))
        Me.calDatum.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calDatum.MinValue = New Date(CType(0, Long))
        Me.calDatum.Name = "calDatum"
        Me.calDatum.Nullable = True
        Me.calDatum.NullButtonText = "Kein"
        Me.calDatum.Required = True
        Me.calDatum.Size = New System.Drawing.Size(100, 20)
        Me.calDatum.TabIndex = 0
        Me.calDatum.TodayButtonText = "Heute"
        Me.calDatum.ValidateName = "Datum"
        Me.calDatum.ValueFixed = False
        '
        'lblTage
        '
        Me.lblTage.Location = New System.Drawing.Point(120, 9)
        Me.lblTage.Name = "lblTage"
        Me.lblTage.Size = New System.Drawing.Size(14, 13)
        Me.lblTage.TabIndex = 1
        Me.lblTage.Text = "+"
        '
        'numTage
        '
        Me.numTage.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numTage.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numTage.BackColor = System.Drawing.SystemColors.Info
        Me.numTage.Location = New System.Drawing.Point(135, 6)
        Me.numTage.Maximum = 1440
        Me.numTage.Name = "numTage"
        Me.numTage.Required = True
        Me.numTage.Size = New System.Drawing.Size(50, 20)
        Me.numTage.TabIndex = 2
        Me.numTage.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numTage.ValidateName = "Tage"
        Me.numTage.Value = 7
        '
        'lblTage2
        '
        Me.lblTage2.Location = New System.Drawing.Point(190, 9)
        Me.lblTage2.Name = "lblTage2"
        Me.lblTage2.Size = New System.Drawing.Size(46, 13)
        Me.lblTage2.TabIndex = 3
        Me.lblTage2.Text = "Tage"
        '
        'chkHausbesuch
        '
        Me.chkHausbesuch.Location = New System.Drawing.Point(244, 8)
        Me.chkHausbesuch.Name = "chkHausbesuch"
        Me.chkHausbesuch.Size = New System.Drawing.Size(86, 16)
        Me.chkHausbesuch.TabIndex = 4
        Me.chkHausbesuch.Text = "Hausbesuch"
        '
        'panDateLeft
        '
        Me.panDateLeft.Controls.Add(Me.lblDatum)
        Me.panDateLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panDateLeft.Location = New System.Drawing.Point(0, 0)
        Me.panDateLeft.Name = "panDateLeft"
        Me.panDateLeft.Size = New System.Drawing.Size(120, 30)
        Me.panDateLeft.TabIndex = 0
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 9)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(100, 13)
        Me.lblDatum.TabIndex = 0
        Me.lblDatum.Text = "Datum"
        '
        'panLeistungen
        '
        Me.panLeistungen.Controls.Add(Me.panLeistungenRight)
        Me.panLeistungen.Controls.Add(Me.panLeistungenLeft)
        Me.panLeistungen.Dock = System.Windows.Forms.DockStyle.Top
        Me.panLeistungen.Location = New System.Drawing.Point(0, 60)
        Me.panLeistungen.Name = "panLeistungen"
        Me.panLeistungen.Size = New System.Drawing.Size(628, 30)
        Me.panLeistungen.TabIndex = 2
        Me.panLeistungen.ValidateName = "Kategorie"
        '
        'panLeistungenRight
        '
        Me.panLeistungenRight.Controls.Add(Me.txtTaskList)
        Me.panLeistungenRight.Controls.Add(Me.btnRemove)
        Me.panLeistungenRight.Controls.Add(Me.btnAddLeistung)
        Me.panLeistungenRight.Controls.Add(Me.btnAddLeistungsgruppe)
        Me.panLeistungenRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panLeistungenRight.Location = New System.Drawing.Point(120, 0)
        Me.panLeistungenRight.Name = "panLeistungenRight"
        Me.panLeistungenRight.Size = New System.Drawing.Size(508, 30)
        Me.panLeistungenRight.TabIndex = 1
        Me.panLeistungenRight.ValidateName = "KategorieRight"
        '
        'txtTaskList
        '
        Me.txtTaskList.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTaskList.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTaskList.Location = New System.Drawing.Point(10, 5)
        Me.txtTaskList.Name = "txtTaskList"
        Me.txtTaskList.Size = New System.Drawing.Size(270, 20)
        Me.txtTaskList.TabIndex = 4
        Me.txtTaskList.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'btnRemove
        '
        Me.btnRemove.LinkColor = System.Drawing.Color.Blue
        Me.btnRemove.Location = New System.Drawing.Point(371, 9)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(75, 13)
        Me.btnRemove.TabIndex = 2
        Me.btnRemove.TabStop = True
        Me.btnRemove.Text = "Alle entfernen"
        Me.btnRemove.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'btnAddLeistung
        '
        Me.btnAddLeistung.LinkColor = System.Drawing.Color.Blue
        Me.btnAddLeistung.Location = New System.Drawing.Point(284, 9)
        Me.btnAddLeistung.Name = "btnAddLeistung"
        Me.btnAddLeistung.Size = New System.Drawing.Size(48, 13)
        Me.btnAddLeistung.TabIndex = 1
        Me.btnAddLeistung.TabStop = True
        Me.btnAddLeistung.Text = "Leistung"
        Me.btnAddLeistung.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'btnAddLeistungsgruppe
        '
        Me.btnAddLeistungsgruppe.LinkColor = System.Drawing.Color.Blue
        Me.btnAddLeistungsgruppe.Location = New System.Drawing.Point(330, 9)
        Me.btnAddLeistungsgruppe.Name = "btnAddLeistungsgruppe"
        Me.btnAddLeistungsgruppe.Size = New System.Drawing.Size(52, 13)
        Me.btnAddLeistungsgruppe.TabIndex = 0
        Me.btnAddLeistungsgruppe.TabStop = True
        Me.btnAddLeistungsgruppe.Text = "Gruppe"
        Me.btnAddLeistungsgruppe.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'panLeistungenLeft
        '
        Me.panLeistungenLeft.Controls.Add(Me.lblLeistungen)
        Me.panLeistungenLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeistungenLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeistungenLeft.Name = "panLeistungenLeft"
        Me.panLeistungenLeft.Size = New System.Drawing.Size(120, 30)
        Me.panLeistungenLeft.TabIndex = 0
        '
        'lblLeistungen
        '
        Me.lblLeistungen.Location = New System.Drawing.Point(10, 9)
        Me.lblLeistungen.Name = "lblLeistungen"
        Me.lblLeistungen.Size = New System.Drawing.Size(100, 13)
        Me.lblLeistungen.TabIndex = 2
        Me.lblLeistungen.Text = "Leistungen"
        '
        'panPatient
        '
        Me.panPatient.Controls.Add(Me.panPatientRight)
        Me.panPatient.Controls.Add(Me.panPatientLeft)
        Me.panPatient.Dock = System.Windows.Forms.DockStyle.Top
        Me.panPatient.Location = New System.Drawing.Point(0, 0)
        Me.panPatient.Name = "panPatient"
        Me.panPatient.Size = New System.Drawing.Size(628, 60)
        Me.panPatient.TabIndex = 1
        Me.panPatient.ValidateName = "Patient"
        '
        'panPatientRight
        '
        Me.panPatientRight.Controls.Add(Me.btnOpenPatient)
        Me.panPatientRight.Controls.Add(Me.btnAuftragNeu)
        Me.panPatientRight.Controls.Add(Me.btnAuftragSuche)
        Me.panPatientRight.Controls.Add(Me.cboAuftrag)
        Me.panPatientRight.Controls.Add(Me.btnPatientNeu)
        Me.panPatientRight.Controls.Add(Me.btnPatientSuche)
        Me.panPatientRight.Controls.Add(Me.cboPatient)
        Me.panPatientRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPatientRight.Location = New System.Drawing.Point(120, 0)
        Me.panPatientRight.Name = "panPatientRight"
        Me.panPatientRight.Size = New System.Drawing.Size(508, 60)
        Me.panPatientRight.TabIndex = 0
        Me.panPatientRight.ValidateName = "PatientRight"
        '
        'btnOpenPatient
        '
        Me.btnOpenPatient.Control = Me.cboPatient
        Me.btnOpenPatient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenPatient.LinkColor = System.Drawing.Color.Blue
        Me.btnOpenPatient.Location = New System.Drawing.Point(353, 10)
        Me.btnOpenPatient.Name = "btnOpenPatient"
        Me.btnOpenPatient.Size = New System.Drawing.Size(63, 13)
        Me.btnOpenPatient.TabIndex = 2
        Me.btnOpenPatient.TabStop = True
        Me.btnOpenPatient.Text = "Bearbeiten"
        Me.btnOpenPatient.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cboPatient
        '
        Me.cboPatient.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboPatient.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboPatient.BackColor = System.Drawing.SystemColors.Info
        Me.cboPatient.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboPatient.DataMember = "ST_PATIENT"
        GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
        Me.cboPatient.DesignTimeLayout = GridEXLayout3
        Me.cboPatient.DisplayMember = "DisplayMember"
        Me.cboPatient.DisplayMember1 = "DisplayMember"
        Me.cboPatient.EmptyText = "Kein Patient vorhanden"
        Me.cboPatient.Location = New System.Drawing.Point(10, 6)
        Me.cboPatient.Name = "cboPatient"
        Me.cboPatient.Nullable = True
        Me.cboPatient.NullText = "Bitte wählen Sie einen Patienten aus"
        Me.cboPatient.Required = True
        Me.cboPatient.SelectedItem = Nothing
        Me.cboPatient.Size = New System.Drawing.Size(270, 21)
        Me.cboPatient.TabIndex = 3
        Me.cboPatient.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboPatient.ValidateName = "Patient"
        Me.cboPatient.ValueMember = "PAT_ID"
        Me.cboPatient.ValueMember1 = "PAT_ID"
        '
        'btnAuftragNeu
        '
        Me.btnAuftragNeu.Control = Me.cboAuftrag
        Me.btnAuftragNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAuftragNeu.LinkColor = System.Drawing.Color.Blue
        Me.btnAuftragNeu.Location = New System.Drawing.Point(284, 40)
        Me.btnAuftragNeu.Name = "btnAuftragNeu"
        Me.btnAuftragNeu.Size = New System.Drawing.Size(26, 13)
        Me.btnAuftragNeu.TabIndex = 5
        Me.btnAuftragNeu.TabStop = True
        Me.btnAuftragNeu.Text = "Neu"
        Me.btnAuftragNeu.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cboAuftrag
        '
        Me.cboAuftrag.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboAuftrag.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboAuftrag.Command = Me.dbcAuftrag
        Me.cboAuftrag.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboAuftrag.DataMember = "ST_AUFTRAG"
        GridEXLayout4.LayoutString = resources.GetString("GridEXLayout4.LayoutString")
        Me.cboAuftrag.DesignTimeLayout = GridEXLayout4
        Me.cboAuftrag.DisplayMember = "DisplayMember"
        Me.cboAuftrag.DisplayMember1 = "DisplayMember"
        Me.cboAuftrag.EmptyText = "Keine Verordnung vorhanden"
        Me.cboAuftrag.Location = New System.Drawing.Point(10, 36)
        Me.cboAuftrag.Name = "cboAuftrag"
        Me.cboAuftrag.Nullable = True
        Me.cboAuftrag.NullText = "Bitte wählen Sie eine Verordnung aus"
        Me.cboAuftrag.SelectedItem = Nothing
        Me.cboAuftrag.Size = New System.Drawing.Size(270, 21)
        Me.cboAuftrag.TabIndex = 4
        Me.cboAuftrag.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboAuftrag.ValidateName = "Verordnung"
        Me.cboAuftrag.ValueMember = "AUF_ID"
        Me.cboAuftrag.ValueMember1 = "AUF_ID"
        '
        'dbcAuftrag
        '
        Me.dbcAuftrag.CommandText = "PRC_FILL_AUFTRAG"
        Me.dbcAuftrag.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcAuftrag.HasResult = False
        Me.dbcAuftrag.Name = "dbcAuftrag"
        Me.dbcAuftrag.Parameters.Add(Me.dbpAuftragBenKurz)
        Me.dbcAuftrag.Parameters.Add(Me.dbpAuftragAnmZeit)
        Me.dbcAuftrag.Parameters.Add(Me.dbpAuftragDeleted)
        Me.dbcAuftrag.Parameters.Add(Me.dbpAuftragClosed)
        Me.dbcAuftrag.Parameters.Add(Me.dbpAuftragPatId)
        Me.dbcAuftrag.PrimaryKey = "AUF_ID"
        Me.dbcAuftrag.TableName = "ST_AUFTRAG"
        Me.dbcAuftrag.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpAuftragBenKurz
        '
        Me.dbpAuftragBenKurz.ParameterName = "@ben_kurz"
        Me.dbpAuftragBenKurz.Value = "False"
        '
        'dbpAuftragAnmZeit
        '
        Me.dbpAuftragAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpAuftragAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpAuftragDeleted
        '
        Me.dbpAuftragDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpAuftragDeleted.ParameterName = "@deleted"
        Me.dbpAuftragDeleted.Value = "False"
        '
        'dbpAuftragClosed
        '
        Me.dbpAuftragClosed.DbType = System.Data.DbType.Boolean
        Me.dbpAuftragClosed.ParameterName = "@closed"
        Me.dbpAuftragClosed.Value = "False"
        '
        'dbpAuftragPatId
        '
        Me.dbpAuftragPatId.DbType = System.Data.DbType.Int32
        Me.dbpAuftragPatId.ParameterName = "@pat_id"
        '
        'btnAuftragSuche
        '
        Me.btnAuftragSuche.Control = Me.cboAuftrag
        Me.btnAuftragSuche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAuftragSuche.LinkColor = System.Drawing.Color.Blue
        Me.btnAuftragSuche.Location = New System.Drawing.Point(310, 40)
        Me.btnAuftragSuche.Name = "btnAuftragSuche"
        Me.btnAuftragSuche.Size = New System.Drawing.Size(44, 13)
        Me.btnAuftragSuche.TabIndex = 6
        Me.btnAuftragSuche.TabStop = True
        Me.btnAuftragSuche.Text = "Suchen"
        Me.btnAuftragSuche.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'btnPatientNeu
        '
        Me.btnPatientNeu.Control = Me.cboPatient
        Me.btnPatientNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPatientNeu.LinkColor = System.Drawing.Color.Blue
        Me.btnPatientNeu.Location = New System.Drawing.Point(284, 10)
        Me.btnPatientNeu.Name = "btnPatientNeu"
        Me.btnPatientNeu.Size = New System.Drawing.Size(26, 13)
        Me.btnPatientNeu.TabIndex = 0
        Me.btnPatientNeu.TabStop = True
        Me.btnPatientNeu.Text = "Neu"
        Me.btnPatientNeu.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'btnPatientSuche
        '
        Me.btnPatientSuche.Control = Me.cboPatient
        Me.btnPatientSuche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPatientSuche.LinkColor = System.Drawing.Color.Blue
        Me.btnPatientSuche.Location = New System.Drawing.Point(310, 10)
        Me.btnPatientSuche.Name = "btnPatientSuche"
        Me.btnPatientSuche.Size = New System.Drawing.Size(44, 13)
        Me.btnPatientSuche.TabIndex = 1
        Me.btnPatientSuche.TabStop = True
        Me.btnPatientSuche.Text = "Suchen"
        Me.btnPatientSuche.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'panPatientLeft
        '
        Me.panPatientLeft.Controls.Add(Me.lblAuftrag)
        Me.panPatientLeft.Controls.Add(Me.lblPatient)
        Me.panPatientLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panPatientLeft.Location = New System.Drawing.Point(0, 0)
        Me.panPatientLeft.Name = "panPatientLeft"
        Me.panPatientLeft.Size = New System.Drawing.Size(120, 60)
        Me.panPatientLeft.TabIndex = 0
        '
        'lblAuftrag
        '
        Me.lblAuftrag.Location = New System.Drawing.Point(10, 40)
        Me.lblAuftrag.Name = "lblAuftrag"
        Me.lblAuftrag.Size = New System.Drawing.Size(100, 13)
        Me.lblAuftrag.TabIndex = 1
        Me.lblAuftrag.Text = "Verordnung"
        '
        'lblPatient
        '
        Me.lblPatient.Location = New System.Drawing.Point(10, 10)
        Me.lblPatient.Name = "lblPatient"
        Me.lblPatient.Size = New System.Drawing.Size(100, 13)
        Me.lblPatient.TabIndex = 0
        Me.lblPatient.Text = "Patient"
        '
        'dbpGeraetBenKurz
        '
        Me.dbpGeraetBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpGeraetAnmZeit
        '
        Me.dbpGeraetAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpGeraetAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGeraetDeleted
        '
        Me.dbpGeraetDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpGeraetDeleted.ParameterName = "@deleted"
        Me.dbpGeraetDeleted.Value = "False"
        '
        'dbpGeraetGgrId
        '
        Me.dbpGeraetGgrId.DbType = System.Data.DbType.Int32
        Me.dbpGeraetGgrId.ParameterName = "@ggr_id"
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
        Me.dbpRaumDeleted.Value = "False"
        '
        'dbpRaumRgrId
        '
        Me.dbpRaumRgrId.DbType = System.Data.DbType.Int32
        Me.dbpRaumRgrId.ParameterName = "@rgr_id"
        '
        'dbpStatusBenKurz
        '
        Me.dbpStatusBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpStatusAnmZeit
        '
        Me.dbpStatusAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpStatusAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpStatusGruppe
        '
        Me.dbpStatusGruppe.ParameterName = "@gruppe"
        Me.dbpStatusGruppe.Value = "Terminstatus"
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
        'dbpPatientBenKurz
        '
        Me.dbpPatientBenKurz.ParameterName = Nothing
        '
        'dbpPatientAnmZeit
        '
        Me.dbpPatientAnmZeit.ParameterName = Nothing
        '
        'dbpPatientDeleted
        '
        Me.dbpPatientDeleted.ParameterName = Nothing
        '
        'dbpPatientUnique
        '
        Me.dbpPatientUnique.ParameterName = Nothing
        '
        'dbpInsertTerminGruppeBenKurz
        '
        Me.dbpInsertTerminGruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertTerminGruppeAnmZeit
        '
        Me.dbpInsertTerminGruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertTerminGruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertTerminGruppeTerId
        '
        Me.dbpInsertTerminGruppeTerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruppeTerId.ParameterName = "@ter_id"
        '
        'dbpInsertTerminGruppeGruId
        '
        Me.dbpInsertTerminGruppeGruId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruppeGruId.ParameterName = "@gru_id"
        '
        'dbpInsertTerminGruppePatId
        '
        Me.dbpInsertTerminGruppePatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruppePatId.ParameterName = "@pat_id"
        '
        'dbpInsertTerminGruppeAufId
        '
        Me.dbpInsertTerminGruppeAufId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruppeAufId.ParameterName = "@auf_id"
        '
        'dbpInsertTerminGruppeManId
        '
        Me.dbpInsertTerminGruppeManId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruppeManId.ParameterName = "@man_id"
        '
        'dbpAuftragLeistungBenKurz
        '
        Me.dbpAuftragLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpAuftragLeistungAnmZeit
        '
        Me.dbpAuftragLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpAuftragLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpAuftragLeistungAufId
        '
        Me.dbpAuftragLeistungAufId.DbType = System.Data.DbType.Int32
        Me.dbpAuftragLeistungAufId.ParameterName = "@auf_id"
        '
        'dbcLeistung
        '
        Me.dbcLeistung.CommandText = "select * from ST_LEISTUNG where LEI_ID = ?"
        Me.dbcLeistung.Name = "dbcLeistung"
        Me.dbcLeistung.Parameters.Add(Me.dbpLeistungId)
        Me.dbcLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLeistungId
        '
        Me.dbpLeistungId.DbType = System.Data.DbType.Int32
        Me.dbpLeistungId.ParameterName = "@id"
        '
        'dbpLeistungsgruppeId
        '
        Me.dbpLeistungsgruppeId.DbType = System.Data.DbType.Int32
        Me.dbpLeistungsgruppeId.ParameterName = "@id"
        '
        'dtsLeistung
        '
        Me.dtsLeistung.IndexValue = Nothing
        Me.dtsLeistung.Name = "dtsLeistung"
        '
        'dbcLeistungsgruppe
        '
        Me.dbcLeistungsgruppe.CommandText = "select * from ST_LEISTUNGSGRUPPE where LGR_ID = ?"
        Me.dbcLeistungsgruppe.Name = "dbcLeistungsgruppe"
        Me.dbcLeistungsgruppe.Parameters.Add(Me.dbpLeistungsgruppeId)
        Me.dbcLeistungsgruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dtsLeistungsgruppe
        '
        Me.dtsLeistungsgruppe.IndexValue = Nothing
        Me.dtsLeistungsgruppe.Name = "dtsLeistungsgruppe"
        '
        'dbpLeistungsgruppeLeistungBenKurz
        '
        Me.dbpLeistungsgruppeLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpLeistungsgruppeLeistungAnmZeit
        '
        Me.dbpLeistungsgruppeLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLeistungsgruppeLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpLeistungsgruppeLeistungLgrId
        '
        Me.dbpLeistungsgruppeLeistungLgrId.DbType = System.Data.DbType.Int32
        Me.dbpLeistungsgruppeLeistungLgrId.ParameterName = "@lgr_id"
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
        'dbpInsertTyp
        '
        Me.dbpInsertTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertTyp.ParameterName = "@typ"
        Me.dbpInsertTyp.Value = "1"
        '
        'dbpInsertBeginn
        '
        Me.dbpInsertBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertBeginn.ParameterName = "@beginn"
        '
        'dbpInsertEnde
        '
        Me.dbpInsertEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInsertEnde.ParameterName = "@ende"
        '
        'dbpInsertDauer
        '
        Me.dbpInsertDauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertDauer.ParameterName = "@dauer"
        '
        'dbpInsertAufId
        '
        Me.dbpInsertAufId.DbType = System.Data.DbType.Int32
        Me.dbpInsertAufId.ParameterName = "@auf_id"
        '
        'dbpInsertPatId
        '
        Me.dbpInsertPatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertPatId.ParameterName = "@pat_id"
        '
        'dbpInsertGruId
        '
        Me.dbpInsertGruId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruId.ParameterName = "@gru_id"
        '
        'dbpInsertGruMinimum
        '
        Me.dbpInsertGruMinimum.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruMinimum.ParameterName = "@gru_minimum"
        '
        'dbpInsertGruMaximum
        '
        Me.dbpInsertGruMaximum.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruMaximum.ParameterName = "@gru_maximum"
        '
        'dbpInsertKatId
        '
        Me.dbpInsertKatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertKatId.ParameterName = "@kat_id"
        '
        'dbpInsertLgrId
        '
        Me.dbpInsertLgrId.DbType = System.Data.DbType.Int32
        Me.dbpInsertLgrId.ParameterName = "@lgr_id"
        '
        'dbpInsertLeiId
        '
        Me.dbpInsertLeiId.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeiId.ParameterName = "@lei_id"
        '
        'dbpInsertMitId
        '
        Me.dbpInsertMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertMitId.ParameterName = "@mit_id"
        '
        'dbpInsertRauId
        '
        Me.dbpInsertRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertRauId.ParameterName = "@rau_id"
        '
        'dbpInsertGerId
        '
        Me.dbpInsertGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGerId.ParameterName = "@ger_id"
        '
        'dbpInsertNewMitId
        '
        Me.dbpInsertNewMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertNewMitId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertNewMitId.ParameterName = "@new_mit_id"
        '
        'dbpInsertNewRauId
        '
        Me.dbpInsertNewRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertNewRauId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertNewRauId.ParameterName = "@new_rau_id"
        '
        'dbpInsertNewGerId
        '
        Me.dbpInsertNewGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertNewGerId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertNewGerId.ParameterName = "@new_ger_id"
        '
        'dbpInsertSerId
        '
        Me.dbpInsertSerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerId.ParameterName = "@ser_id"
        '
        'dbpInsertVorbereitung
        '
        Me.dbpInsertVorbereitung.DbType = System.Data.DbType.Boolean
        Me.dbpInsertVorbereitung.ParameterName = "@vorbereitung"
        '
        'dbpInsertNachbereitung
        '
        Me.dbpInsertNachbereitung.DbType = System.Data.DbType.Boolean
        Me.dbpInsertNachbereitung.ParameterName = "@nachbereitung"
        '
        'dbpInsertHausbesuch
        '
        Me.dbpInsertHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpInsertHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpInsertWegegeld
        '
        Me.dbpInsertWegegeld.DbType = System.Data.DbType.Boolean
        Me.dbpInsertWegegeld.ParameterName = "@wegegeld"
        '
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbpInsertStatus
        '
        Me.dbpInsertStatus.ParameterName = "@status"
        Me.dbpInsertStatus.Value = "TERMINIERT"
        '
        'dbpInsertInit
        '
        Me.dbpInsertInit.DbType = System.Data.DbType.Boolean
        Me.dbpInsertInit.ParameterName = "@init"
        Me.dbpInsertInit.Value = "True"
        '
        'dbpInsertCheckPast
        '
        Me.dbpInsertCheckPast.DbType = System.Data.DbType.Boolean
        Me.dbpInsertCheckPast.ParameterName = "@checkpast"
        Me.dbpInsertCheckPast.Value = "True"
        '
        'dbpInsertBookAll
        '
        Me.dbpInsertBookAll.DbType = System.Data.DbType.Int32
        Me.dbpInsertBookAll.ParameterName = "@bookall"
        Me.dbpInsertBookAll.Value = "0"
        '
        'dbpFillPatientLeistungPatId
        '
        Me.dbpFillPatientLeistungPatId.DbType = System.Data.DbType.Int32
        Me.dbpFillPatientLeistungPatId.ParameterName = "@pat_id"
        '
        'dbpInsertSerieBenKurz
        '
        Me.dbpInsertSerieBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertSerieAnmZeit
        '
        Me.dbpInsertSerieAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertSerieTyp
        '
        Me.dbpInsertSerieTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieTyp.ParameterName = "@typ"
        '
        'dbpInsertSerieMuster
        '
        Me.dbpInsertSerieMuster.ParameterName = "@muster"
        '
        'dbpInsertSerieBeginn
        '
        Me.dbpInsertSerieBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieBeginn.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertSerieBeginn.ParameterName = "@beginn"
        '
        'dbpInsertSerieDauer
        '
        Me.dbpInsertSerieDauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieDauer.ParameterName = "@dauer"
        '
        'dbpInsertSerieEnde
        '
        Me.dbpInsertSerieEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieEnde.ParameterName = "@ende"
        '
        'dbpInsertSerieStatus
        '
        Me.dbpInsertSerieStatus.ParameterName = "@status"
        '
        'dbpInsertSerieHausbesuch
        '
        Me.dbpInsertSerieHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpInsertSerieHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpInsertSerieWegegeld
        '
        Me.dbpInsertSerieWegegeld.DbType = System.Data.DbType.Boolean
        Me.dbpInsertSerieWegegeld.ParameterName = "@wegegeld"
        Me.dbpInsertSerieWegegeld.Value = "False"
        '
        'dbpInsertSerieBetreff
        '
        Me.dbpInsertSerieBetreff.ParameterName = "@betreff"
        '
        'dbpInsertSerieText
        '
        Me.dbpInsertSerieText.ParameterName = "@text"
        '
        'dbpInsertSerieForce
        '
        Me.dbpInsertSerieForce.DbType = System.Data.DbType.Boolean
        Me.dbpInsertSerieForce.ParameterName = "@force"
        Me.dbpInsertSerieForce.Value = "False"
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
        Me.dbpDeleteTablename.Value = "ST_TERMIN"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "TER"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteId.ParameterName = "@id"
        '
        'dbpDeleteSerieBenKurz
        '
        Me.dbpDeleteSerieBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpDeleteSerieAnmZeit
        '
        Me.dbpDeleteSerieAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteSerieAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpDeleteSerieTablename
        '
        Me.dbpDeleteSerieTablename.ParameterName = "@tablename"
        Me.dbpDeleteSerieTablename.Value = "ST_SERIE"
        '
        'dbpDeleteSeriePrefix
        '
        Me.dbpDeleteSeriePrefix.ParameterName = "@prefix"
        Me.dbpDeleteSeriePrefix.Value = "SER"
        '
        'dbpDeleteSerieId
        '
        Me.dbpDeleteSerieId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteSerieId.ParameterName = "@id"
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
        'dbpLoadPatientId
        '
        Me.dbpLoadPatientId.DbType = System.Data.DbType.Int32
        Me.dbpLoadPatientId.ParameterName = "@id"
        '
        'dbpLoadPatientManIk
        '
        Me.dbpLoadPatientManIk.ParameterName = "@ik"
        '
        'dbpLoadAuftragId
        '
        Me.dbpLoadAuftragId.DbType = System.Data.DbType.Int32
        Me.dbpLoadAuftragId.ParameterName = "@id"
        '
        'dbpCheckAuftragGruppeBenKurz
        '
        Me.dbpCheckAuftragGruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCheckAuftragGruppeAnmZeit
        '
        Me.dbpCheckAuftragGruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCheckAuftragGruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCheckAuftragGruppeAufId
        '
        Me.dbpCheckAuftragGruppeAufId.DbType = System.Data.DbType.Int32
        Me.dbpCheckAuftragGruppeAufId.ParameterName = "@auf_id"
        '
        'dbpCheckAuftragGruppeLeiId
        '
        Me.dbpCheckAuftragGruppeLeiId.DbType = System.Data.DbType.Int32
        Me.dbpCheckAuftragGruppeLeiId.ParameterName = "@lei_id"
        '
        'dbpCheckAuftragGruppeHausbesuch
        '
        Me.dbpCheckAuftragGruppeHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpCheckAuftragGruppeHausbesuch.ParameterName = "@hausbesuch"
        Me.dbpCheckAuftragGruppeHausbesuch.Value = "False"
        '
        'dbpUpdateTerminGruppeBenKurz
        '
        Me.dbpUpdateTerminGruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateTerminGruppeAnmZeit
        '
        Me.dbpUpdateTerminGruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateTerminGruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateTerminGruppeId
        '
        Me.dbpUpdateTerminGruppeId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminGruppeId.ParameterName = "@id"
        '
        'dbpUpdateTerminGruppeGruMinimum
        '
        Me.dbpUpdateTerminGruppeGruMinimum.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminGruppeGruMinimum.ParameterName = "@gru_minimum"
        '
        'dbpUpdateTerminGruppeGruMaximum
        '
        Me.dbpUpdateTerminGruppeGruMaximum.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminGruppeGruMaximum.ParameterName = "@gru_maximum"
        '
        'dbpGruppeLeistungBenKurz
        '
        Me.dbpGruppeLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpGruppeLeistungAnmZeit
        '
        Me.dbpGruppeLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpGruppeLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGruppeLeistungGruId
        '
        Me.dbpGruppeLeistungGruId.DbType = System.Data.DbType.Int32
        Me.dbpGruppeLeistungGruId.ParameterName = "@gru_id"
        '
        'dbpInsertParameterBenKurz
        '
        Me.dbpInsertParameterBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertParameterAnmZeit
        '
        Me.dbpInsertParameterAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertParameterAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertParameterBereich
        '
        Me.dbpInsertParameterBereich.ParameterName = "@bereich"
        '
        'dbpInsertParameterFolge
        '
        Me.dbpInsertParameterFolge.DbType = System.Data.DbType.Int32
        Me.dbpInsertParameterFolge.ParameterName = "@folge"
        '
        'dbpInsertParameterName
        '
        Me.dbpInsertParameterName.ParameterName = "@name"
        '
        'dbpInsertParameterWert
        '
        Me.dbpInsertParameterWert.ParameterName = "@wert"
        '
        'dbpDeleteParameterBenKurz
        '
        Me.dbpDeleteParameterBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpDeleteParameterAnmZeit
        '
        Me.dbpDeleteParameterAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteParameterAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpDeleteParameterBereich
        '
        Me.dbpDeleteParameterBereich.ParameterName = "@bereich"
        '
        'dbpCheckRessourceBenKurz
        '
        Me.dbpCheckRessourceBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCheckRessourceAnmZeit
        '
        Me.dbpCheckRessourceAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCheckRessourceAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCheckRessourceMitId
        '
        Me.dbpCheckRessourceMitId.DbType = System.Data.DbType.Int32
        Me.dbpCheckRessourceMitId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpCheckRessourceMitId.ParameterName = "@mit_id"
        '
        'dbpCheckRessourceRauId
        '
        Me.dbpCheckRessourceRauId.DbType = System.Data.DbType.Int32
        Me.dbpCheckRessourceRauId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpCheckRessourceRauId.ParameterName = "@rau_id"
        '
        'dbpCheckRessourceGerId
        '
        Me.dbpCheckRessourceGerId.DbType = System.Data.DbType.Int32
        Me.dbpCheckRessourceGerId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpCheckRessourceGerId.ParameterName = "@ger_id"
        '
        'dbpCheckRessourceHausbesuch
        '
        Me.dbpCheckRessourceHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpCheckRessourceHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpBesprechungBenKurz
        '
        Me.dbpBesprechungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpBesprechungAnmZeit
        '
        Me.dbpBesprechungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpBesprechungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpBesprechungTerId
        '
        Me.dbpBesprechungTerId.DbType = System.Data.DbType.Int32
        Me.dbpBesprechungTerId.ParameterName = "@ter_id"
        '
        'dbpBesprechungDeleted
        '
        Me.dbpBesprechungDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpBesprechungDeleted.ParameterName = "@deleted"
        Me.dbpBesprechungDeleted.Value = "False"
        '
        'dbpInsertBesprechungBenKurz
        '
        Me.dbpInsertBesprechungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertBesprechungAnmZeit
        '
        Me.dbpInsertBesprechungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertBesprechungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertBesprechungGuid
        '
        Me.dbpInsertBesprechungGuid.DbType = System.Data.DbType.Guid
        Me.dbpInsertBesprechungGuid.ParameterName = "@guid"
        '
        'dbpInsertBesprechungBeginn
        '
        Me.dbpInsertBesprechungBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertBesprechungBeginn.ParameterName = "@beginn"
        '
        'dbpInsertBesprechungEnde
        '
        Me.dbpInsertBesprechungEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInsertBesprechungEnde.ParameterName = "@ende"
        '
        'dbpInsertBesprechungDauer
        '
        Me.dbpInsertBesprechungDauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertBesprechungDauer.ParameterName = "@dauer"
        '
        'dbpInsertBesprechungMitId
        '
        Me.dbpInsertBesprechungMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertBesprechungMitId.ParameterName = "@mit_id"
        '
        'dbpInsertBesprechungRauId
        '
        Me.dbpInsertBesprechungRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertBesprechungRauId.ParameterName = "@rau_id"
        '
        'dbpInsertBesprechungGerId
        '
        Me.dbpInsertBesprechungGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertBesprechungGerId.ParameterName = "@ger_id"
        '
        'dbpInsertBesprechungSerId
        '
        Me.dbpInsertBesprechungSerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertBesprechungSerId.ParameterName = "@ser_id"
        '
        'dbpInsertBesprechungText
        '
        Me.dbpInsertBesprechungText.ParameterName = "@text"
        '
        'dbpInsertBesprechungStatus
        '
        Me.dbpInsertBesprechungStatus.ParameterName = "@status"
        '
        'dbpInsertBesprechungInit
        '
        Me.dbpInsertBesprechungInit.DbType = System.Data.DbType.Boolean
        Me.dbpInsertBesprechungInit.ParameterName = "@init"
        Me.dbpInsertBesprechungInit.Value = "True"
        '
        'dbcFillAuftragLeistung
        '
        Me.dbcFillAuftragLeistung.CommandText = "PRC_FILL_AUFTRAG_LEISTUNG"
        Me.dbcFillAuftragLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcFillAuftragLeistung.HasResult = False
        Me.dbcFillAuftragLeistung.Name = "dbcFillAuftragLeistung"
        Me.dbcFillAuftragLeistung.Parameters.Add(Me.dbpFillAuftragLeistungBenKurz)
        Me.dbcFillAuftragLeistung.Parameters.Add(Me.dbpFillAuftragLeistungAnmZeit)
        Me.dbcFillAuftragLeistung.Parameters.Add(Me.dbpFillAuftragLeistungAufId)
        Me.dbcFillAuftragLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpFillAuftragLeistungBenKurz
        '
        Me.dbpFillAuftragLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpFillAuftragLeistungAnmZeit
        '
        Me.dbpFillAuftragLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpFillAuftragLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpFillAuftragLeistungAufId
        '
        Me.dbpFillAuftragLeistungAufId.DbType = System.Data.DbType.Int32
        Me.dbpFillAuftragLeistungAufId.ParameterName = "@auf_id"
        '
        'dbpUpdateTerminTextTerId
        '
        Me.dbpUpdateTerminTextTerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminTextTerId.ParameterName = "@ter_id"
        '
        'dbpUpdateTerminTextText
        '
        Me.dbpUpdateTerminTextText.ParameterName = "@text"
        '
        'DbpInsertSerieDefinitionBenKurz
        '
        Me.DbpInsertSerieDefinitionBenKurz.ParameterName = "@ben_kurz"
        '
        'DbpInsertSerieDefinitionAnmZeit
        '
        Me.DbpInsertSerieDefinitionAnmZeit.DbType = System.Data.DbType.DateTime
        Me.DbpInsertSerieDefinitionAnmZeit.ParameterName = "@anm_zeit"
        '
        'DbpInsertSerieDefinitionTyp
        '
        Me.DbpInsertSerieDefinitionTyp.DbType = System.Data.DbType.Int32
        Me.DbpInsertSerieDefinitionTyp.ParameterName = "@typ"
        '
        'DbpInsertSerieDefinitionMuster
        '
        Me.DbpInsertSerieDefinitionMuster.ParameterName = "@muster"
        '
        'DbpInsertSerieDefinitionBeginn
        '
        Me.DbpInsertSerieDefinitionBeginn.DbType = System.Data.DbType.DateTime
        Me.DbpInsertSerieDefinitionBeginn.ParameterName = "@beginn"
        '
        'DbpInsertSerieDefinitionDauer
        '
        Me.DbpInsertSerieDefinitionDauer.DbType = System.Data.DbType.Int32
        Me.DbpInsertSerieDefinitionDauer.ParameterName = "@dauer"
        '
        'DbpInsertSerieDefinitionEnde
        '
        Me.DbpInsertSerieDefinitionEnde.DbType = System.Data.DbType.DateTime
        Me.DbpInsertSerieDefinitionEnde.ParameterName = "@ende"
        '
        'DbpInsertSerieDefinitionStatus
        '
        Me.DbpInsertSerieDefinitionStatus.ParameterName = "@status"
        '
        'DbpInsertSerieDefinitionHausbesuch
        '
        Me.DbpInsertSerieDefinitionHausbesuch.DbType = System.Data.DbType.Boolean
        Me.DbpInsertSerieDefinitionHausbesuch.ParameterName = "@hausbesuch"
        '
        'DbpInsertSerieDefinitionWegegeld
        '
        Me.DbpInsertSerieDefinitionWegegeld.DbType = System.Data.DbType.Boolean
        Me.DbpInsertSerieDefinitionWegegeld.ParameterName = "@wegegeld"
        '
        'DbpInsertSerieDefinitionBetreff
        '
        Me.DbpInsertSerieDefinitionBetreff.ParameterName = "@betreff"
        '
        'DbpInsertSerieDefinitionText
        '
        Me.DbpInsertSerieDefinitionText.ParameterName = "@text"
        '
        'DbpInsertSerieDefinitionForce
        '
        Me.DbpInsertSerieDefinitionForce.DbType = System.Data.DbType.Boolean
        Me.DbpInsertSerieDefinitionForce.ParameterName = "@force"
        '
        'dbpBenKurz
        '
        Me.dbpBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpAnmZeit
        '
        Me.dbpAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpAnmZeit.ParameterName = "@anm_zeit"
        '
        'dpbLeiId
        '
        Me.dpbLeiId.DbType = System.Data.DbType.Int32
        Me.dpbLeiId.ParameterName = "@lei_id"
        '
        'dbcFind
        '
        Me.dbcFind.CommandText = "PRC_FIND_TERMIN_MULTI"
        Me.dbcFind.CommandTimeout = 0
        Me.dbcFind.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcFind.HasResult = False
        Me.dbcFind.Name = "dbcFind"
        Me.dbcFind.Parameters.Add(Me.dbpFindBenKurz)
        Me.dbcFind.Parameters.Add(Me.dbpFindAnmZeit)
        Me.dbcFind.Parameters.Add(Me.dbpFindGuid)
        Me.dbcFind.Parameters.Add(Me.dbpFindBeginn)
        Me.dbcFind.Parameters.Add(Me.dbpFindDauer)
        Me.dbcFind.Parameters.Add(Me.dbpFindAnzahl)
        Me.dbcFind.Parameters.Add(Me.dbpFindHausbesuch)
        Me.dbcFind.Parameters.Add(Me.dbpFindWegezeit)
        Me.dbcFind.Parameters.Add(Me.dbpFindHorizont)
        Me.dbcFind.Parameters.Add(Me.dbpFindMitarbeiter)
        Me.dbcFind.PrimaryKey = "ID"
        Me.dbcFind.TableName = "SUCHE"
        Me.dbcFind.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpFindBenKurz
        '
        Me.dbpFindBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpFindAnmZeit
        '
        Me.dbpFindAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpFindAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpFindGuid
        '
        Me.dbpFindGuid.ParameterName = "@guid"
        '
        'dbpFindBeginn
        '
        Me.dbpFindBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpFindBeginn.ParameterName = "@beginn"
        '
        'dbpFindDauer
        '
        Me.dbpFindDauer.DbType = System.Data.DbType.Int32
        Me.dbpFindDauer.ParameterName = "@dauer"
        '
        'dbpFindAnzahl
        '
        Me.dbpFindAnzahl.DbType = System.Data.DbType.Int32
        Me.dbpFindAnzahl.ParameterName = "@anzahl"
        Me.dbpFindAnzahl.Value = "1"
        '
        'dbpFindHausbesuch
        '
        Me.dbpFindHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpFindHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpFindWegezeit
        '
        Me.dbpFindWegezeit.DbType = System.Data.DbType.Int32
        Me.dbpFindWegezeit.ParameterName = "@wegezeit"
        '
        'dbpFindHorizont
        '
        Me.dbpFindHorizont.DbType = System.Data.DbType.Int32
        Me.dbpFindHorizont.ParameterName = "@horizont"
        '
        'dbpFindMitarbeiter
        '
        Me.dbpFindMitarbeiter.DbType = System.Data.DbType.Int32
        Me.dbpFindMitarbeiter.ParameterName = "@mit_id"
        '
        'dtsTermin
        '
        Me.dtsTermin.IndexValue = Nothing
        Me.dtsTermin.Name = "dtsTermin"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_TERMIN"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTyp)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBeginn)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertEnde)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertDauer)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGesamtdauer)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAufId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertPatId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruMinimum)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruMaximum)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKatId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertLgrId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertLeiId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertMitId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertRauId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGerId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNewMitId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNewRauId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNewGerId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertSerId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertVorbereitung)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNachbereitung)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertHausbesuch)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertWegegeld)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertStatus)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertInit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertCheckPast)
        Me.dbcInsert.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertGesamtdauer
        '
        Me.dbpInsertGesamtdauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertGesamtdauer.ParameterName = "@gesamtdauer"
        '
        'setCheckPast
        '
        Me.setCheckPast.DefaultValue = "True"
        Me.setCheckPast.Group = "Global"
        Me.setCheckPast.SettingName = "CheckPast"
        '
        'setDays
        '
        Me.setDays.DefaultValue = "7"
        Me.setDays.Group = "Global"
        Me.setDays.SettingName = "SearchHorizont"
        '
        'setWegezeit
        '
        Me.setWegezeit.DefaultValue = "10"
        Me.setWegezeit.Group = "Global"
        Me.setWegezeit.SettingName = "Wegezeit"
        '
        'dbcUpdateTerminFarbe
        '
        Me.dbcUpdateTerminFarbe.CommandText = "PRC_UPDATE_TERMIN_FARBE"
        Me.dbcUpdateTerminFarbe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateTerminFarbe.Name = "dbcUpdateTerminFarbe"
        Me.dbcUpdateTerminFarbe.Parameters.Add(Me.dbpUpdateTerminFarbeId)
        Me.dbcUpdateTerminFarbe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateTerminFarbeId
        '
        Me.dbpUpdateTerminFarbeId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminFarbeId.ParameterName = "@id"
        '
        'PatientTerminSearchDialog
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(628, 605)
        Me.Controls.Add(Me.panData)
        Me.Dirty = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(606, 632)
        Me.Name = "PatientTerminSearchDialog"
        Me.StartControl = Me.cboPatient
        Me.Text = "Termin suchen"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panData.ResumeLayout(False)
        Me.panSearchResults.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDayTimeSelector.ResumeLayout(False)
        Me.panDayTimeSelectorRight.ResumeLayout(False)
        Me.panDate.ResumeLayout(False)
        Me.panDateRight.ResumeLayout(False)
        Me.panDateLeft.ResumeLayout(False)
        Me.panLeistungen.ResumeLayout(False)
        Me.panLeistungenRight.ResumeLayout(False)
        Me.panLeistungenLeft.ResumeLayout(False)
        Me.panPatient.ResumeLayout(False)
        Me.panPatientRight.ResumeLayout(False)
        Me.panPatientLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
