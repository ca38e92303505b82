Partial Class AuftragDialog
    Inherits Priderex.Control.DialogBase

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AuftragDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout4 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout5 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout6 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.panData = New Priderex.Control.PanelBase
        Me.tabBottom = New Priderex.Control.TabControlBase
        Me.tabLeistungen = New System.Windows.Forms.TabPage
        Me.panBottom = New System.Windows.Forms.Panel
        Me.btnAddLeistungsgruppe = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnAddLeistung = New System.Windows.Forms.Button
        Me.panLeistungen = New System.Windows.Forms.Panel
        Me.grdLeistung = New Priderex.Control.GridExBase
        Me.menContext = New System.Windows.Forms.ContextMenu
        Me.menAddLeistungsgruppe = New System.Windows.Forms.MenuItem
        Me.menAddLeistung = New System.Windows.Forms.MenuItem
        Me.menBreak = New System.Windows.Forms.MenuItem
        Me.menExpandLeistungsgruppe = New System.Windows.Forms.MenuItem
        Me.menRemove = New System.Windows.Forms.MenuItem
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.tabHausbesuch = New System.Windows.Forms.TabPage
        Me.panHausbesuchRight = New Priderex.Control.PanelBase
        Me.lblWegezeit2 = New System.Windows.Forms.Label
        Me.numWegezeit = New Priderex.Control.IntegerUpDownBase
        Me.panHausbesuchLeft = New System.Windows.Forms.Panel
        Me.lblWegezeit = New System.Windows.Forms.Label
        Me.tabTermine = New System.Windows.Forms.TabPage
        Me.panTermine = New System.Windows.Forms.Panel
        Me.btnTerminChange = New System.Windows.Forms.Button
        Me.btnTerminDelete = New System.Windows.Forms.Button
        Me.grdTermin = New Priderex.Control.GridExBase
        Me.menTermin = New System.Windows.Forms.ContextMenu
        Me.menTerminChange = New System.Windows.Forms.MenuItem
        Me.menTerminDelete = New System.Windows.Forms.MenuItem
        Me.panTop = New Priderex.Control.PanelBase
        Me.panTopRight = New Priderex.Control.PanelBase
        Me.lblTyp = New System.Windows.Forms.Label
        Me.cboTyp = New Priderex.Control.DbMultiColumnCombo
        Me.dbcTyp = New Priderex.Common.DbCommand
        Me.dbpTypBenKurz = New Priderex.Common.DbParameter
        Me.dbpTypAnmZeit = New Priderex.Common.DbParameter
        Me.dbpTypGruppe = New Priderex.Common.DbParameter
        Me.chkDringlich = New Priderex.Control.CheckBoxBase
        Me.chkEntlass = New Priderex.Control.CheckBoxBase
        Me.numBisher = New Priderex.Control.IntegerUpDownBase
        Me.numFrequenzBis = New Priderex.Control.IntegerUpDownBase
        Me.lblFrequenz2 = New System.Windows.Forms.Label
        Me.numFrequenzVon = New Priderex.Control.IntegerUpDownBase
        Me.lblFrequenz = New System.Windows.Forms.Label
        Me.chkKarte = New Priderex.Control.CheckBoxBase
        Me.btnOpenPatient = New Priderex.Control.FormLink
        Me.chkVollstaendig = New Priderex.Control.CheckBoxBase
        Me.txtText = New Priderex.Control.TextBoxBase
        Me.chkHausbesuch = New Priderex.Control.CheckBoxBase
        Me.btnPatientNeu = New Priderex.Control.FormLink
        Me.cboPatient = New Priderex.Control.DbMultiColumnCombo
        Me.dbcPatient = New Priderex.Common.DbCommand
        Me.dbpPatientBenKurz = New Priderex.Common.DbParameter
        Me.dbpPatientAnmZeit = New Priderex.Common.DbParameter
        Me.dbpPatientDeleted = New Priderex.Common.DbParameter
        Me.dbpPatientUnique = New Priderex.Common.DbParameter
        Me.btnPatientSuche = New Priderex.TelteVex.Database.PatientLink
        Me.numAnzahl = New Priderex.Control.IntegerUpDownBase
        Me.cboTarif = New Priderex.Control.DbMultiColumnCombo
        Me.dbcTarif = New Priderex.Common.DbCommand
        Me.dbpTarifBenKurz = New Priderex.Common.DbParameter
        Me.dbpTarifAnmZeit = New Priderex.Common.DbParameter
        Me.dbpTarifDeleted = New Priderex.Common.DbParameter
        Me.dbpTarifIK = New Priderex.Common.DbParameter
        Me.calDatum = New Priderex.Control.CalendarComboBase
        Me.txtNummer = New Priderex.Control.TextBoxBase
        Me.panTopLeft = New System.Windows.Forms.Panel
        Me.lblBisher = New System.Windows.Forms.Label
        Me.lblText = New System.Windows.Forms.Label
        Me.lblAnzahl = New System.Windows.Forms.Label
        Me.lblPatient = New System.Windows.Forms.Label
        Me.lblDatum = New System.Windows.Forms.Label
        Me.lblNummer = New System.Windows.Forms.Label
        Me.lblTarif = New System.Windows.Forms.Label
        Me.panMandant = New Priderex.Control.PanelBase
        Me.panMandantRight = New Priderex.Control.PanelBase
        Me.cboMandant = New Priderex.Control.DbMultiColumnCombo
        Me.dbcMandant = New Priderex.Common.DbCommand
        Me.dbpMandantDeleted = New Priderex.Common.DbParameter
        Me.dbpMandantInactive = New Priderex.Common.DbParameter
        Me.panMandantLeft = New Priderex.Control.PanelBase
        Me.lblMandant = New System.Windows.Forms.Label
        Me.dbcAuftragLeistung = New Priderex.Common.DbCommand
        Me.dbpAuftragLeistungBenKurz = New Priderex.Common.DbParameter
        Me.dbpAuftragLeistungAnmZeit = New Priderex.Common.DbParameter
        Me.dbpAuftragLeistungAufId = New Priderex.Common.DbParameter
        Me.dbcLoad = New Priderex.Common.DbCommand
        Me.dbcLoadId = New Priderex.Common.DbParameter
        Me.dtsAuftrag = New Priderex.Common.DbDataSet
        Me.dtsAuftragLeistung = New Priderex.Common.DbDataSet
        Me.dbcLeistung = New Priderex.Common.DbCommand
        Me.dbpLeistungId = New Priderex.Common.DbParameter
        Me.dbpLeistungsgruppeId = New Priderex.Common.DbParameter
        Me.dtsLeistung = New Priderex.Common.DbDataSet
        Me.dbcLeistungsgruppe = New Priderex.Common.DbCommand
        Me.dtsLeistungsgruppe = New Priderex.Common.DbDataSet
        Me.dbcLeistungsgruppeLeistung = New Priderex.Common.DbCommand
        Me.dbpLeistungsgruppeLeistungBenKurz = New Priderex.Common.DbParameter
        Me.dbpLeistungsgruppeLeistungAnmZeit = New Priderex.Common.DbParameter
        Me.dbpLeistungsgruppeLeistungLgrId = New Priderex.Common.DbParameter
        Me.dtsLeistungsgruppeLeistung = New Priderex.Common.DbDataSet
        Me.dbcInsert = New Priderex.Common.DbCommand
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter
        Me.dbpInsertIK = New Priderex.Common.DbParameter
        Me.dbpInsertNummer = New Priderex.Common.DbParameter
        Me.dbpInsertTyp = New Priderex.Common.DbParameter
        Me.dbpInsertPatId = New Priderex.Common.DbParameter
        Me.dbpInsertDatum = New Priderex.Common.DbParameter
        Me.dbpInsertBeginn = New Priderex.Common.DbParameter
        Me.dbpInsertAnzahl = New Priderex.Common.DbParameter
        Me.dbpInsertFrequenzArt = New Priderex.Common.DbParameter
        Me.dbpInsertFrequenzVon = New Priderex.Common.DbParameter
        Me.dbpInsertFrequenzBis = New Priderex.Common.DbParameter
        Me.dbpInsertHausbesuch = New Priderex.Common.DbParameter
        Me.dbpInsertWegezeit = New Priderex.Common.DbParameter
        Me.dbpInsertAusserorts = New Priderex.Common.DbParameter
        Me.dbpInsertKilometer = New Priderex.Common.DbParameter
        Me.dbpInsertText = New Priderex.Common.DbParameter
        Me.dbpInsertTarId = New Priderex.Common.DbParameter
        Me.dbpInsertExtern = New Priderex.Common.DbParameter
        Me.dbpInsertBisher = New Priderex.Common.DbParameter
        Me.dbpInsertDringlich = New Priderex.Common.DbParameter
        Me.dbpInsertEntlass = New Priderex.Common.DbParameter
        Me.dbpInsertVoranschlag = New Priderex.Common.DbParameter
        Me.dbpInsertZuzahlung = New Priderex.Common.DbParameter
        Me.dbpInsertZuzStatus = New Priderex.Common.DbParameter
        Me.dbpInsertZuzBetrag = New Priderex.Common.DbParameter
        Me.dbpInsertBlanko = New Priderex.Common.DbParameter
        Me.dbpInsertBlankoGelb = New Priderex.Common.DbParameter
        Me.dbpInsertBlankoRot = New Priderex.Common.DbParameter
        Me.dbcUpdate = New Priderex.Common.DbCommand
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter
        Me.dbpUpdateId = New Priderex.Common.DbParameter
        Me.dbpUpdateTyp = New Priderex.Common.DbParameter
        Me.dbpUpdatePatId = New Priderex.Common.DbParameter
        Me.dbpUpdateDatum = New Priderex.Common.DbParameter
        Me.dbpUpdateBeginn = New Priderex.Common.DbParameter
        Me.dbpUpdateAnzahl = New Priderex.Common.DbParameter
        Me.dbpUpdateFrequenzArt = New Priderex.Common.DbParameter
        Me.dbpUpdateFrequenzVon = New Priderex.Common.DbParameter
        Me.dbpUpdateFrequenzBis = New Priderex.Common.DbParameter
        Me.dbpUpdateHausbesuch = New Priderex.Common.DbParameter
        Me.dbpUpdateWegezeit = New Priderex.Common.DbParameter
        Me.dbpUpdateAusserorts = New Priderex.Common.DbParameter
        Me.dbpUpdateKilometer = New Priderex.Common.DbParameter
        Me.dbpUpdateText = New Priderex.Common.DbParameter
        Me.dbpUpdateTarId = New Priderex.Common.DbParameter
        Me.dbpUpdateExtern = New Priderex.Common.DbParameter
        Me.dbpUpdateBisher = New Priderex.Common.DbParameter
        Me.dbpUpdateDringlich = New Priderex.Common.DbParameter
        Me.dbpUpdateEntlass = New Priderex.Common.DbParameter
        Me.dbpUpdateVoranschlag = New Priderex.Common.DbParameter
        Me.dbpUpdateZuzahlung = New Priderex.Common.DbParameter
        Me.dbpUpdateZuzStatus = New Priderex.Common.DbParameter
        Me.dbpUpdateZuzBetrag = New Priderex.Common.DbParameter
        Me.dbpUpdateBlanko = New Priderex.Common.DbParameter
        Me.dbpUpdateBlankoGelb = New Priderex.Common.DbParameter
        Me.dbpUpdateBlankoRot = New Priderex.Common.DbParameter
        Me.dbpUpdateBlankoExtern = New Priderex.Common.DbParameter
        Me.dbpUpdateStatus = New Priderex.Common.DbParameter
        Me.dbcClearAuftragLeistung = New Priderex.Common.DbCommand
        Me.dbpClearAuftragLeistungBenKurz = New Priderex.Common.DbParameter
        Me.dbpClearAuftragLeistungAnmZeit = New Priderex.Common.DbParameter
        Me.dbpClearAuftragLeistungId = New Priderex.Common.DbParameter
        Me.dbcDelete = New Priderex.Common.DbCommand
        Me.dbcDeleteBenKurz = New Priderex.Common.DbParameter
        Me.dbcDeleteAnmZeit = New Priderex.Common.DbParameter
        Me.dbpDeleteTableName = New Priderex.Common.DbParameter
        Me.dbpDeletePrefix = New Priderex.Common.DbParameter
        Me.dbcDeleteId = New Priderex.Common.DbParameter
        Me.dbcInsertLeistung = New Priderex.Common.DbCommand
        Me.dbpInsertLeistungBenKurz = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungAnmZeit = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungAufId = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungTyp = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungRefId = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungFolge = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungDauer = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungAnzahl = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungFrequenzVon = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungFrequenzBis = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungOffen = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungLgrId = New Priderex.Common.DbParameter
        Me.dbpInsertLeistungVorrangig = New Priderex.Common.DbParameter
        Me.tipTool = New System.Windows.Forms.ToolTip(Me.components)
        Me.dbpMandantId = New Priderex.Common.DbParameter
        Me.dbcTermin = New Priderex.Common.DbCommand
        Me.dbpTerminBenKurz = New Priderex.Common.DbParameter
        Me.dbpTerminAnmZeit = New Priderex.Common.DbParameter
        Me.dbpTerminDeleted = New Priderex.Common.DbParameter
        Me.dbpTerminAufId = New Priderex.Common.DbParameter
        Me.dbpTerminStatus = New Priderex.Common.DbParameter
        Me.dtsTermin = New Priderex.Common.DbDataSet
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting
        Me.dbcCheckAuftragLeistung = New Priderex.Common.DbCommand
        Me.dbpCheckAuftragLeistungBenKurz = New Priderex.Common.DbParameter
        Me.dbpCheckAuftragLeistungAnmZeit = New Priderex.Common.DbParameter
        Me.dbpCheckAuftragLeistungAufId = New Priderex.Common.DbParameter
        Me.dbpCheckAuftragLeistungLeiId = New Priderex.Common.DbParameter
        Me.dbcCheck = New Priderex.Common.DbCommand
        Me.dbpCheckBenKurz = New Priderex.Common.DbParameter
        Me.dbpCheckAnmZeit = New Priderex.Common.DbParameter
        Me.dbpCheckId = New Priderex.Common.DbParameter
        Me.setCopyAuftrag = New Priderex.TelteVex.Database.DbSetting
        Me.dbcDeleteTerminGruppe = New Priderex.Common.DbCommand
        Me.dbpDeleteTerminGruppeBenKurz = New Priderex.Common.DbParameter
        Me.dbpDeleteTerminGruppeAnmZeit = New Priderex.Common.DbParameter
        Me.dbpDeleteTerminGruppeTerId = New Priderex.Common.DbParameter
        Me.dbpDeleteTerminGruppePatId = New Priderex.Common.DbParameter
        Me.setTerminReserviert = New Priderex.TelteVex.Database.DbSetting
        Me.setTerminFrei = New Priderex.TelteVex.Database.DbSetting
        Me.setTerminTerminiert = New Priderex.TelteVex.Database.DbSetting
        Me.setTerminAbgesagt = New Priderex.TelteVex.Database.DbSetting
        Me.setTerminWahrgenommen = New Priderex.TelteVex.Database.DbSetting
        Me.setTerminAusgefallen = New Priderex.TelteVex.Database.DbSetting
        Me.setKarte = New Priderex.TelteVex.Database.DbSetting
        Me.dbcFillWarteliste = New Priderex.Common.DbCommand
        Me.dbpFillWartelisteBenKurz = New Priderex.Common.DbParameter
        Me.dbpFillWartelisteAnmZeit = New Priderex.Common.DbParameter
        Me.dbpFillWartelisteTerId = New Priderex.Common.DbParameter
        Me.dbcCreateTerminWarteliste = New Priderex.Common.DbCommand
        Me.dbpCreateTerminWartelisteBenKurz = New Priderex.Common.DbParameter
        Me.dbpCreateTerminWartelisteAnmZeit = New Priderex.Common.DbParameter
        Me.dbpCreateTerminWartelisteTerId = New Priderex.Common.DbParameter
        Me.setWartelisteSms = New Priderex.TelteVex.Database.DbSetting
        Me.setCheckFrequenz = New Priderex.TelteVex.Database.DbSetting
        Me.setWegezeit = New Priderex.TelteVex.Database.DbSetting
        Me.dbpInsertBlankoExtern = New Priderex.Common.DbParameter
        Me.panData.SuspendLayout()
        Me.tabBottom.SuspendLayout()
        Me.tabLeistungen.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.panLeistungen.SuspendLayout()
        CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHausbesuch.SuspendLayout()
        Me.panHausbesuchRight.SuspendLayout()
        Me.panHausbesuchLeft.SuspendLayout()
        Me.tabTermine.SuspendLayout()
        Me.panTermine.SuspendLayout()
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTop.SuspendLayout()
        Me.panTopRight.SuspendLayout()
        Me.panTopLeft.SuspendLayout()
        Me.panMandant.SuspendLayout()
        Me.panMandantRight.SuspendLayout()
        Me.panMandantLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(610, 26)
        Me.barCommand.TabIndex = 0
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
        Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
        Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
        Me.imlCommand.Images.SetKeyName(3, "Up.ico")
        Me.imlCommand.Images.SetKeyName(4, "Down.ico")
        '
        'panData
        '
        Me.panData.Controls.Add(Me.tabBottom)
        Me.panData.Controls.Add(Me.panTop)
        Me.panData.Controls.Add(Me.panMandant)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(610, 424)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'tabBottom
        '
        Me.tabBottom.Controls.Add(Me.tabLeistungen)
        Me.tabBottom.Controls.Add(Me.tabHausbesuch)
        Me.tabBottom.Controls.Add(Me.tabTermine)
        Me.tabBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabBottom.Location = New System.Drawing.Point(0, 228)
        Me.tabBottom.Name = "tabBottom"
        Me.tabBottom.SelectedIndex = 0
        Me.tabBottom.Size = New System.Drawing.Size(610, 196)
        Me.tabBottom.TabIndex = 0
        Me.tabBottom.ValidateName = "Bottom"
        '
        'tabLeistungen
        '
        Me.tabLeistungen.Controls.Add(Me.panBottom)
        Me.tabLeistungen.Controls.Add(Me.panLeistungen)
        Me.tabLeistungen.Location = New System.Drawing.Point(4, 22)
        Me.tabLeistungen.Name = "tabLeistungen"
        Me.tabLeistungen.Size = New System.Drawing.Size(602, 170)
        Me.tabLeistungen.TabIndex = 0
        Me.tabLeistungen.Text = "Leistungen"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnAddLeistungsgruppe)
        Me.panBottom.Controls.Add(Me.btnRemove)
        Me.panBottom.Controls.Add(Me.btnAddLeistung)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 134)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(602, 36)
        Me.panBottom.TabIndex = 2
        '
        'btnAddLeistungsgruppe
        '
        Me.btnAddLeistungsgruppe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddLeistungsgruppe.Location = New System.Drawing.Point(192, 6)
        Me.btnAddLeistungsgruppe.Name = "btnAddLeistungsgruppe"
        Me.btnAddLeistungsgruppe.Size = New System.Drawing.Size(162, 24)
        Me.btnAddLeistungsgruppe.TabIndex = 0
        Me.btnAddLeistungsgruppe.Text = "Leistungs&gruppe hinzufügen"
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(488, 6)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(80, 24)
        Me.btnRemove.TabIndex = 2
        Me.btnRemove.Text = "&Entfernen"
        '
        'btnAddLeistung
        '
        Me.btnAddLeistung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddLeistung.Location = New System.Drawing.Point(360, 6)
        Me.btnAddLeistung.Name = "btnAddLeistung"
        Me.btnAddLeistung.Size = New System.Drawing.Size(122, 24)
        Me.btnAddLeistung.TabIndex = 1
        Me.btnAddLeistung.Text = "Leistung &hinzufügen"
        '
        'panLeistungen
        '
        Me.panLeistungen.Controls.Add(Me.grdLeistung)
        Me.panLeistungen.Controls.Add(Me.btnDown)
        Me.panLeistungen.Controls.Add(Me.btnUp)
        Me.panLeistungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panLeistungen.Location = New System.Drawing.Point(0, 0)
        Me.panLeistungen.Name = "panLeistungen"
        Me.panLeistungen.Size = New System.Drawing.Size(602, 170)
        Me.panLeistungen.TabIndex = 0
        '
        'grdLeistung
        '
        Me.grdLeistung.AcceptsEscape = False
        Me.grdLeistung.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdLeistung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdLeistung.AutoSizeColumns = False
        Me.grdLeistung.BuiltInTextsData = resources.GetString("grdLeistung.BuiltInTextsData")
        Me.grdLeistung.CollapseCheckEnabled = False
        Me.grdLeistung.ContextMenu = Me.menContext
        Me.grdLeistung.DataMember = "ST_AUFTRAG_LEISTUNG"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdLeistung.DesignTimeLayout = GridEXLayout1
        Me.grdLeistung.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdLeistung.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ValidateEnter
        Me.grdLeistung.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdLeistung.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdLeistung.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdLeistung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdLeistung.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdLeistung.GroupByBoxVisible = False
        Me.grdLeistung.HideSelection = Janus.Windows.GridEX.HideSelection.InactiveNoHighlight
        Me.grdLeistung.IndexMember = "ALE_FOLGE"
        Me.grdLeistung.Location = New System.Drawing.Point(4, 4)
        Me.grdLeistung.Name = "grdLeistung"
        Me.grdLeistung.RecordNavigator = True
        Me.grdLeistung.Size = New System.Drawing.Size(564, 131)
        Me.grdLeistung.TabIndex = 0
        Me.grdLeistung.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menAddLeistungsgruppe, Me.menAddLeistung, Me.menBreak, Me.menExpandLeistungsgruppe, Me.menRemove})
        '
        'menAddLeistungsgruppe
        '
        Me.menAddLeistungsgruppe.Index = 0
        Me.menAddLeistungsgruppe.Text = "Leistungs&gruppe hinzufügen"
        '
        'menAddLeistung
        '
        Me.menAddLeistung.Index = 1
        Me.menAddLeistung.Text = "Leistung &hinzufügen"
        '
        'menBreak
        '
        Me.menBreak.Index = 2
        Me.menBreak.Text = "-"
        '
        'menExpandLeistungsgruppe
        '
        Me.menExpandLeistungsgruppe.Index = 3
        Me.menExpandLeistungsgruppe.Text = "&Leistungsgruppe auflösen"
        '
        'menRemove
        '
        Me.menRemove.Index = 4
        Me.menRemove.Text = "&Entfernen"
        '
        'btnDown
        '
        Me.btnDown.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDown.ImageIndex = 4
        Me.btnDown.ImageList = Me.imlCommand
        Me.btnDown.Location = New System.Drawing.Point(574, 70)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(22, 22)
        Me.btnDown.TabIndex = 2
        '
        'btnUp
        '
        Me.btnUp.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUp.ImageIndex = 3
        Me.btnUp.ImageList = Me.imlCommand
        Me.btnUp.Location = New System.Drawing.Point(574, 42)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(22, 22)
        Me.btnUp.TabIndex = 1
        '
        'tabHausbesuch
        '
        Me.tabHausbesuch.Controls.Add(Me.panHausbesuchRight)
        Me.tabHausbesuch.Controls.Add(Me.panHausbesuchLeft)
        Me.tabHausbesuch.Location = New System.Drawing.Point(4, 22)
        Me.tabHausbesuch.Name = "tabHausbesuch"
        Me.tabHausbesuch.Size = New System.Drawing.Size(602, 170)
        Me.tabHausbesuch.TabIndex = 1
        Me.tabHausbesuch.Text = "Hausbesuch"
        '
        'panHausbesuchRight
        '
        Me.panHausbesuchRight.Controls.Add(Me.lblWegezeit2)
        Me.panHausbesuchRight.Controls.Add(Me.numWegezeit)
        Me.panHausbesuchRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panHausbesuchRight.Location = New System.Drawing.Point(120, 0)
        Me.panHausbesuchRight.Name = "panHausbesuchRight"
        Me.panHausbesuchRight.Size = New System.Drawing.Size(482, 170)
        Me.panHausbesuchRight.TabIndex = 1
        Me.panHausbesuchRight.ValidateName = "HausbesuchRight"
        '
        'lblWegezeit2
        '
        Me.lblWegezeit2.Location = New System.Drawing.Point(64, 10)
        Me.lblWegezeit2.Name = "lblWegezeit2"
        Me.lblWegezeit2.Size = New System.Drawing.Size(50, 13)
        Me.lblWegezeit2.TabIndex = 1
        Me.lblWegezeit2.Text = "Minuten"
        '
        'numWegezeit
        '
        Me.numWegezeit.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numWegezeit.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numWegezeit.Increment = 5
        Me.numWegezeit.Location = New System.Drawing.Point(10, 6)
        Me.numWegezeit.Maximum = 1000
        Me.numWegezeit.Name = "numWegezeit"
        Me.numWegezeit.Size = New System.Drawing.Size(50, 20)
        Me.numWegezeit.TabIndex = 0
        Me.numWegezeit.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numWegezeit.ValidateName = "Wegezeit"
        Me.numWegezeit.Value = 10
        '
        'panHausbesuchLeft
        '
        Me.panHausbesuchLeft.Controls.Add(Me.lblWegezeit)
        Me.panHausbesuchLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panHausbesuchLeft.Location = New System.Drawing.Point(0, 0)
        Me.panHausbesuchLeft.Name = "panHausbesuchLeft"
        Me.panHausbesuchLeft.Size = New System.Drawing.Size(120, 170)
        Me.panHausbesuchLeft.TabIndex = 0
        '
        'lblWegezeit
        '
        Me.lblWegezeit.Location = New System.Drawing.Point(10, 10)
        Me.lblWegezeit.Name = "lblWegezeit"
        Me.lblWegezeit.Size = New System.Drawing.Size(100, 13)
        Me.lblWegezeit.TabIndex = 0
        Me.lblWegezeit.Text = "Wegezeit"
        '
        'tabTermine
        '
        Me.tabTermine.Controls.Add(Me.panTermine)
        Me.tabTermine.Location = New System.Drawing.Point(4, 22)
        Me.tabTermine.Name = "tabTermine"
        Me.tabTermine.Size = New System.Drawing.Size(602, 170)
        Me.tabTermine.TabIndex = 2
        Me.tabTermine.Text = "Termine"
        '
        'panTermine
        '
        Me.panTermine.Controls.Add(Me.btnTerminChange)
        Me.panTermine.Controls.Add(Me.btnTerminDelete)
        Me.panTermine.Controls.Add(Me.grdTermin)
        Me.panTermine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTermine.Location = New System.Drawing.Point(0, 0)
        Me.panTermine.Name = "panTermine"
        Me.panTermine.Size = New System.Drawing.Size(602, 170)
        Me.panTermine.TabIndex = 0
        '
        'btnTerminChange
        '
        Me.btnTerminChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTerminChange.Location = New System.Drawing.Point(420, 141)
        Me.btnTerminChange.Name = "btnTerminChange"
        Me.btnTerminChange.Size = New System.Drawing.Size(80, 24)
        Me.btnTerminChange.TabIndex = 1
        Me.btnTerminChange.Text = "&Bearbeiten"
        '
        'btnTerminDelete
        '
        Me.btnTerminDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTerminDelete.Location = New System.Drawing.Point(506, 141)
        Me.btnTerminDelete.Name = "btnTerminDelete"
        Me.btnTerminDelete.Size = New System.Drawing.Size(80, 24)
        Me.btnTerminDelete.TabIndex = 2
        Me.btnTerminDelete.Text = "&Löschen"
        '
        'grdTermin
        '
        Me.grdTermin.AcceptsEscape = False
        Me.grdTermin.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdTermin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTermin.AutoSizeColumns = False
        Me.grdTermin.BuiltInTextsData = resources.GetString("grdTermin.BuiltInTextsData")
        Me.grdTermin.CollapseCheckEnabled = False
        Me.grdTermin.ContextMenu = Me.menTermin
        Me.grdTermin.DataMember = "ST_TERMIN"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.grdTermin.DesignTimeLayout = GridEXLayout2
        Me.grdTermin.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdTermin.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ValidateEnter
        Me.grdTermin.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdTermin.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTermin.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdTermin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdTermin.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdTermin.GroupByBoxVisible = False
        Me.grdTermin.HideSelection = Janus.Windows.GridEX.HideSelection.InactiveNoHighlight
        Me.grdTermin.IndexMember = "TER_ID"
        Me.grdTermin.Location = New System.Drawing.Point(4, 4)
        Me.grdTermin.Name = "grdTermin"
        Me.grdTermin.RecordNavigator = True
        Me.grdTermin.Size = New System.Drawing.Size(582, 131)
        Me.grdTermin.TabIndex = 0
        Me.grdTermin.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        '
        'menTermin
        '
        Me.menTermin.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menTerminChange, Me.menTerminDelete})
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
        'panTop
        '
        Me.panTop.Controls.Add(Me.panTopRight)
        Me.panTop.Controls.Add(Me.panTopLeft)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 30)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(610, 198)
        Me.panTop.TabIndex = 1
        Me.panTop.ValidateName = "Top"
        '
        'panTopRight
        '
        Me.panTopRight.Controls.Add(Me.lblTyp)
        Me.panTopRight.Controls.Add(Me.cboTyp)
        Me.panTopRight.Controls.Add(Me.chkDringlich)
        Me.panTopRight.Controls.Add(Me.chkEntlass)
        Me.panTopRight.Controls.Add(Me.numBisher)
        Me.panTopRight.Controls.Add(Me.numFrequenzBis)
        Me.panTopRight.Controls.Add(Me.lblFrequenz2)
        Me.panTopRight.Controls.Add(Me.numFrequenzVon)
        Me.panTopRight.Controls.Add(Me.lblFrequenz)
        Me.panTopRight.Controls.Add(Me.chkKarte)
        Me.panTopRight.Controls.Add(Me.btnOpenPatient)
        Me.panTopRight.Controls.Add(Me.chkVollstaendig)
        Me.panTopRight.Controls.Add(Me.txtText)
        Me.panTopRight.Controls.Add(Me.chkHausbesuch)
        Me.panTopRight.Controls.Add(Me.btnPatientNeu)
        Me.panTopRight.Controls.Add(Me.btnPatientSuche)
        Me.panTopRight.Controls.Add(Me.numAnzahl)
        Me.panTopRight.Controls.Add(Me.cboTarif)
        Me.panTopRight.Controls.Add(Me.cboPatient)
        Me.panTopRight.Controls.Add(Me.calDatum)
        Me.panTopRight.Controls.Add(Me.txtNummer)
        Me.panTopRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTopRight.Location = New System.Drawing.Point(120, 0)
        Me.panTopRight.Name = "panTopRight"
        Me.panTopRight.Size = New System.Drawing.Size(490, 198)
        Me.panTopRight.TabIndex = 0
        Me.panTopRight.ValidateName = "TopRight"
        '
        'lblTyp
        '
        Me.lblTyp.Location = New System.Drawing.Point(119, 66)
        Me.lblTyp.Name = "lblTyp"
        Me.lblTyp.Size = New System.Drawing.Size(31, 20)
        Me.lblTyp.TabIndex = 20
        Me.lblTyp.Text = "Art"
        Me.lblTyp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTyp.Visible = False
        '
        'cboTyp
        '
        Me.cboTyp.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboTyp.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboTyp.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        Me.cboTyp.Command = Me.dbcTyp
        Me.cboTyp.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboTyp.DataMember = "ST_AUSWAHL"
        GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
        Me.cboTyp.DesignTimeLayout = GridEXLayout3
        Me.cboTyp.DisplayMember = "AUS_NAME"
        Me.cboTyp.DisplayMember1 = "AUS_NAME"
        Me.cboTyp.Enabled = False
        Me.cboTyp.Location = New System.Drawing.Point(152, 66)
        Me.cboTyp.Name = "cboTyp"
        Me.cboTyp.SelectedItem = Nothing
        Me.cboTyp.Size = New System.Drawing.Size(128, 20)
        Me.cboTyp.TabIndex = 21
        Me.cboTyp.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.cboTyp.ValidateName = "AuftragTyp"
        Me.cboTyp.ValueMember = "AUS_WERT"
        Me.cboTyp.ValueMember1 = "AUS_WERT"
        Me.cboTyp.Visible = False
        '
        'dbcTyp
        '
        Me.dbcTyp.CommandText = "PRC_FILL_AUSWAHL"
        Me.dbcTyp.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcTyp.HasResult = False
        Me.dbcTyp.Name = "dbcTyp"
        Me.dbcTyp.Parameters.Add(Me.dbpTypBenKurz)
        Me.dbcTyp.Parameters.Add(Me.dbpTypAnmZeit)
        Me.dbcTyp.Parameters.Add(Me.dbpTypGruppe)
        Me.dbcTyp.PrimaryKey = "AUS_WERT"
        Me.dbcTyp.TableName = "ST_AUSWAHL"
        Me.dbcTyp.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTypBenKurz
        '
        Me.dbpTypBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpTypAnmZeit
        '
        Me.dbpTypAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpTypAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpTypGruppe
        '
        Me.dbpTypGruppe.ParameterName = "@gruppe"
        Me.dbpTypGruppe.Value = "AuftragTyp"
        '
        'chkDringlich
        '
        Me.chkDringlich.Enabled = False
        Me.chkDringlich.Location = New System.Drawing.Point(358, 69)
        Me.chkDringlich.Name = "chkDringlich"
        Me.chkDringlich.Size = New System.Drawing.Size(64, 16)
        Me.chkDringlich.TabIndex = 23
        Me.chkDringlich.Text = "Dringlich"
        Me.chkDringlich.Visible = False
        '
        'chkEntlass
        '
        Me.chkEntlass.Enabled = False
        Me.chkEntlass.Location = New System.Drawing.Point(291, 69)
        Me.chkEntlass.Name = "chkEntlass"
        Me.chkEntlass.Size = New System.Drawing.Size(64, 16)
        Me.chkEntlass.TabIndex = 22
        Me.chkEntlass.Text = "Entlass"
        Me.chkEntlass.Visible = False
        '
        'numBisher
        '
        Me.numBisher.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numBisher.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numBisher.Location = New System.Drawing.Point(10, 126)
        Me.numBisher.Maximum = 999
        Me.numBisher.Name = "numBisher"
        Me.numBisher.Size = New System.Drawing.Size(60, 20)
        Me.numBisher.TabIndex = 18
        Me.numBisher.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numBisher.ValidateName = "Anzahl Bisher"
        Me.numBisher.Visible = False
        '
        'numFrequenzBis
        '
        Me.numFrequenzBis.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numFrequenzBis.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numFrequenzBis.Location = New System.Drawing.Point(364, 96)
        Me.numFrequenzBis.Maximum = 999
        Me.numFrequenzBis.Name = "numFrequenzBis"
        Me.numFrequenzBis.Size = New System.Drawing.Size(50, 20)
        Me.numFrequenzBis.TabIndex = 11
        Me.numFrequenzBis.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numFrequenzBis.ValidateName = "Anzahl pro Woche bis"
        Me.numFrequenzBis.Visible = False
        '
        'lblFrequenz2
        '
        Me.lblFrequenz2.Location = New System.Drawing.Point(338, 100)
        Me.lblFrequenz2.Name = "lblFrequenz2"
        Me.lblFrequenz2.Size = New System.Drawing.Size(24, 13)
        Me.lblFrequenz2.TabIndex = 10
        Me.lblFrequenz2.Text = "bis"
        Me.lblFrequenz2.Visible = False
        '
        'numFrequenzVon
        '
        Me.numFrequenzVon.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numFrequenzVon.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numFrequenzVon.Location = New System.Drawing.Point(282, 96)
        Me.numFrequenzVon.Maximum = 999
        Me.numFrequenzVon.Name = "numFrequenzVon"
        Me.numFrequenzVon.Size = New System.Drawing.Size(50, 20)
        Me.numFrequenzVon.TabIndex = 9
        Me.numFrequenzVon.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numFrequenzVon.ValidateName = "Anzahl pro Woche von"
        Me.numFrequenzVon.Visible = False
        '
        'lblFrequenz
        '
        Me.lblFrequenz.Location = New System.Drawing.Point(182, 100)
        Me.lblFrequenz.Name = "lblFrequenz"
        Me.lblFrequenz.Size = New System.Drawing.Size(100, 13)
        Me.lblFrequenz.TabIndex = 8
        Me.lblFrequenz.Text = "Anzahl pro Woche"
        Me.lblFrequenz.Visible = False
        '
        'chkKarte
        '
        Me.chkKarte.Location = New System.Drawing.Point(128, 8)
        Me.chkKarte.Name = "chkKarte"
        Me.chkKarte.Size = New System.Drawing.Size(88, 16)
        Me.chkKarte.TabIndex = 1
        Me.chkKarte.Text = "Karte"
        Me.chkKarte.Visible = False
        '
        'btnOpenPatient
        '
        Me.btnOpenPatient.LinkColor = System.Drawing.Color.Blue
        Me.btnOpenPatient.Location = New System.Drawing.Point(354, 40)
        Me.btnOpenPatient.Name = "btnOpenPatient"
        Me.btnOpenPatient.Size = New System.Drawing.Size(60, 13)
        Me.btnOpenPatient.TabIndex = 15
        Me.btnOpenPatient.TabStop = True
        Me.btnOpenPatient.Text = "Bearbeiten"
        Me.btnOpenPatient.Visible = False
        Me.btnOpenPatient.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'chkVollstaendig
        '
        Me.chkVollstaendig.Enabled = False
        Me.chkVollstaendig.Location = New System.Drawing.Point(86, 99)
        Me.chkVollstaendig.Name = "chkVollstaendig"
        Me.chkVollstaendig.Size = New System.Drawing.Size(80, 16)
        Me.chkVollstaendig.TabIndex = 7
        Me.chkVollstaendig.Text = "Vollständig"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(10, 156)
        Me.txtText.MaxLength = 1000
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(352, 34)
        Me.txtText.TabIndex = 14
        Me.txtText.ValidateName = "Text"
        '
        'chkHausbesuch
        '
        Me.chkHausbesuch.Location = New System.Drawing.Point(228, 129)
        Me.chkHausbesuch.Name = "chkHausbesuch"
        Me.chkHausbesuch.Size = New System.Drawing.Size(86, 16)
        Me.chkHausbesuch.TabIndex = 13
        Me.chkHausbesuch.Text = "Hausbesuch"
        '
        'btnPatientNeu
        '
        Me.btnPatientNeu.Control = Me.cboPatient
        Me.btnPatientNeu.LinkColor = System.Drawing.Color.Blue
        Me.btnPatientNeu.Location = New System.Drawing.Point(284, 40)
        Me.btnPatientNeu.Name = "btnPatientNeu"
        Me.btnPatientNeu.Size = New System.Drawing.Size(26, 13)
        Me.btnPatientNeu.TabIndex = 17
        Me.btnPatientNeu.TabStop = True
        Me.btnPatientNeu.Text = "Neu"
        Me.btnPatientNeu.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cboPatient
        '
        Me.cboPatient.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboPatient.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboPatient.BackColor = System.Drawing.SystemColors.Info
        Me.cboPatient.Command = Me.dbcPatient
        Me.cboPatient.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboPatient.DataMember = "ST_PATIENT"
        GridEXLayout4.LayoutString = resources.GetString("GridEXLayout4.LayoutString")
        Me.cboPatient.DesignTimeLayout = GridEXLayout4
        Me.cboPatient.DisplayMember = "DisplayMember"
        Me.cboPatient.DisplayMember1 = "DisplayMember"
        Me.cboPatient.EmptyText = "Kein Patient vorhanden"
        Me.cboPatient.Location = New System.Drawing.Point(10, 36)
        Me.cboPatient.Name = "cboPatient"
        Me.cboPatient.Nullable = True
        Me.cboPatient.NullText = "Bitte wählen Sie einen Patienten aus"
        Me.cboPatient.Required = True
        Me.cboPatient.SelectedItem = Nothing
        Me.cboPatient.Size = New System.Drawing.Size(270, 21)
        Me.cboPatient.TabIndex = 2
        Me.cboPatient.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.cboPatient.ValidateName = "Patient"
        Me.cboPatient.ValueMember = "PAT_ID"
        Me.cboPatient.ValueMember1 = "PAT_ID"
        '
        'dbcPatient
        '
        Me.dbcPatient.CommandText = "PRC_FILL_PATIENT"
        Me.dbcPatient.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcPatient.HasResult = False
        Me.dbcPatient.Name = "dbcPatient"
        Me.dbcPatient.Parameters.Add(Me.dbpPatientBenKurz)
        Me.dbcPatient.Parameters.Add(Me.dbpPatientAnmZeit)
        Me.dbcPatient.Parameters.Add(Me.dbpPatientDeleted)
        Me.dbcPatient.Parameters.Add(Me.dbpPatientUnique)
        Me.dbcPatient.PrimaryKey = "PAT_ID"
        Me.dbcPatient.TableName = "ST_PATIENT"
        Me.dbcPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpPatientBenKurz
        '
        Me.dbpPatientBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpPatientAnmZeit
        '
        Me.dbpPatientAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpPatientAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpPatientDeleted
        '
        Me.dbpPatientDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpPatientDeleted.ParameterName = "@deleted"
        Me.dbpPatientDeleted.Value = "False"
        '
        'dbpPatientUnique
        '
        Me.dbpPatientUnique.DbType = System.Data.DbType.Boolean
        Me.dbpPatientUnique.ParameterName = "@unique"
        Me.dbpPatientUnique.Value = "True"
        '
        'btnPatientSuche
        '
        Me.btnPatientSuche.Control = Me.cboPatient
        Me.btnPatientSuche.LinkColor = System.Drawing.Color.Blue
        Me.btnPatientSuche.Location = New System.Drawing.Point(310, 40)
        Me.btnPatientSuche.Name = "btnPatientSuche"
        Me.btnPatientSuche.Size = New System.Drawing.Size(44, 13)
        Me.btnPatientSuche.TabIndex = 16
        Me.btnPatientSuche.TabStop = True
        Me.btnPatientSuche.Text = "Suchen"
        Me.btnPatientSuche.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'numAnzahl
        '
        Me.numAnzahl.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numAnzahl.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numAnzahl.BackColor = System.Drawing.SystemColors.Info
        Me.numAnzahl.Location = New System.Drawing.Point(10, 96)
        Me.numAnzahl.Maximum = 999
        Me.numAnzahl.Name = "numAnzahl"
        Me.numAnzahl.Required = True
        Me.numAnzahl.Size = New System.Drawing.Size(60, 20)
        Me.numAnzahl.TabIndex = 6
        Me.numAnzahl.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numAnzahl.ValidateName = "Anzahl Termine"
        '
        'cboTarif
        '
        Me.cboTarif.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboTarif.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboTarif.Command = Me.dbcTarif
        Me.cboTarif.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboTarif.DataMember = "ST_TARIF"
        GridEXLayout5.LayoutString = resources.GetString("GridEXLayout5.LayoutString")
        Me.cboTarif.DesignTimeLayout = GridEXLayout5
        Me.cboTarif.DisplayMember = "DisplayMember"
        Me.cboTarif.DisplayMember1 = "DisplayMember"
        Me.cboTarif.EmptyText = "Kein Tarif vorhanden"
        Me.cboTarif.Enabled = False
        Me.cboTarif.Location = New System.Drawing.Point(10, 126)
        Me.cboTarif.Name = "cboTarif"
        Me.cboTarif.Nullable = True
        Me.cboTarif.NullText = "Bitte wählen Sie einen Tarif aus"
        Me.cboTarif.SelectedItem = Nothing
        Me.cboTarif.Size = New System.Drawing.Size(200, 21)
        Me.cboTarif.TabIndex = 12
        Me.cboTarif.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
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
        '
        'dbpTarifIK
        '
        Me.dbpTarifIK.ParameterName = "@ik"
        '
        'calDatum
        '
        Me.calDatum.BackColor = System.Drawing.SystemColors.Info
        Me.calDatum.DropDownCalendar.FirstMonth = New Date(2008, 2, 1, 0, 0, 0, 0)
        Me.calDatum.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calDatum.DropDownCalendar.Name = ""
        Me.calDatum.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calDatum.DropDownCalendar.TabIndex = 0
        Me.calDatum.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calDatum.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.calDatum.IsNullDate = True
        Me.calDatum.Location = New System.Drawing.Point(10, 66)
        Me.calDatum.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.calDatum.MaxValue = New Date(CType(0, Long))
        Me.calDatum.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calDatum.MinValue = New Date(CType(0, Long))
        Me.calDatum.Name = "calDatum"
        Me.calDatum.Nullable = True
        Me.calDatum.NullButtonText = "Kein"
        Me.calDatum.Required = True
        Me.calDatum.Size = New System.Drawing.Size(100, 20)
        Me.calDatum.TabIndex = 3
        Me.calDatum.TodayButtonText = "Heute"
        Me.calDatum.ValidateName = "Datum"
        Me.calDatum.ValueFixed = False
        '
        'txtNummer
        '
        Me.txtNummer.Enabled = False
        Me.txtNummer.Location = New System.Drawing.Point(10, 6)
        Me.txtNummer.MaxLength = 20
        Me.txtNummer.Name = "txtNummer"
        Me.txtNummer.Size = New System.Drawing.Size(100, 20)
        Me.txtNummer.TabIndex = 0
        Me.txtNummer.ValidateName = "Nummer"
        '
        'panTopLeft
        '
        Me.panTopLeft.Controls.Add(Me.lblBisher)
        Me.panTopLeft.Controls.Add(Me.lblText)
        Me.panTopLeft.Controls.Add(Me.lblAnzahl)
        Me.panTopLeft.Controls.Add(Me.lblPatient)
        Me.panTopLeft.Controls.Add(Me.lblDatum)
        Me.panTopLeft.Controls.Add(Me.lblNummer)
        Me.panTopLeft.Controls.Add(Me.lblTarif)
        Me.panTopLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.panTopLeft.Name = "panTopLeft"
        Me.panTopLeft.Size = New System.Drawing.Size(120, 198)
        Me.panTopLeft.TabIndex = 0
        '
        'lblBisher
        '
        Me.lblBisher.Location = New System.Drawing.Point(10, 130)
        Me.lblBisher.Name = "lblBisher"
        Me.lblBisher.Size = New System.Drawing.Size(100, 13)
        Me.lblBisher.TabIndex = 6
        Me.lblBisher.Text = "Bisher"
        Me.lblBisher.Visible = False
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(10, 160)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(100, 13)
        Me.lblText.TabIndex = 5
        Me.lblText.Text = "Text"
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Location = New System.Drawing.Point(10, 100)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(100, 13)
        Me.lblAnzahl.TabIndex = 3
        Me.lblAnzahl.Text = "Anzahl Termine"
        '
        'lblPatient
        '
        Me.lblPatient.Location = New System.Drawing.Point(10, 40)
        Me.lblPatient.Name = "lblPatient"
        Me.lblPatient.Size = New System.Drawing.Size(100, 13)
        Me.lblPatient.TabIndex = 1
        Me.lblPatient.Text = "Patient"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 70)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(100, 13)
        Me.lblDatum.TabIndex = 2
        Me.lblDatum.Text = "Datum"
        '
        'lblNummer
        '
        Me.lblNummer.Location = New System.Drawing.Point(10, 10)
        Me.lblNummer.Name = "lblNummer"
        Me.lblNummer.Size = New System.Drawing.Size(100, 13)
        Me.lblNummer.TabIndex = 0
        Me.lblNummer.Text = "Nummer"
        '
        'lblTarif
        '
        Me.lblTarif.Location = New System.Drawing.Point(10, 130)
        Me.lblTarif.Name = "lblTarif"
        Me.lblTarif.Size = New System.Drawing.Size(100, 13)
        Me.lblTarif.TabIndex = 4
        Me.lblTarif.Text = "Tarif"
        '
        'panMandant
        '
        Me.panMandant.Controls.Add(Me.panMandantRight)
        Me.panMandant.Controls.Add(Me.panMandantLeft)
        Me.panMandant.Dock = System.Windows.Forms.DockStyle.Top
        Me.panMandant.Location = New System.Drawing.Point(0, 0)
        Me.panMandant.Name = "panMandant"
        Me.panMandant.Size = New System.Drawing.Size(610, 30)
        Me.panMandant.TabIndex = 0
        Me.panMandant.ValidateName = "Mandant"
        '
        'panMandantRight
        '
        Me.panMandantRight.Controls.Add(Me.cboMandant)
        Me.panMandantRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMandantRight.Location = New System.Drawing.Point(120, 0)
        Me.panMandantRight.Name = "panMandantRight"
        Me.panMandantRight.Size = New System.Drawing.Size(490, 30)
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
        Me.cboMandant.Size = New System.Drawing.Size(270, 21)
        Me.cboMandant.TabIndex = 1
        Me.cboMandant.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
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
        '
        'dbpMandantInactive
        '
        Me.dbpMandantInactive.DbType = System.Data.DbType.Boolean
        Me.dbpMandantInactive.ParameterName = "@inactive"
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
        'dbcAuftragLeistung
        '
        Me.dbcAuftragLeistung.CommandText = "PRC_FILL_AUFTRAG_LEISTUNG"
        Me.dbcAuftragLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcAuftragLeistung.HasResult = False
        Me.dbcAuftragLeistung.Name = "dbcAuftragLeistung"
        Me.dbcAuftragLeistung.Parameters.Add(Me.dbpAuftragLeistungBenKurz)
        Me.dbcAuftragLeistung.Parameters.Add(Me.dbpAuftragLeistungAnmZeit)
        Me.dbcAuftragLeistung.Parameters.Add(Me.dbpAuftragLeistungAufId)
        Me.dbcAuftragLeistung.PrimaryKey = "ALE_FOLGE"
        Me.dbcAuftragLeistung.TableName = "ST_AUFTRAG_LEISTUNG"
        Me.dbcAuftragLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_AUFTRAG left join ST_MANDANT on MAN_ID = AUF_MAN_ID where AUF_ID " & _
            "= ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbcLoadId)
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcLoadId
        '
        Me.dbcLoadId.DbType = System.Data.DbType.Int32
        Me.dbcLoadId.ParameterName = "@id"
        '
        'dtsAuftrag
        '
        Me.dtsAuftrag.IndexValue = Nothing
        Me.dtsAuftrag.Name = "dtsAuftrag"
        '
        'dtsAuftragLeistung
        '
        Me.dtsAuftragLeistung.IndexMember = "ALE_FOLGE"
        Me.dtsAuftragLeistung.IndexValue = Nothing
        Me.dtsAuftragLeistung.Name = "dtsAuftragLeistung"
        Me.dtsAuftragLeistung.OrderMember = "ALE_FOLGE"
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
        'dbcLeistungsgruppeLeistung
        '
        Me.dbcLeistungsgruppeLeistung.CommandText = "PRC_FILL_LEISTUNGSGRUPPE_LEISTUNG"
        Me.dbcLeistungsgruppeLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLeistungsgruppeLeistung.HasResult = False
        Me.dbcLeistungsgruppeLeistung.Name = "dbcLeistungsgruppeLeistung"
        Me.dbcLeistungsgruppeLeistung.Parameters.Add(Me.dbpLeistungsgruppeLeistungBenKurz)
        Me.dbcLeistungsgruppeLeistung.Parameters.Add(Me.dbpLeistungsgruppeLeistungAnmZeit)
        Me.dbcLeistungsgruppeLeistung.Parameters.Add(Me.dbpLeistungsgruppeLeistungLgrId)
        Me.dbcLeistungsgruppeLeistung.PrimaryKey = "LGL_ID"
        Me.dbcLeistungsgruppeLeistung.TableName = "ST_LEISTUNGSGRUPPE_LEISTUNG"
        Me.dbcLeistungsgruppeLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'dtsLeistungsgruppeLeistung
        '
        Me.dtsLeistungsgruppeLeistung.IndexValue = Nothing
        Me.dtsLeistungsgruppeLeistung.Name = "dtsLeistungsgruppeLeistung"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_AUFTRAG"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertIK)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNummer)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTyp)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertPatId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertDatum)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBeginn)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnzahl)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertFrequenzArt)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertFrequenzVon)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertFrequenzBis)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertHausbesuch)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertWegezeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAusserorts)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKilometer)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTarId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertExtern)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBisher)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertDringlich)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertEntlass)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertVoranschlag)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertZuzahlung)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertZuzStatus)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertZuzBetrag)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBlanko)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBlankoGelb)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBlankoRot)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBlankoExtern)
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
        'dbpInsertIK
        '
        Me.dbpInsertIK.ParameterName = "@ik"
        '
        'dbpInsertNummer
        '
        Me.dbpInsertNummer.ParameterName = "@nummer"
        '
        'dbpInsertTyp
        '
        Me.dbpInsertTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertTyp.ParameterName = "@typ"
        '
        'dbpInsertPatId
        '
        Me.dbpInsertPatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertPatId.ParameterName = "@pat_id"
        '
        'dbpInsertDatum
        '
        Me.dbpInsertDatum.DbType = System.Data.DbType.DateTime
        Me.dbpInsertDatum.ParameterName = "@datum"
        '
        'dbpInsertBeginn
        '
        Me.dbpInsertBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertBeginn.ParameterName = "@beginn"
        '
        'dbpInsertAnzahl
        '
        Me.dbpInsertAnzahl.DbType = System.Data.DbType.Int32
        Me.dbpInsertAnzahl.ParameterName = "@anzahl"
        '
        'dbpInsertFrequenzArt
        '
        Me.dbpInsertFrequenzArt.ParameterName = "@frequenzart"
        '
        'dbpInsertFrequenzVon
        '
        Me.dbpInsertFrequenzVon.DbType = System.Data.DbType.Int32
        Me.dbpInsertFrequenzVon.ParameterName = "@frequenzvon"
        '
        'dbpInsertFrequenzBis
        '
        Me.dbpInsertFrequenzBis.DbType = System.Data.DbType.Int32
        Me.dbpInsertFrequenzBis.ParameterName = "@frequenzbis"
        '
        'dbpInsertHausbesuch
        '
        Me.dbpInsertHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpInsertHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpInsertWegezeit
        '
        Me.dbpInsertWegezeit.DbType = System.Data.DbType.Int32
        Me.dbpInsertWegezeit.ParameterName = "@wegezeit"
        '
        'dbpInsertAusserorts
        '
        Me.dbpInsertAusserorts.DbType = System.Data.DbType.Boolean
        Me.dbpInsertAusserorts.ParameterName = "@ausserorts"
        '
        'dbpInsertKilometer
        '
        Me.dbpInsertKilometer.DbType = System.Data.DbType.Int32
        Me.dbpInsertKilometer.ParameterName = "@kilometer"
        '
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbpInsertTarId
        '
        Me.dbpInsertTarId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTarId.ParameterName = "@tar_id"
        '
        'dbpInsertExtern
        '
        Me.dbpInsertExtern.DbType = System.Data.DbType.Int32
        Me.dbpInsertExtern.ParameterName = "@extern"
        '
        'dbpInsertBisher
        '
        Me.dbpInsertBisher.DbType = System.Data.DbType.Int32
        Me.dbpInsertBisher.ParameterName = "@bisher"
        '
        'dbpInsertDringlich
        '
        Me.dbpInsertDringlich.DbType = System.Data.DbType.Boolean
        Me.dbpInsertDringlich.ParameterName = "@dringlich"
        '
        'dbpInsertEntlass
        '
        Me.dbpInsertEntlass.DbType = System.Data.DbType.Boolean
        Me.dbpInsertEntlass.ParameterName = "@entlass"
        '
        'dbpInsertVoranschlag
        '
        Me.dbpInsertVoranschlag.DbType = System.Data.DbType.Decimal
        Me.dbpInsertVoranschlag.ParameterName = "@voranschlag"
        '
        'dbpInsertZuzahlung
        '
        Me.dbpInsertZuzahlung.DbType = System.Data.DbType.Decimal
        Me.dbpInsertZuzahlung.ParameterName = "@zuzahlung"
        '
        'dbpInsertZuzStatus
        '
        Me.dbpInsertZuzStatus.DbType = System.Data.DbType.Int32
        Me.dbpInsertZuzStatus.ParameterName = "@zuz_status"
        '
        'dbpInsertZuzBetrag
        '
        Me.dbpInsertZuzBetrag.DbType = System.Data.DbType.Decimal
        Me.dbpInsertZuzBetrag.ParameterName = "@zuz_betrag"
        '
        'dbpInsertBlanko
        '
        Me.dbpInsertBlanko.DbType = System.Data.DbType.Boolean
        Me.dbpInsertBlanko.ParameterName = "@blanko"
        '
        'dbpInsertBlankoGelb
        '
        Me.dbpInsertBlankoGelb.DbType = System.Data.DbType.Int32
        Me.dbpInsertBlankoGelb.ParameterName = "@blanko_gelb"
        '
        'dbpInsertBlankoRot
        '
        Me.dbpInsertBlankoRot.DbType = System.Data.DbType.Int32
        Me.dbpInsertBlankoRot.ParameterName = "@blanko_rot"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_AUFTRAG"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTyp)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdatePatId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateDatum)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBeginn)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnzahl)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateFrequenzArt)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateFrequenzVon)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateFrequenzBis)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateHausbesuch)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateWegezeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAusserorts)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKilometer)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTarId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateExtern)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBisher)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateDringlich)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEntlass)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateVoranschlag)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateZuzahlung)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateZuzStatus)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateZuzBetrag)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBlanko)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBlankoGelb)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBlankoRot)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBlankoExtern)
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
        'dbpUpdateTyp
        '
        Me.dbpUpdateTyp.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTyp.ParameterName = "@typ"
        '
        'dbpUpdatePatId
        '
        Me.dbpUpdatePatId.DbType = System.Data.DbType.Int32
        Me.dbpUpdatePatId.ParameterName = "@pat_id"
        '
        'dbpUpdateDatum
        '
        Me.dbpUpdateDatum.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateDatum.ParameterName = "@datum"
        '
        'dbpUpdateBeginn
        '
        Me.dbpUpdateBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateBeginn.ParameterName = "@beginn"
        '
        'dbpUpdateAnzahl
        '
        Me.dbpUpdateAnzahl.DbType = System.Data.DbType.Int32
        Me.dbpUpdateAnzahl.ParameterName = "@anzahl"
        '
        'dbpUpdateFrequenzArt
        '
        Me.dbpUpdateFrequenzArt.ParameterName = "@frequenzart"
        '
        'dbpUpdateFrequenzVon
        '
        Me.dbpUpdateFrequenzVon.DbType = System.Data.DbType.Int32
        Me.dbpUpdateFrequenzVon.ParameterName = "@frequenzvon"
        '
        'dbpUpdateFrequenzBis
        '
        Me.dbpUpdateFrequenzBis.DbType = System.Data.DbType.Int32
        Me.dbpUpdateFrequenzBis.ParameterName = "@frequenzbis"
        '
        'dbpUpdateHausbesuch
        '
        Me.dbpUpdateHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpUpdateWegezeit
        '
        Me.dbpUpdateWegezeit.DbType = System.Data.DbType.Int32
        Me.dbpUpdateWegezeit.ParameterName = "@wegezeit"
        '
        'dbpUpdateAusserorts
        '
        Me.dbpUpdateAusserorts.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateAusserorts.ParameterName = "@ausserorts"
        '
        'dbpUpdateKilometer
        '
        Me.dbpUpdateKilometer.DbType = System.Data.DbType.Int32
        Me.dbpUpdateKilometer.ParameterName = "@kilometer"
        '
        'dbpUpdateText
        '
        Me.dbpUpdateText.ParameterName = "@text"
        '
        'dbpUpdateTarId
        '
        Me.dbpUpdateTarId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTarId.ParameterName = "@tar_id"
        '
        'dbpUpdateExtern
        '
        Me.dbpUpdateExtern.DbType = System.Data.DbType.Int32
        Me.dbpUpdateExtern.ParameterName = "@extern"
        '
        'dbpUpdateBisher
        '
        Me.dbpUpdateBisher.DbType = System.Data.DbType.Int32
        Me.dbpUpdateBisher.ParameterName = "@bisher"
        '
        'dbpUpdateDringlich
        '
        Me.dbpUpdateDringlich.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateDringlich.ParameterName = "@dringlich"
        '
        'dbpUpdateEntlass
        '
        Me.dbpUpdateEntlass.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateEntlass.ParameterName = "@entlass"
        '
        'dbpUpdateVoranschlag
        '
        Me.dbpUpdateVoranschlag.DbType = System.Data.DbType.Decimal
        Me.dbpUpdateVoranschlag.ParameterName = "@voranschlag"
        '
        'dbpUpdateZuzahlung
        '
        Me.dbpUpdateZuzahlung.DbType = System.Data.DbType.Decimal
        Me.dbpUpdateZuzahlung.ParameterName = "@zuzahlung"
        '
        'dbpUpdateZuzStatus
        '
        Me.dbpUpdateZuzStatus.DbType = System.Data.DbType.Int32
        Me.dbpUpdateZuzStatus.ParameterName = "@zuz_status"
        '
        'dbpUpdateZuzBetrag
        '
        Me.dbpUpdateZuzBetrag.DbType = System.Data.DbType.Decimal
        Me.dbpUpdateZuzBetrag.ParameterName = "@zuz_betrag"
        '
        'dbpUpdateBlanko
        '
        Me.dbpUpdateBlanko.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateBlanko.ParameterName = "@blanko"
        '
        'dbpUpdateBlankoGelb
        '
        Me.dbpUpdateBlankoGelb.DbType = System.Data.DbType.Int32
        Me.dbpUpdateBlankoGelb.ParameterName = "@blanko_gelb"
        '
        'dbpUpdateBlankoRot
        '
        Me.dbpUpdateBlankoRot.DbType = System.Data.DbType.Int32
        Me.dbpUpdateBlankoRot.ParameterName = "@blanko_rot"
        '
        'dbpUpdateBlankoExtern
        '
        Me.dbpUpdateBlankoExtern.DbType = System.Data.DbType.Int32
        Me.dbpUpdateBlankoExtern.ParameterName = "@blanko_extern"
        '
        'dbpUpdateStatus
        '
        Me.dbpUpdateStatus.ParameterName = "@status"
        Me.dbpUpdateStatus.Value = "A"
        '
        'dbcClearAuftragLeistung
        '
        Me.dbcClearAuftragLeistung.CommandText = "PRC_CLEAR_AUFTRAG"
        Me.dbcClearAuftragLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcClearAuftragLeistung.HasResult = False
        Me.dbcClearAuftragLeistung.Name = "dbcClearAuftragLeistung"
        Me.dbcClearAuftragLeistung.Parameters.Add(Me.dbpClearAuftragLeistungBenKurz)
        Me.dbcClearAuftragLeistung.Parameters.Add(Me.dbpClearAuftragLeistungAnmZeit)
        Me.dbcClearAuftragLeistung.Parameters.Add(Me.dbpClearAuftragLeistungId)
        Me.dbcClearAuftragLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpClearAuftragLeistungBenKurz
        '
        Me.dbpClearAuftragLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpClearAuftragLeistungAnmZeit
        '
        Me.dbpClearAuftragLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpClearAuftragLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpClearAuftragLeistungId
        '
        Me.dbpClearAuftragLeistungId.DbType = System.Data.DbType.Int32
        Me.dbpClearAuftragLeistungId.ParameterName = "@id"
        '
        'dbcDelete
        '
        Me.dbcDelete.CommandText = "PRC_DELETE"
        Me.dbcDelete.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDelete.HasResult = False
        Me.dbcDelete.Name = "dbcDelete"
        Me.dbcDelete.Parameters.Add(Me.dbcDeleteBenKurz)
        Me.dbcDelete.Parameters.Add(Me.dbcDeleteAnmZeit)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteTableName)
        Me.dbcDelete.Parameters.Add(Me.dbpDeletePrefix)
        Me.dbcDelete.Parameters.Add(Me.dbcDeleteId)
        Me.dbcDelete.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcDeleteBenKurz
        '
        Me.dbcDeleteBenKurz.ParameterName = "@ben_kurz"
        '
        'dbcDeleteAnmZeit
        '
        Me.dbcDeleteAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbcDeleteAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpDeleteTableName
        '
        Me.dbpDeleteTableName.ParameterName = "@tablename"
        Me.dbpDeleteTableName.Value = "ST_AUFTRAG"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "AUF"
        '
        'dbcDeleteId
        '
        Me.dbcDeleteId.DbType = System.Data.DbType.Int32
        Me.dbcDeleteId.ParameterName = "@id"
        '
        'dbcInsertLeistung
        '
        Me.dbcInsertLeistung.CommandText = "PRC_INSERT_AUFTRAG_LEISTUNG"
        Me.dbcInsertLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertLeistung.HasResult = False
        Me.dbcInsertLeistung.Name = "dbcInsertLeistung"
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungBenKurz)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungAnmZeit)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungAufId)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungTyp)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungRefId)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungFolge)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungDauer)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungAnzahl)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungFrequenzVon)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungFrequenzBis)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungOffen)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungLgrId)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungVorrangig)
        Me.dbcInsertLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertLeistungBenKurz
        '
        Me.dbpInsertLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertLeistungAnmZeit
        '
        Me.dbpInsertLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertLeistungAufId
        '
        Me.dbpInsertLeistungAufId.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungAufId.ParameterName = "@auf_id"
        '
        'dbpInsertLeistungTyp
        '
        Me.dbpInsertLeistungTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungTyp.ParameterName = "@typ"
        '
        'dbpInsertLeistungRefId
        '
        Me.dbpInsertLeistungRefId.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungRefId.ParameterName = "@ref_id"
        '
        'dbpInsertLeistungFolge
        '
        Me.dbpInsertLeistungFolge.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungFolge.ParameterName = "@folge"
        '
        'dbpInsertLeistungDauer
        '
        Me.dbpInsertLeistungDauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungDauer.ParameterName = "@dauer"
        '
        'dbpInsertLeistungAnzahl
        '
        Me.dbpInsertLeistungAnzahl.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungAnzahl.ParameterName = "@anzahl"
        '
        'dbpInsertLeistungFrequenzVon
        '
        Me.dbpInsertLeistungFrequenzVon.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungFrequenzVon.ParameterName = "@frequenzvon"
        '
        'dbpInsertLeistungFrequenzBis
        '
        Me.dbpInsertLeistungFrequenzBis.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungFrequenzBis.ParameterName = "@frequenzbis"
        '
        'dbpInsertLeistungOffen
        '
        Me.dbpInsertLeistungOffen.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungOffen.ParameterName = "@offen"
        '
        'dbpInsertLeistungLgrId
        '
        Me.dbpInsertLeistungLgrId.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungLgrId.ParameterName = "@lgr_id"
        '
        'dbpInsertLeistungVorrangig
        '
        Me.dbpInsertLeistungVorrangig.DbType = System.Data.DbType.Boolean
        Me.dbpInsertLeistungVorrangig.ParameterName = "@vorrangig"
        '
        'dbpMandantId
        '
        Me.dbpMandantId.DbType = System.Data.DbType.Int32
        Me.dbpMandantId.ParameterName = "@id"
        '
        'dbcTermin
        '
        Me.dbcTermin.CommandText = "PRC_FILL_TERMIN_AUFTRAG"
        Me.dbcTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcTermin.HasResult = False
        Me.dbcTermin.Name = "dbcTermin"
        Me.dbcTermin.Parameters.Add(Me.dbpTerminBenKurz)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminAnmZeit)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminDeleted)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminAufId)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminStatus)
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
        'dbpTerminAufId
        '
        Me.dbpTerminAufId.DbType = System.Data.DbType.Int32
        Me.dbpTerminAufId.ParameterName = "@auf_id"
        '
        'dbpTerminStatus
        '
        Me.dbpTerminStatus.ParameterName = "@status"
        '
        'dtsTermin
        '
        Me.dtsTermin.IndexValue = Nothing
        Me.dtsTermin.Name = "dtsTermin"
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.Boolean
        '
        'dbcCheckAuftragLeistung
        '
        Me.dbcCheckAuftragLeistung.CommandText = "PRC_CHECK_AUFTRAG_LEISTUNG"
        Me.dbcCheckAuftragLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheckAuftragLeistung.HasResult = False
        Me.dbcCheckAuftragLeistung.Name = "dbcCheckAuftragLeistung"
        Me.dbcCheckAuftragLeistung.Parameters.Add(Me.dbpCheckAuftragLeistungBenKurz)
        Me.dbcCheckAuftragLeistung.Parameters.Add(Me.dbpCheckAuftragLeistungAnmZeit)
        Me.dbcCheckAuftragLeistung.Parameters.Add(Me.dbpCheckAuftragLeistungAufId)
        Me.dbcCheckAuftragLeistung.Parameters.Add(Me.dbpCheckAuftragLeistungLeiId)
        Me.dbcCheckAuftragLeistung.ShowErrors = False
        Me.dbcCheckAuftragLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckAuftragLeistungBenKurz
        '
        Me.dbpCheckAuftragLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCheckAuftragLeistungAnmZeit
        '
        Me.dbpCheckAuftragLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCheckAuftragLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCheckAuftragLeistungAufId
        '
        Me.dbpCheckAuftragLeistungAufId.DbType = System.Data.DbType.Int32
        Me.dbpCheckAuftragLeistungAufId.ParameterName = "@auf_id"
        '
        'dbpCheckAuftragLeistungLeiId
        '
        Me.dbpCheckAuftragLeistungLeiId.DbType = System.Data.DbType.Int32
        Me.dbpCheckAuftragLeistungLeiId.ParameterName = "@lei_id"
        '
        'dbcCheck
        '
        Me.dbcCheck.CommandText = "PRC_CHECK_AUFTRAG"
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
        'setCopyAuftrag
        '
        Me.setCopyAuftrag.DefaultValue = "True"
        Me.setCopyAuftrag.Group = "Auftrag"
        Me.setCopyAuftrag.SettingName = "Copy"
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
        'setKarte
        '
        Me.setKarte.DefaultValue = "False"
        Me.setKarte.Group = "Auftrag"
        Me.setKarte.SettingName = "Karte"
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
        'setWartelisteSms
        '
        Me.setWartelisteSms.DefaultValue = "False"
        Me.setWartelisteSms.Group = "Gruppe"
        Me.setWartelisteSms.SettingName = "WartelisteSms"
        '
        'setCheckFrequenz
        '
        Me.setCheckFrequenz.DefaultValue = "False"
        Me.setCheckFrequenz.Group = "Global"
        Me.setCheckFrequenz.SettingName = "CheckFrequenz"
        '
        'setWegezeit
        '
        Me.setWegezeit.DefaultValue = "10"
        Me.setWegezeit.Group = "Global"
        Me.setWegezeit.SettingName = "Wegezeit"
        '
        'dbpInsertBlankoExtern
        '
        Me.dbpInsertBlankoExtern.DbType = System.Data.DbType.Int32
        Me.dbpInsertBlankoExtern.ParameterName = "@blanko_extern"
        '
        'AuftragDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(610, 450)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(626, 488)
        Me.Name = "AuftragDialog"
        Me.StartControl = Me.cboPatient
        Me.Text = "Verordnung"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panData.ResumeLayout(False)
        Me.tabBottom.ResumeLayout(False)
        Me.tabLeistungen.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.panLeistungen.ResumeLayout(False)
        CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHausbesuch.ResumeLayout(False)
        Me.panHausbesuchRight.ResumeLayout(False)
        Me.panHausbesuchLeft.ResumeLayout(False)
        Me.tabTermine.ResumeLayout(False)
        Me.panTermine.ResumeLayout(False)
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTop.ResumeLayout(False)
        Me.panTopRight.ResumeLayout(False)
        Me.panTopRight.PerformLayout()
        Me.panTopLeft.ResumeLayout(False)
        Me.panMandant.ResumeLayout(False)
        Me.panMandantRight.ResumeLayout(False)
        Me.panMandantLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
