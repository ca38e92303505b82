Partial Public Class SerieDialog
    Inherits Priderex.Control.FormBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SerieDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout4 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout5 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout6 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.panData = New Priderex.Control.PanelBase
        Me.patSerie = New Priderex.Control.AppointmentPattern
        Me.panBottom = New Priderex.Control.PanelBase
        Me.tabBottom = New Priderex.Control.TabControlBase
        Me.tabLeistungen = New System.Windows.Forms.TabPage
        Me.panLeistungen = New System.Windows.Forms.Panel
        Me.grdLeistung = New Priderex.Control.GridExBase
        Me.tabRessourcen = New System.Windows.Forms.TabPage
        Me.panRessourcenRight = New Priderex.Control.PanelBase
        Me.btnGeraet = New Priderex.Control.FormLink
        Me.cboGeraet = New Priderex.Control.DbMultiColumnCombo
        Me.dbcGeraet = New Priderex.Common.DbCommand
        Me.dbpGeraetBenKurz = New Priderex.Common.DbParameter
        Me.dbpGeraetAnmZeit = New Priderex.Common.DbParameter
        Me.dbpGeraetDeleted = New Priderex.Common.DbParameter
        Me.dbpGeraetGgrId = New Priderex.Common.DbParameter
        Me.btnRaum = New Priderex.Control.FormLink
        Me.cboRaum = New Priderex.Control.DbMultiColumnCombo
        Me.dbcRaum = New Priderex.Common.DbCommand
        Me.dbpRaumBenKurz = New Priderex.Common.DbParameter
        Me.dbpRaumAnmZeit = New Priderex.Common.DbParameter
        Me.dbpRaumDeleted = New Priderex.Common.DbParameter
        Me.dbpRaumRgrId = New Priderex.Common.DbParameter
        Me.cboMitarbeiter = New Priderex.Control.DbMultiColumnCombo
        Me.dbcMitarbeiter = New Priderex.Common.DbCommand
        Me.dbpMitarbeiterBenKurz = New Priderex.Common.DbParameter
        Me.dbpMitarbeiterAnmZeit = New Priderex.Common.DbParameter
        Me.dbpMitarbeiterDeleted = New Priderex.Common.DbParameter
        Me.dbpMitarbeiterBerId = New Priderex.Common.DbParameter
        Me.dbpMitarbeiterQuaId = New Priderex.Common.DbParameter
        Me.btnMitarbeiter = New Priderex.Control.FormLink
        Me.panRessourcenLeft = New System.Windows.Forms.Panel
        Me.lblGeraet = New System.Windows.Forms.Label
        Me.lblRaum = New System.Windows.Forms.Label
        Me.lblMitarbeiter = New System.Windows.Forms.Label
        Me.tabHausbesuch = New System.Windows.Forms.TabPage
        Me.tabBesprechung = New System.Windows.Forms.TabPage
        Me.btnAddTeilnehmerAlle = New System.Windows.Forms.Button
        Me.btnAddTeilnehmer = New System.Windows.Forms.Button
        Me.btnRemoveTeilnehmer = New System.Windows.Forms.Button
        Me.grdBesprechung = New Priderex.Control.GridExBase
        Me.menContext3 = New System.Windows.Forms.ContextMenu
        Me.menAddTeilnehmer = New System.Windows.Forms.MenuItem
        Me.menAddTeilnehmerAlle = New System.Windows.Forms.MenuItem
        Me.menBreak3 = New System.Windows.Forms.MenuItem
        Me.menRemoveTeilnehmer = New System.Windows.Forms.MenuItem
        Me.tabText = New System.Windows.Forms.TabPage
        Me.txtSerie = New System.Windows.Forms.TextBox
        Me.tabPatienten = New System.Windows.Forms.TabPage
        Me.btnAddAuftrag = New System.Windows.Forms.Button
        Me.btnRemovePatient = New System.Windows.Forms.Button
        Me.btnAddPatient = New System.Windows.Forms.Button
        Me.grdPatient = New Priderex.Control.GridExBase
        Me.menContext = New System.Windows.Forms.ContextMenu
        Me.menAddAuftrag = New System.Windows.Forms.MenuItem
        Me.menAddPatient = New System.Windows.Forms.MenuItem
        Me.menBreak = New System.Windows.Forms.MenuItem
        Me.menRemovePatient = New System.Windows.Forms.MenuItem
        Me.panBottom2 = New Priderex.Control.PanelBase
        Me.btnForce = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.dbcStatus = New Priderex.Common.DbCommand
        Me.dbpStatusBenKurz = New Priderex.Common.DbParameter
        Me.dbpStatusAnmZeit = New Priderex.Common.DbParameter
        Me.dbpStatusGruppe = New Priderex.Common.DbParameter
        Me.dbcLoad = New Priderex.Common.DbCommand
        Me.dbpLoadId = New Priderex.Common.DbParameter
        Me.dtsSerie = New Priderex.Common.DbDataSet
        Me.dbcDelete = New Priderex.Common.DbCommand
        Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter
        Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter
        Me.dbpDeleteId = New Priderex.Common.DbParameter
        Me.dbpDeleteAbgesetzt = New Priderex.Common.DbParameter
        Me.dbpDeleteTerminprotokoll = New Priderex.Common.DbParameter
        Me.dbcInsertSerie = New Priderex.Common.DbCommand
        Me.dbpInsertSerieBenKurz = New Priderex.Common.DbParameter
        Me.dbpInsertSerieAnmZeit = New Priderex.Common.DbParameter
        Me.dbpInsertSerieTyp = New Priderex.Common.DbParameter
        Me.dbpInsertSerieMuster = New Priderex.Common.DbParameter
        Me.dbpInsertSerieBeginn = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDauer = New Priderex.Common.DbParameter
        Me.dbpInsertSerieEnde = New Priderex.Common.DbParameter
        Me.dbpInsertSerieStatus = New Priderex.Common.DbParameter
        Me.dbpInsertSerieHausbesuch = New Priderex.Common.DbParameter
        Me.dbpInsertSerieWegegeld = New Priderex.Common.DbParameter
        Me.dbpInsertSerieBetreff = New Priderex.Common.DbParameter
        Me.dbpInsertSerieText = New Priderex.Common.DbParameter
        Me.dbpInsertSerieForce = New Priderex.Common.DbParameter
        Me.dbcDeleteParameter = New Priderex.Common.DbCommand
        Me.dbpDeleteParameterBenKurz = New Priderex.Common.DbParameter
        Me.dbpDeleteParameterAnmZeit = New Priderex.Common.DbParameter
        Me.dbpDeleteParameterBereich = New Priderex.Common.DbParameter
        Me.dbcInsertParameter = New Priderex.Common.DbCommand
        Me.dbpInsertParameterBenKurz = New Priderex.Common.DbParameter
        Me.dbpInsertParameterAnmZeit = New Priderex.Common.DbParameter
        Me.dbpInsertParameterBereich = New Priderex.Common.DbParameter
        Me.dbpInsertParameterFolge = New Priderex.Common.DbParameter
        Me.dbpInsertParameterName = New Priderex.Common.DbParameter
        Me.dbpInsertParameterWert = New Priderex.Common.DbParameter
        Me.dbcLeistung = New Priderex.Common.DbCommand
        Me.dbpLeistungBenKurz = New Priderex.Common.DbParameter
        Me.dbpLeistungAnmZeit = New Priderex.Common.DbParameter
        Me.dbpLeistungSerId = New Priderex.Common.DbParameter
        Me.dtsLeistung = New Priderex.Common.DbDataSet
        Me.dbcGruppePatient = New Priderex.Common.DbCommand
        Me.dbpGruppePatientBenKurz = New Priderex.Common.DbParameter
        Me.dbpGruppePatientAnmZeit = New Priderex.Common.DbParameter
        Me.dbpGruppePatientGruId = New Priderex.Common.DbParameter
        Me.dbpGruppePatientSerId = New Priderex.Common.DbParameter
        Me.dtsGruppePatient = New Priderex.Common.DbDataSet
        Me.dbcPatient = New Priderex.Common.DbCommand
        Me.dbpPatientId = New Priderex.Common.DbParameter
        Me.dbpPatientIk = New Priderex.Common.DbParameter
        Me.dtsPatient = New Priderex.Common.DbDataSet
        Me.dbcAuftrag = New Priderex.Common.DbCommand
        Me.dbpAuftragId = New Priderex.Common.DbParameter
        Me.dtsAuftrag = New Priderex.Common.DbDataSet
        Me.dbcCheckAuftragGruppe = New Priderex.Common.DbCommand
        Me.dbpCheckAuftragGruppeBenKurz = New Priderex.Common.DbParameter
        Me.dbpCheckAuftragGruppeAnmZeit = New Priderex.Common.DbParameter
        Me.dbpCheckAuftragGruppeAufId = New Priderex.Common.DbParameter
        Me.dbpCheckAuftragGruppeLeiId = New Priderex.Common.DbParameter
        Me.dbpCheckAuftragGruppeHausbesuch = New Priderex.Common.DbParameter
        Me.dtsBesprechung = New Priderex.Common.DbDataSet
        Me.dbcBesprechung = New Priderex.Common.DbCommand
        Me.dbpBesprechungBenKurz = New Priderex.Common.DbParameter
        Me.dbpBesprechungAnmZeit = New Priderex.Common.DbParameter
        Me.dbpBesprechungDeleted = New Priderex.Common.DbParameter
        Me.dbpBesprechungSerId = New Priderex.Common.DbParameter
        Me.dbcUpdateSerieText = New Priderex.Common.DbCommand
        Me.dbpUpdateSerieTextText = New Priderex.Common.DbParameter
        Me.dbpUpdateSerieTextId = New Priderex.Common.DbParameter
        Me.dbcGetSerieNTermin = New Priderex.Common.DbCommand
        Me.dbpGetSerieNTerminId = New Priderex.Common.DbParameter
        Me.dbpGetSerieNTerminAnzahl = New Priderex.Common.DbParameter
        Me.dbcGetSerieLastTermin = New Priderex.Common.DbCommand
        Me.dbpGetSerieLastTerminId = New Priderex.Common.DbParameter
        Me.dbpGetSerieLastTerminDeleted = New Priderex.Common.DbParameter
        Me.dbcInsertSerieDefinition = New Priderex.Common.DbCommand
        Me.dbpInsertSerieDefinitionBenKurz = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionAnmZeit = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionTyp = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionMuster = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionFarbe = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionBeginn = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionDauer = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionEnde = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionStatus = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionHausbesuch = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionWegegeld = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionBetreff = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionText = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionForce = New Priderex.Common.DbParameter
        Me.dbpInsertSerieDefinitionSms = New Priderex.Common.DbParameter
        Me.dbcRestore = New Priderex.Common.DbCommand
        Me.dbpRestoreBenKurz = New Priderex.Common.DbParameter
        Me.dbpRestoreAnmZeit = New Priderex.Common.DbParameter
        Me.dbpRestoreId = New Priderex.Common.DbParameter
        Me.dbcUpdateSerieRessource = New Priderex.Common.DbCommand
        Me.dbpUpdateSerieRessourceSerId = New Priderex.Common.DbParameter
        Me.dbpUpdateSerieRessourceBeginn = New Priderex.Common.DbParameter
        Me.dbpUpdateSerieRessourceMitId = New Priderex.Common.DbParameter
        Me.dbpUpdateSerieRessourceRauId = New Priderex.Common.DbParameter
        Me.dbpUpdateSerieRessourceGerId = New Priderex.Common.DbParameter
        Me.setWegezeit = New Priderex.TelteVex.Database.DbSetting
        Me.dbpUpdateSerieTextBenKurz = New Priderex.Common.DbParameter
        Me.dbpUpdateSerieKurzAnmZeit = New Priderex.Common.DbParameter
        Me.panData.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.tabBottom.SuspendLayout()
        Me.tabLeistungen.SuspendLayout()
        Me.panLeistungen.SuspendLayout()
        CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRessourcen.SuspendLayout()
        Me.panRessourcenRight.SuspendLayout()
        Me.panRessourcenLeft.SuspendLayout()
        Me.tabBesprechung.SuspendLayout()
        CType(Me.grdBesprechung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabText.SuspendLayout()
        Me.tabPatienten.SuspendLayout()
        CType(Me.grdPatient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBottom2.SuspendLayout()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.patSerie)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Top
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(500, 320)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'patSerie
        '
        Me.patSerie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.patSerie.EndCount = 0
        Me.patSerie.EndDate = New Date(CType(0, Long))
        Me.patSerie.Farbe = 16777215
        Me.patSerie.Location = New System.Drawing.Point(4, 4)
        Me.patSerie.MinimumDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.patSerie.Name = "patSerie"
        Me.patSerie.Required = True
        Me.patSerie.Size = New System.Drawing.Size(492, 312)
        Me.patSerie.StartDate = New Date(2005, 7, 4, 0, 0, 0, 0)
        Me.patSerie.StatusDisplayMember = "AUS_NAME"
        Me.patSerie.StatusMember = "ST_AUSWAHL"
        Me.patSerie.StatusValueMember = "AUS_WERT"
        Me.patSerie.TabIndex = 0
        Me.patSerie.ValidateName = "Terminserie"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.tabBottom)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBottom.Location = New System.Drawing.Point(0, 0)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Padding = New System.Windows.Forms.Padding(0, 320, 0, 36)
        Me.panBottom.Size = New System.Drawing.Size(500, 532)
        Me.panBottom.TabIndex = 0
        Me.panBottom.ValidateName = "Data2"
        '
        'tabBottom
        '
        Me.tabBottom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabBottom.Controls.Add(Me.tabLeistungen)
        Me.tabBottom.Controls.Add(Me.tabRessourcen)
        Me.tabBottom.Controls.Add(Me.tabHausbesuch)
        Me.tabBottom.Controls.Add(Me.tabBesprechung)
        Me.tabBottom.Controls.Add(Me.tabText)
        Me.tabBottom.Controls.Add(Me.tabPatienten)
        Me.tabBottom.Location = New System.Drawing.Point(4, 320)
        Me.tabBottom.Name = "tabBottom"
        Me.tabBottom.SelectedIndex = 0
        Me.tabBottom.Size = New System.Drawing.Size(492, 176)
        Me.tabBottom.TabIndex = 1
        Me.tabBottom.ValidateName = "Bottom"
        '
        'tabLeistungen
        '
        Me.tabLeistungen.Controls.Add(Me.panLeistungen)
        Me.tabLeistungen.Location = New System.Drawing.Point(4, 22)
        Me.tabLeistungen.Name = "tabLeistungen"
        Me.tabLeistungen.Size = New System.Drawing.Size(484, 150)
        Me.tabLeistungen.TabIndex = 0
        Me.tabLeistungen.Text = "Leistung"
        '
        'panLeistungen
        '
        Me.panLeistungen.Controls.Add(Me.grdLeistung)
        Me.panLeistungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panLeistungen.Location = New System.Drawing.Point(0, 0)
        Me.panLeistungen.Name = "panLeistungen"
        Me.panLeistungen.Size = New System.Drawing.Size(484, 150)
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
        Me.grdLeistung.DataMember = "ST_LEISTUNG"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdLeistung.DesignTimeLayout = GridEXLayout1
        Me.grdLeistung.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdLeistung.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCellOrNewRow
        Me.grdLeistung.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdLeistung.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdLeistung.FocusStyle = Janus.Windows.GridEX.FocusStyle.Line
        Me.grdLeistung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdLeistung.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdLeistung.GroupByBoxVisible = False
        Me.grdLeistung.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdLeistung.IndexMember = "LEI_ID"
        Me.grdLeistung.Location = New System.Drawing.Point(4, 4)
        Me.grdLeistung.Name = "grdLeistung"
        Me.grdLeistung.RecordNavigator = True
        Me.grdLeistung.Size = New System.Drawing.Size(472, 142)
        Me.grdLeistung.TabIndex = 0
        Me.grdLeistung.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        '
        'tabRessourcen
        '
        Me.tabRessourcen.Controls.Add(Me.panRessourcenRight)
        Me.tabRessourcen.Controls.Add(Me.panRessourcenLeft)
        Me.tabRessourcen.Location = New System.Drawing.Point(4, 22)
        Me.tabRessourcen.Name = "tabRessourcen"
        Me.tabRessourcen.Size = New System.Drawing.Size(484, 150)
        Me.tabRessourcen.TabIndex = 1
        Me.tabRessourcen.Text = "Ressourcen"
        Me.tabRessourcen.Visible = False
        '
        'panRessourcenRight
        '
        Me.panRessourcenRight.Controls.Add(Me.btnGeraet)
        Me.panRessourcenRight.Controls.Add(Me.btnRaum)
        Me.panRessourcenRight.Controls.Add(Me.cboGeraet)
        Me.panRessourcenRight.Controls.Add(Me.cboRaum)
        Me.panRessourcenRight.Controls.Add(Me.cboMitarbeiter)
        Me.panRessourcenRight.Controls.Add(Me.btnMitarbeiter)
        Me.panRessourcenRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRessourcenRight.Location = New System.Drawing.Point(116, 0)
        Me.panRessourcenRight.Name = "panRessourcenRight"
        Me.panRessourcenRight.Size = New System.Drawing.Size(368, 150)
        Me.panRessourcenRight.TabIndex = 1
        Me.panRessourcenRight.ValidateName = "RessourcenRight"
        '
        'btnGeraet
        '
        Me.btnGeraet.Control = Me.cboGeraet
        Me.btnGeraet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGeraet.LinkColor = System.Drawing.Color.Blue
        Me.btnGeraet.Location = New System.Drawing.Point(284, 70)
        Me.btnGeraet.Name = "btnGeraet"
        Me.btnGeraet.Size = New System.Drawing.Size(44, 13)
        Me.btnGeraet.TabIndex = 5
        Me.btnGeraet.TabStop = True
        Me.btnGeraet.Text = "Suchen"
        Me.btnGeraet.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cboGeraet
        '
        Me.cboGeraet.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboGeraet.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboGeraet.Command = Me.dbcGeraet
        Me.cboGeraet.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboGeraet.DataMember = "ST_GERAET"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.cboGeraet.DesignTimeLayout = GridEXLayout2
        Me.cboGeraet.DisplayMember = "DisplayMember"
        Me.cboGeraet.DisplayMember1 = "DisplayMember"
        Me.cboGeraet.EmptyText = "Kein Gerät erforderlich"
        Me.cboGeraet.Location = New System.Drawing.Point(10, 66)
        Me.cboGeraet.Name = "cboGeraet"
        Me.cboGeraet.Nullable = True
        Me.cboGeraet.NullText = "Bitte wählen Sie ein Gerät aus"
        Me.cboGeraet.SelectedItem = Nothing
        Me.cboGeraet.Size = New System.Drawing.Size(270, 21)
        Me.cboGeraet.TabIndex = 4
        Me.cboGeraet.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboGeraet.ValidateName = "Gerät"
        Me.cboGeraet.ValueMember = "GER_ID"
        Me.cboGeraet.ValueMember1 = "GER_ID"
        '
        'dbcGeraet
        '
        Me.dbcGeraet.CommandText = "PRC_FILL_GERAET"
        Me.dbcGeraet.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGeraet.HasResult = False
        Me.dbcGeraet.Name = "dbcGeraet"
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetBenKurz)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetAnmZeit)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetDeleted)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetGgrId)
        Me.dbcGeraet.PrimaryKey = "GER_ID"
        Me.dbcGeraet.TableName = "ST_GERAET"
        Me.dbcGeraet.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'btnRaum
        '
        Me.btnRaum.Control = Me.cboRaum
        Me.btnRaum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRaum.LinkColor = System.Drawing.Color.Blue
        Me.btnRaum.Location = New System.Drawing.Point(284, 40)
        Me.btnRaum.Name = "btnRaum"
        Me.btnRaum.Size = New System.Drawing.Size(44, 13)
        Me.btnRaum.TabIndex = 3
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
        GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
        Me.cboRaum.DesignTimeLayout = GridEXLayout3
        Me.cboRaum.DisplayMember = "DisplayMember"
        Me.cboRaum.DisplayMember1 = "DisplayMember"
        Me.cboRaum.EmptyText = "Kein Raum erforderlich"
        Me.cboRaum.Location = New System.Drawing.Point(10, 36)
        Me.cboRaum.Name = "cboRaum"
        Me.cboRaum.Nullable = True
        Me.cboRaum.NullText = "Bitte wählen Sie einen Raum aus"
        Me.cboRaum.SelectedItem = Nothing
        Me.cboRaum.Size = New System.Drawing.Size(270, 21)
        Me.cboRaum.TabIndex = 2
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
        Me.dbpRaumDeleted.Value = "False"
        '
        'dbpRaumRgrId
        '
        Me.dbpRaumRgrId.DbType = System.Data.DbType.Int32
        Me.dbpRaumRgrId.ParameterName = "@rgr_id"
        '
        'cboMitarbeiter
        '
        Me.cboMitarbeiter.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboMitarbeiter.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboMitarbeiter.Command = Me.dbcMitarbeiter
        Me.cboMitarbeiter.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboMitarbeiter.DataMember = "ST_MITARBEITER"
        GridEXLayout4.LayoutString = resources.GetString("GridEXLayout4.LayoutString")
        Me.cboMitarbeiter.DesignTimeLayout = GridEXLayout4
        Me.cboMitarbeiter.DisplayMember = "DisplayMember"
        Me.cboMitarbeiter.DisplayMember1 = "DisplayMember"
        Me.cboMitarbeiter.EmptyText = "Kein Mitarbeiter erforderlich"
        Me.cboMitarbeiter.Location = New System.Drawing.Point(10, 6)
        Me.cboMitarbeiter.Name = "cboMitarbeiter"
        Me.cboMitarbeiter.Nullable = True
        Me.cboMitarbeiter.NullText = "Bitte wählen Sie einen Mitarbeiter aus"
        Me.cboMitarbeiter.SelectedItem = Nothing
        Me.cboMitarbeiter.Size = New System.Drawing.Size(270, 21)
        Me.cboMitarbeiter.TabIndex = 0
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
        'btnMitarbeiter
        '
        Me.btnMitarbeiter.Control = Me.cboMitarbeiter
        Me.btnMitarbeiter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMitarbeiter.LinkColor = System.Drawing.Color.Blue
        Me.btnMitarbeiter.Location = New System.Drawing.Point(284, 10)
        Me.btnMitarbeiter.Name = "btnMitarbeiter"
        Me.btnMitarbeiter.Size = New System.Drawing.Size(44, 13)
        Me.btnMitarbeiter.TabIndex = 1
        Me.btnMitarbeiter.TabStop = True
        Me.btnMitarbeiter.Text = "Suchen"
        Me.btnMitarbeiter.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'panRessourcenLeft
        '
        Me.panRessourcenLeft.Controls.Add(Me.lblGeraet)
        Me.panRessourcenLeft.Controls.Add(Me.lblRaum)
        Me.panRessourcenLeft.Controls.Add(Me.lblMitarbeiter)
        Me.panRessourcenLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panRessourcenLeft.Location = New System.Drawing.Point(0, 0)
        Me.panRessourcenLeft.Name = "panRessourcenLeft"
        Me.panRessourcenLeft.Size = New System.Drawing.Size(116, 150)
        Me.panRessourcenLeft.TabIndex = 0
        '
        'lblGeraet
        '
        Me.lblGeraet.Location = New System.Drawing.Point(10, 70)
        Me.lblGeraet.Name = "lblGeraet"
        Me.lblGeraet.Size = New System.Drawing.Size(100, 13)
        Me.lblGeraet.TabIndex = 2
        Me.lblGeraet.Text = "Gerät"
        '
        'lblRaum
        '
        Me.lblRaum.Location = New System.Drawing.Point(10, 40)
        Me.lblRaum.Name = "lblRaum"
        Me.lblRaum.Size = New System.Drawing.Size(100, 13)
        Me.lblRaum.TabIndex = 1
        Me.lblRaum.Text = "Raum"
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.Location = New System.Drawing.Point(10, 10)
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        Me.lblMitarbeiter.Size = New System.Drawing.Size(100, 13)
        Me.lblMitarbeiter.TabIndex = 0
        Me.lblMitarbeiter.Text = "Mitarbeiter"
        '
        'tabHausbesuch
        '
        Me.tabHausbesuch.Location = New System.Drawing.Point(4, 22)
        Me.tabHausbesuch.Name = "tabHausbesuch"
        Me.tabHausbesuch.Size = New System.Drawing.Size(484, 150)
        Me.tabHausbesuch.TabIndex = 2
        Me.tabHausbesuch.Text = "Hausbesuch"
        Me.tabHausbesuch.Visible = False
        '
        'tabBesprechung
        '
        Me.tabBesprechung.Controls.Add(Me.btnAddTeilnehmerAlle)
        Me.tabBesprechung.Controls.Add(Me.btnAddTeilnehmer)
        Me.tabBesprechung.Controls.Add(Me.btnRemoveTeilnehmer)
        Me.tabBesprechung.Controls.Add(Me.grdBesprechung)
        Me.tabBesprechung.Location = New System.Drawing.Point(4, 22)
        Me.tabBesprechung.Name = "tabBesprechung"
        Me.tabBesprechung.Size = New System.Drawing.Size(484, 150)
        Me.tabBesprechung.TabIndex = 4
        Me.tabBesprechung.Text = "Teilnehmer"
        '
        'btnAddTeilnehmerAlle
        '
        Me.btnAddTeilnehmerAlle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddTeilnehmerAlle.Location = New System.Drawing.Point(94, 121)
        Me.btnAddTeilnehmerAlle.Name = "btnAddTeilnehmerAlle"
        Me.btnAddTeilnehmerAlle.Size = New System.Drawing.Size(154, 24)
        Me.btnAddTeilnehmerAlle.TabIndex = 1
        Me.btnAddTeilnehmerAlle.Text = "Alle &Mitarbeiter hinzufügen"
        '
        'btnAddTeilnehmer
        '
        Me.btnAddTeilnehmer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddTeilnehmer.Location = New System.Drawing.Point(254, 121)
        Me.btnAddTeilnehmer.Name = "btnAddTeilnehmer"
        Me.btnAddTeilnehmer.Size = New System.Drawing.Size(136, 24)
        Me.btnAddTeilnehmer.TabIndex = 2
        Me.btnAddTeilnehmer.Text = "Teilnehmer &hinzufügen"
        '
        'btnRemoveTeilnehmer
        '
        Me.btnRemoveTeilnehmer.AccessibleName = "btnRemovePatient_Click"
        Me.btnRemoveTeilnehmer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveTeilnehmer.Location = New System.Drawing.Point(396, 121)
        Me.btnRemoveTeilnehmer.Name = "btnRemoveTeilnehmer"
        Me.btnRemoveTeilnehmer.Size = New System.Drawing.Size(80, 24)
        Me.btnRemoveTeilnehmer.TabIndex = 3
        Me.btnRemoveTeilnehmer.Text = "&Entfernen"
        '
        'grdBesprechung
        '
        Me.grdBesprechung.AcceptsEscape = False
        Me.grdBesprechung.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdBesprechung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdBesprechung.AutoSizeColumns = False
        Me.grdBesprechung.BuiltInTextsData = resources.GetString("grdBesprechung.BuiltInTextsData")
        Me.grdBesprechung.CollapseCheckEnabled = False
        Me.grdBesprechung.ContextMenu = Me.menContext3
        Me.grdBesprechung.DataMember = "ST_SERIE"
        GridEXLayout5.LayoutString = resources.GetString("GridEXLayout5.LayoutString")
        Me.grdBesprechung.DesignTimeLayout = GridEXLayout5
        Me.grdBesprechung.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdBesprechung.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCellOrNewRow
        Me.grdBesprechung.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdBesprechung.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdBesprechung.FocusStyle = Janus.Windows.GridEX.FocusStyle.Line
        Me.grdBesprechung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdBesprechung.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdBesprechung.GroupByBoxVisible = False
        Me.grdBesprechung.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdBesprechung.IndexMember = "SER_ID"
        Me.grdBesprechung.Location = New System.Drawing.Point(4, 4)
        Me.grdBesprechung.Name = "grdBesprechung"
        Me.grdBesprechung.RecordNavigator = True
        Me.grdBesprechung.Size = New System.Drawing.Size(472, 110)
        Me.grdBesprechung.TabIndex = 0
        Me.grdBesprechung.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        '
        'menContext3
        '
        Me.menContext3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menAddTeilnehmer, Me.menAddTeilnehmerAlle, Me.menBreak3, Me.menRemoveTeilnehmer})
        '
        'menAddTeilnehmer
        '
        Me.menAddTeilnehmer.Index = 0
        Me.menAddTeilnehmer.Text = "Teilnehmer &hinzufügen"
        '
        'menAddTeilnehmerAlle
        '
        Me.menAddTeilnehmerAlle.Index = 1
        Me.menAddTeilnehmerAlle.Text = "Alle &Mitarbeiter hinzufügen"
        '
        'menBreak3
        '
        Me.menBreak3.Index = 2
        Me.menBreak3.Text = "-"
        '
        'menRemoveTeilnehmer
        '
        Me.menRemoveTeilnehmer.Index = 3
        Me.menRemoveTeilnehmer.Text = "&Entfernen"
        '
        'tabText
        '
        Me.tabText.Controls.Add(Me.txtSerie)
        Me.tabText.Location = New System.Drawing.Point(4, 22)
        Me.tabText.Name = "tabText"
        Me.tabText.Size = New System.Drawing.Size(484, 150)
        Me.tabText.TabIndex = 5
        Me.tabText.Text = "Text"
        '
        'txtSerie
        '
        Me.txtSerie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSerie.Location = New System.Drawing.Point(0, 0)
        Me.txtSerie.Multiline = True
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(484, 150)
        Me.txtSerie.TabIndex = 0
        '
        'tabPatienten
        '
        Me.tabPatienten.Controls.Add(Me.btnAddAuftrag)
        Me.tabPatienten.Controls.Add(Me.btnRemovePatient)
        Me.tabPatienten.Controls.Add(Me.btnAddPatient)
        Me.tabPatienten.Controls.Add(Me.grdPatient)
        Me.tabPatienten.Location = New System.Drawing.Point(4, 22)
        Me.tabPatienten.Name = "tabPatienten"
        Me.tabPatienten.Size = New System.Drawing.Size(484, 150)
        Me.tabPatienten.TabIndex = 3
        Me.tabPatienten.Text = "Patienten"
        Me.tabPatienten.Visible = False
        '
        'btnAddAuftrag
        '
        Me.btnAddAuftrag.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddAuftrag.Location = New System.Drawing.Point(124, 121)
        Me.btnAddAuftrag.Name = "btnAddAuftrag"
        Me.btnAddAuftrag.Size = New System.Drawing.Size(138, 24)
        Me.btnAddAuftrag.TabIndex = 1
        Me.btnAddAuftrag.Text = "Verordnung hinzufügen"
        Me.btnAddAuftrag.Visible = False
        '
        'btnRemovePatient
        '
        Me.btnRemovePatient.AccessibleName = "btnRemovePatient_Click"
        Me.btnRemovePatient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemovePatient.Location = New System.Drawing.Point(396, 121)
        Me.btnRemovePatient.Name = "btnRemovePatient"
        Me.btnRemovePatient.Size = New System.Drawing.Size(80, 24)
        Me.btnRemovePatient.TabIndex = 3
        Me.btnRemovePatient.Text = "&Entfernen"
        '
        'btnAddPatient
        '
        Me.btnAddPatient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddPatient.Location = New System.Drawing.Point(268, 121)
        Me.btnAddPatient.Name = "btnAddPatient"
        Me.btnAddPatient.Size = New System.Drawing.Size(122, 24)
        Me.btnAddPatient.TabIndex = 2
        Me.btnAddPatient.Text = "Patient &hinzufügen"
        '
        'grdPatient
        '
        Me.grdPatient.AcceptsEscape = False
        Me.grdPatient.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdPatient.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdPatient.AutoSizeColumns = False
        Me.grdPatient.BuiltInTextsData = resources.GetString("grdPatient.BuiltInTextsData")
        Me.grdPatient.CollapseCheckEnabled = False
        Me.grdPatient.ContextMenu = Me.menContext
        Me.grdPatient.DataMember = "ST_GRUPPE_PATIENT"
        GridEXLayout6.LayoutString = resources.GetString("GridEXLayout6.LayoutString")
        Me.grdPatient.DesignTimeLayout = GridEXLayout6
        Me.grdPatient.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdPatient.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCellOrNewRow
        Me.grdPatient.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdPatient.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdPatient.FocusStyle = Janus.Windows.GridEX.FocusStyle.Line
        Me.grdPatient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPatient.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdPatient.GroupByBoxVisible = False
        Me.grdPatient.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdPatient.IndexMember = "GRP_PAT_ID"
        Me.grdPatient.Location = New System.Drawing.Point(4, 4)
        Me.grdPatient.Name = "grdPatient"
        Me.grdPatient.RecordNavigator = True
        Me.grdPatient.Size = New System.Drawing.Size(472, 110)
        Me.grdPatient.TabIndex = 0
        Me.grdPatient.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menAddAuftrag, Me.menAddPatient, Me.menBreak, Me.menRemovePatient})
        '
        'menAddAuftrag
        '
        Me.menAddAuftrag.Index = 0
        Me.menAddAuftrag.Text = "&Verordnung hinzufügen"
        Me.menAddAuftrag.Visible = False
        '
        'menAddPatient
        '
        Me.menAddPatient.Index = 1
        Me.menAddPatient.Text = "Patient &hinzufügen"
        '
        'menBreak
        '
        Me.menBreak.Index = 2
        Me.menBreak.Text = "-"
        '
        'menRemovePatient
        '
        Me.menRemovePatient.Index = 3
        Me.menRemovePatient.Text = "&Entfernen"
        '
        'panBottom2
        '
        Me.panBottom2.Controls.Add(Me.btnForce)
        Me.panBottom2.Controls.Add(Me.btnOK)
        Me.panBottom2.Controls.Add(Me.btnCancel)
        Me.panBottom2.Controls.Add(Me.btnDelete)
        Me.panBottom2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom2.Location = New System.Drawing.Point(0, 496)
        Me.panBottom2.Name = "panBottom2"
        Me.panBottom2.Size = New System.Drawing.Size(500, 36)
        Me.panBottom2.TabIndex = 0
        Me.panBottom2.ValidateName = "Bottom"
        '
        'btnForce
        '
        Me.btnForce.Location = New System.Drawing.Point(344, 6)
        Me.btnForce.Name = "btnForce"
        Me.btnForce.Size = New System.Drawing.Size(90, 24)
        Me.btnForce.TabIndex = 4
        Me.btnForce.Text = "Neu berechnen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnOK.Location = New System.Drawing.Point(66, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(152, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(238, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(100, 24)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Serie &entfernen"
        '
        'dbcStatus
        '
        Me.dbcStatus.CommandText = "PRC_FILL_AUSWAHL"
        Me.dbcStatus.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcStatus.HasResult = False
        Me.dbcStatus.Name = "dbcStatus"
        Me.dbcStatus.Parameters.Add(Me.dbpStatusBenKurz)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusAnmZeit)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusGruppe)
        Me.dbcStatus.PrimaryKey = "AUS_WERT"
        Me.dbcStatus.TableName = "ST_AUSWAHL"
        Me.dbcStatus.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select *, SER_TEXT as SER_BETREFF from ST_SERIE where SER_ID = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.PrimaryKey = "SER_ID"
        Me.dbcLoad.TableName = "ST_SERIE"
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dtsSerie
        '
        Me.dtsSerie.IndexValue = Nothing
        Me.dtsSerie.Name = "dtsSerie"
        '
        'dbcDelete
        '
        Me.dbcDelete.CommandText = "PRC_DELETE_SERIE"
        Me.dbcDelete.CommandTimeout = 0
        Me.dbcDelete.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDelete.HasResult = False
        Me.dbcDelete.Name = "dbcDelete"
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteBenKurz)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteAnmZeit)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteId)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteAbgesetzt)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteTerminprotokoll)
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
        'dbpDeleteAbgesetzt
        '
        Me.dbpDeleteAbgesetzt.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteAbgesetzt.ParameterName = "@abgesetzt"
        '
        'dbpDeleteTerminprotokoll
        '
        Me.dbpDeleteTerminprotokoll.DbType = System.Data.DbType.Boolean
        Me.dbpDeleteTerminprotokoll.ParameterName = "@terminprotokoll"
        '
        'dbcInsertSerie
        '
        Me.dbcInsertSerie.CommandText = "PRC_INSERT_SERIE"
        Me.dbcInsertSerie.CommandTimeout = 0
        Me.dbcInsertSerie.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertSerie.HasResult = False
        Me.dbcInsertSerie.Name = "dbcInsertSerie"
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieBenKurz)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieAnmZeit)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieTyp)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieMuster)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieBeginn)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieDauer)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieEnde)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieStatus)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieHausbesuch)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieWegegeld)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieBetreff)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieText)
        Me.dbcInsertSerie.Parameters.Add(Me.dbpInsertSerieForce)
        Me.dbcInsertSerie.ShowErrors = False
        Me.dbcInsertSerie.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        Me.dbpInsertSerieBeginn.SourceVersion = System.Data.DataRowVersion.Original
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
        Me.dbpInsertSerieEnde.SourceVersion = System.Data.DataRowVersion.Original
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
        'dbcDeleteParameter
        '
        Me.dbcDeleteParameter.CommandText = "PRC_DELETE_PARAMETER"
        Me.dbcDeleteParameter.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDeleteParameter.HasResult = False
        Me.dbcDeleteParameter.Name = "dbcDeleteParameter"
        Me.dbcDeleteParameter.Parameters.Add(Me.dbpDeleteParameterBenKurz)
        Me.dbcDeleteParameter.Parameters.Add(Me.dbpDeleteParameterAnmZeit)
        Me.dbcDeleteParameter.Parameters.Add(Me.dbpDeleteParameterBereich)
        Me.dbcDeleteParameter.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'dbcInsertParameter
        '
        Me.dbcInsertParameter.CommandText = "PRC_INSERT_PARAMETER"
        Me.dbcInsertParameter.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertParameter.HasResult = False
        Me.dbcInsertParameter.Name = "dbcInsertParameter"
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterBenKurz)
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterAnmZeit)
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterBereich)
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterFolge)
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterName)
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterWert)
        Me.dbcInsertParameter.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'dbcLeistung
        '
        Me.dbcLeistung.CommandText = "PRC_FILL_SERIE_LEISTUNG"
        Me.dbcLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLeistung.HasResult = False
        Me.dbcLeistung.Name = "dbcLeistung"
        Me.dbcLeistung.Parameters.Add(Me.dbpLeistungBenKurz)
        Me.dbcLeistung.Parameters.Add(Me.dbpLeistungAnmZeit)
        Me.dbcLeistung.Parameters.Add(Me.dbpLeistungSerId)
        Me.dbcLeistung.PrimaryKey = ""
        Me.dbcLeistung.TableName = "ST_LEISTUNG"
        Me.dbcLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLeistungBenKurz
        '
        Me.dbpLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpLeistungAnmZeit
        '
        Me.dbpLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpLeistungSerId
        '
        Me.dbpLeistungSerId.DbType = System.Data.DbType.Int32
        Me.dbpLeistungSerId.ParameterName = "@ser_id"
        '
        'dtsLeistung
        '
        Me.dtsLeistung.IndexValue = Nothing
        Me.dtsLeistung.Name = "dtsLeistung"
        '
        'dbcGruppePatient
        '
        Me.dbcGruppePatient.CommandText = "PRC_FILL_GRUPPE_PATIENT_SERIE"
        Me.dbcGruppePatient.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGruppePatient.HasResult = False
        Me.dbcGruppePatient.Name = "dbcGruppePatient"
        Me.dbcGruppePatient.Parameters.Add(Me.dbpGruppePatientBenKurz)
        Me.dbcGruppePatient.Parameters.Add(Me.dbpGruppePatientAnmZeit)
        Me.dbcGruppePatient.Parameters.Add(Me.dbpGruppePatientGruId)
        Me.dbcGruppePatient.Parameters.Add(Me.dbpGruppePatientSerId)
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
        'dbpGruppePatientGruId
        '
        Me.dbpGruppePatientGruId.DbType = System.Data.DbType.Int32
        Me.dbpGruppePatientGruId.ParameterName = "@gru_id"
        '
        'dbpGruppePatientSerId
        '
        Me.dbpGruppePatientSerId.DbType = System.Data.DbType.Int32
        Me.dbpGruppePatientSerId.ParameterName = "@ser_id"
        '
        'dtsGruppePatient
        '
        Me.dtsGruppePatient.IndexValue = Nothing
        Me.dtsGruppePatient.Name = "dtsGruppePatient"
        '
        'dbcPatient
        '
        Me.dbcPatient.CommandText = "select * from ST_PATIENT_MANDANT inner join ST_PATIENT on PAT_ID = PMA_PAT_ID inn" & _
            "er join ST_MANDANT on MAN_ID = PMA_MAN_ID where PAT_ID = ? and MAN_IK = ?"
        Me.dbcPatient.Name = "dbcPatient"
        Me.dbcPatient.Parameters.Add(Me.dbpPatientId)
        Me.dbcPatient.Parameters.Add(Me.dbpPatientIk)
        Me.dbcPatient.PrimaryKey = "PAT_ID"
        Me.dbcPatient.TableName = "ST_PATIENT"
        Me.dbcPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpPatientId
        '
        Me.dbpPatientId.DbType = System.Data.DbType.Int32
        Me.dbpPatientId.ParameterName = "@id"
        '
        'dbpPatientIk
        '
        Me.dbpPatientIk.ParameterName = "@ik"
        '
        'dtsPatient
        '
        Me.dtsPatient.IndexValue = Nothing
        Me.dtsPatient.Name = "dtsPatient"
        '
        'dbcAuftrag
        '
        Me.dbcAuftrag.CommandText = "select * from ST_AUFTRAG left join ST_PATIENT on PAT_ID = AUF_PAT_ID where AUF_ID" & _
            " = ?"
        Me.dbcAuftrag.Name = "dbcAuftrag"
        Me.dbcAuftrag.Parameters.Add(Me.dbpAuftragId)
        Me.dbcAuftrag.PrimaryKey = "AUF_ID"
        Me.dbcAuftrag.TableName = "ST_AUFTRAG"
        Me.dbcAuftrag.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpAuftragId
        '
        Me.dbpAuftragId.DbType = System.Data.DbType.Int32
        Me.dbpAuftragId.ParameterName = "@id"
        '
        'dtsAuftrag
        '
        Me.dtsAuftrag.IndexValue = Nothing
        Me.dtsAuftrag.Name = "dtsAuftrag"
        '
        'dbcCheckAuftragGruppe
        '
        Me.dbcCheckAuftragGruppe.CommandText = "PRC_CHECK_AUFTRAG_GRUPPE"
        Me.dbcCheckAuftragGruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheckAuftragGruppe.HasResult = False
        Me.dbcCheckAuftragGruppe.Name = "dbcCheckAuftragGruppe"
        Me.dbcCheckAuftragGruppe.Parameters.Add(Me.dbpCheckAuftragGruppeBenKurz)
        Me.dbcCheckAuftragGruppe.Parameters.Add(Me.dbpCheckAuftragGruppeAnmZeit)
        Me.dbcCheckAuftragGruppe.Parameters.Add(Me.dbpCheckAuftragGruppeAufId)
        Me.dbcCheckAuftragGruppe.Parameters.Add(Me.dbpCheckAuftragGruppeLeiId)
        Me.dbcCheckAuftragGruppe.Parameters.Add(Me.dbpCheckAuftragGruppeHausbesuch)
        Me.dbcCheckAuftragGruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        '
        'dtsBesprechung
        '
        Me.dtsBesprechung.IndexValue = Nothing
        Me.dtsBesprechung.Name = "dtsBesprechung"
        '
        'dbcBesprechung
        '
        Me.dbcBesprechung.CommandText = "PRC_FILL_SERIE_BESPRECHUNG"
        Me.dbcBesprechung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcBesprechung.HasResult = False
        Me.dbcBesprechung.Name = "dbcBesprechung"
        Me.dbcBesprechung.Parameters.Add(Me.dbpBesprechungBenKurz)
        Me.dbcBesprechung.Parameters.Add(Me.dbpBesprechungAnmZeit)
        Me.dbcBesprechung.Parameters.Add(Me.dbpBesprechungDeleted)
        Me.dbcBesprechung.Parameters.Add(Me.dbpBesprechungSerId)
        Me.dbcBesprechung.PrimaryKey = "SER_ID"
        Me.dbcBesprechung.TableName = "ST_SERIE"
        Me.dbcBesprechung.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'dbpBesprechungDeleted
        '
        Me.dbpBesprechungDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpBesprechungDeleted.ParameterName = "@deleted"
        Me.dbpBesprechungDeleted.Value = "False"
        '
        'dbpBesprechungSerId
        '
        Me.dbpBesprechungSerId.DbType = System.Data.DbType.Int32
        Me.dbpBesprechungSerId.ParameterName = "@ser_id"
        '
        'dbcUpdateSerieText
        '
        Me.dbcUpdateSerieText.CommandText = "PRC_UPDATE_SERIE_TEXT"
        Me.dbcUpdateSerieText.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateSerieText.Name = "dbcUpdateSerieText"
        Me.dbcUpdateSerieText.Parameters.Add(Me.dbpUpdateSerieTextBenKurz)
        Me.dbcUpdateSerieText.Parameters.Add(Me.dbpUpdateSerieKurzAnmZeit)
        Me.dbcUpdateSerieText.Parameters.Add(Me.dbpUpdateSerieTextId)
        Me.dbcUpdateSerieText.Parameters.Add(Me.dbpUpdateSerieTextText)
        Me.dbcUpdateSerieText.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateSerieTextText
        '
        Me.dbpUpdateSerieTextText.ParameterName = "@text"
        '
        'dbpUpdateSerieTextId
        '
        Me.dbpUpdateSerieTextId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateSerieTextId.ParameterName = "@id"
        '
        'dbcGetSerieNTermin
        '
        Me.dbcGetSerieNTermin.CommandText = "set datefirst 1; select dbo.UDF_GET_SERIE_NTERMIN(?, ?)"
        Me.dbcGetSerieNTermin.Name = "dbcGetSerieNTermin"
        Me.dbcGetSerieNTermin.Parameters.Add(Me.dbpGetSerieNTerminId)
        Me.dbcGetSerieNTermin.Parameters.Add(Me.dbpGetSerieNTerminAnzahl)
        Me.dbcGetSerieNTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGetSerieNTerminId
        '
        Me.dbpGetSerieNTerminId.DbType = System.Data.DbType.Int32
        Me.dbpGetSerieNTerminId.ParameterName = "@id"
        '
        'dbpGetSerieNTerminAnzahl
        '
        Me.dbpGetSerieNTerminAnzahl.DbType = System.Data.DbType.Int32
        Me.dbpGetSerieNTerminAnzahl.ParameterName = "@anzahl"
        '
        'dbcGetSerieLastTermin
        '
        Me.dbcGetSerieLastTermin.CommandText = "set datefirst 1; select dbo.UDF_GET_SERIE_LAST_TERMIN (?, ?)"
        Me.dbcGetSerieLastTermin.Name = "dbcGetSerieLastTermin"
        Me.dbcGetSerieLastTermin.Parameters.Add(Me.dbpGetSerieLastTerminId)
        Me.dbcGetSerieLastTermin.Parameters.Add(Me.dbpGetSerieLastTerminDeleted)
        Me.dbcGetSerieLastTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGetSerieLastTerminId
        '
        Me.dbpGetSerieLastTerminId.DbType = System.Data.DbType.Int32
        Me.dbpGetSerieLastTerminId.ParameterName = "@id"
        '
        'dbpGetSerieLastTerminDeleted
        '
        Me.dbpGetSerieLastTerminDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpGetSerieLastTerminDeleted.ParameterName = "@deleted"
        '
        'dbcInsertSerieDefinition
        '
        Me.dbcInsertSerieDefinition.CommandText = "PRC_INSERT_SERIE_DEFINITION"
        Me.dbcInsertSerieDefinition.CommandTimeout = 0
        Me.dbcInsertSerieDefinition.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertSerieDefinition.HasResult = False
        Me.dbcInsertSerieDefinition.Name = "dbcInsertSerieDefinition"
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionBenKurz)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionAnmZeit)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionTyp)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionMuster)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionFarbe)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionBeginn)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionDauer)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionEnde)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionStatus)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionHausbesuch)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionWegegeld)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionBetreff)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionText)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionForce)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionSms)
        Me.dbcInsertSerieDefinition.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertSerieDefinitionBenKurz
        '
        Me.dbpInsertSerieDefinitionBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertSerieDefinitionAnmZeit
        '
        Me.dbpInsertSerieDefinitionAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieDefinitionAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertSerieDefinitionTyp
        '
        Me.dbpInsertSerieDefinitionTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieDefinitionTyp.ParameterName = "@typ"
        '
        'dbpInsertSerieDefinitionMuster
        '
        Me.dbpInsertSerieDefinitionMuster.ParameterName = "@muster"
        '
        'dbpInsertSerieDefinitionFarbe
        '
        Me.dbpInsertSerieDefinitionFarbe.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieDefinitionFarbe.ParameterName = "@farbe"
        '
        'dbpInsertSerieDefinitionBeginn
        '
        Me.dbpInsertSerieDefinitionBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieDefinitionBeginn.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertSerieDefinitionBeginn.ParameterName = "@beginn"
        '
        'dbpInsertSerieDefinitionDauer
        '
        Me.dbpInsertSerieDefinitionDauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieDefinitionDauer.ParameterName = "@dauer"
        '
        'dbpInsertSerieDefinitionEnde
        '
        Me.dbpInsertSerieDefinitionEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieDefinitionEnde.ParameterName = "@ende"
        '
        'dbpInsertSerieDefinitionStatus
        '
        Me.dbpInsertSerieDefinitionStatus.ParameterName = "@status"
        '
        'dbpInsertSerieDefinitionHausbesuch
        '
        Me.dbpInsertSerieDefinitionHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpInsertSerieDefinitionHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpInsertSerieDefinitionWegegeld
        '
        Me.dbpInsertSerieDefinitionWegegeld.DbType = System.Data.DbType.Boolean
        Me.dbpInsertSerieDefinitionWegegeld.ParameterName = "@wegegeld"
        '
        'dbpInsertSerieDefinitionBetreff
        '
        Me.dbpInsertSerieDefinitionBetreff.ParameterName = "@betreff"
        '
        'dbpInsertSerieDefinitionText
        '
        Me.dbpInsertSerieDefinitionText.ParameterName = "@text"
        '
        'dbpInsertSerieDefinitionForce
        '
        Me.dbpInsertSerieDefinitionForce.DbType = System.Data.DbType.Boolean
        Me.dbpInsertSerieDefinitionForce.ParameterName = "@force"
        '
        'dbpInsertSerieDefinitionSms
        '
        Me.dbpInsertSerieDefinitionSms.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieDefinitionSms.ParameterName = "@sms"
        '
        'dbcRestore
        '
        Me.dbcRestore.CommandText = "PRC_RESTORE_SERIE"
        Me.dbcRestore.CommandTimeout = 0
        Me.dbcRestore.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcRestore.HasResult = False
        Me.dbcRestore.Name = "dbcRestore"
        Me.dbcRestore.Parameters.Add(Me.dbpRestoreBenKurz)
        Me.dbcRestore.Parameters.Add(Me.dbpRestoreAnmZeit)
        Me.dbcRestore.Parameters.Add(Me.dbpRestoreId)
        Me.dbcRestore.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpRestoreBenKurz
        '
        Me.dbpRestoreBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpRestoreAnmZeit
        '
        Me.dbpRestoreAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpRestoreAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpRestoreId
        '
        Me.dbpRestoreId.DbType = System.Data.DbType.Int32
        Me.dbpRestoreId.ParameterName = "@id"
        '
        'dbcUpdateSerieRessource
        '
        Me.dbcUpdateSerieRessource.CommandText = "PRC_UPDATE_TERMIN_SERIE_RESSOURCE"
        Me.dbcUpdateSerieRessource.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateSerieRessource.Name = "dbcUpdateSerieRessource"
        Me.dbcUpdateSerieRessource.Parameters.Add(Me.dbpUpdateSerieRessourceSerId)
        Me.dbcUpdateSerieRessource.Parameters.Add(Me.dbpUpdateSerieRessourceBeginn)
        Me.dbcUpdateSerieRessource.Parameters.Add(Me.dbpUpdateSerieRessourceMitId)
        Me.dbcUpdateSerieRessource.Parameters.Add(Me.dbpUpdateSerieRessourceRauId)
        Me.dbcUpdateSerieRessource.Parameters.Add(Me.dbpUpdateSerieRessourceGerId)
        Me.dbcUpdateSerieRessource.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateSerieRessourceSerId
        '
        Me.dbpUpdateSerieRessourceSerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateSerieRessourceSerId.ParameterName = "@serId"
        '
        'dbpUpdateSerieRessourceBeginn
        '
        Me.dbpUpdateSerieRessourceBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateSerieRessourceBeginn.ParameterName = "@beginn"
        '
        'dbpUpdateSerieRessourceMitId
        '
        Me.dbpUpdateSerieRessourceMitId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateSerieRessourceMitId.ParameterName = "@serMitId"
        '
        'dbpUpdateSerieRessourceRauId
        '
        Me.dbpUpdateSerieRessourceRauId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateSerieRessourceRauId.ParameterName = "@serRauId"
        '
        'dbpUpdateSerieRessourceGerId
        '
        Me.dbpUpdateSerieRessourceGerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateSerieRessourceGerId.ParameterName = "@serGerId"
        '
        'setWegezeit
        '
        Me.setWegezeit.DefaultValue = "10"
        Me.setWegezeit.Group = "Global"
        Me.setWegezeit.SettingName = "Wegezeit"
        '
        'dbpUpdateSerieTextBenKurz
        '
        Me.dbpUpdateSerieTextBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateSerieKurzAnmZeit
        '
        Me.dbpUpdateSerieKurzAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateSerieKurzAnmZeit.ParameterName = "@anm_zeit"
        '
        'SerieDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(500, 532)
        Me.Controls.Add(Me.panBottom2)
        Me.Controls.Add(Me.panData)
        Me.Controls.Add(Me.panBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(508, 559)
        Me.Name = "SerieDialog"
        Me.Text = "Terminserie"
        Me.panData.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.tabBottom.ResumeLayout(False)
        Me.tabLeistungen.ResumeLayout(False)
        Me.panLeistungen.ResumeLayout(False)
        CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRessourcen.ResumeLayout(False)
        Me.panRessourcenRight.ResumeLayout(False)
        Me.panRessourcenLeft.ResumeLayout(False)
        Me.tabBesprechung.ResumeLayout(False)
        CType(Me.grdBesprechung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabText.ResumeLayout(False)
        Me.tabText.PerformLayout()
        Me.tabPatienten.ResumeLayout(False)
        CType(Me.grdPatient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBottom2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
