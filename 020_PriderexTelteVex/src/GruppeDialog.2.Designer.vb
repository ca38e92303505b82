Partial Public Class GruppeDialog
  Inherits Priderex.Control.DialogBase

  ' Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  ' Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GruppeDialog))
    Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Me.panRight = New Priderex.Control.PanelBase
    Me.numWarteliste = New Priderex.Control.IntegerUpDownBase
    Me.chkMaximum = New Priderex.Control.CheckBoxBase
    Me.numMaximum = New Priderex.Control.IntegerUpDownBase
    Me.chkMinimum = New Priderex.Control.CheckBoxBase
    Me.numMinimum = New Priderex.Control.IntegerUpDownBase
    Me.txtText = New Priderex.Control.TextBoxBase
    Me.txtName = New Priderex.Control.TextBoxBase
    Me.tabGruppe = New System.Windows.Forms.TabControl
    Me.tabPatienten = New System.Windows.Forms.TabPage
    Me.btnRemovePatient = New System.Windows.Forms.Button
    Me.btnAddPatient = New System.Windows.Forms.Button
    Me.grdPatient = New Priderex.Control.GridExBase
    Me.menContext = New System.Windows.Forms.ContextMenu
    Me.menAddPatient = New System.Windows.Forms.MenuItem
    Me.menBreak = New System.Windows.Forms.MenuItem
    Me.menRemovePatient = New System.Windows.Forms.MenuItem
    Me.tabLeistungen = New System.Windows.Forms.TabPage
    Me.panLeistungenBottom = New System.Windows.Forms.Panel
    Me.btnAddLeistungsgruppe = New System.Windows.Forms.Button
    Me.btnRemoveLeistung = New System.Windows.Forms.Button
    Me.btnAddLeistung = New System.Windows.Forms.Button
    Me.panLeistungen = New System.Windows.Forms.Panel
    Me.grdLeistung = New Priderex.Control.GridExBase
    Me.menContext2 = New System.Windows.Forms.ContextMenu
    Me.menAddLeistungsgruppe = New System.Windows.Forms.MenuItem
    Me.menAddLeistung = New System.Windows.Forms.MenuItem
    Me.MenuItem1 = New System.Windows.Forms.MenuItem
    Me.menRemoveLeistung = New System.Windows.Forms.MenuItem
    Me.btnDown = New System.Windows.Forms.Button
    Me.btnUp = New System.Windows.Forms.Button
    Me.tabTermine = New System.Windows.Forms.TabPage
    Me.grdTermin = New Priderex.Control.GridExBase
    Me.panLeft = New System.Windows.Forms.Panel
    Me.lblWarteliste = New System.Windows.Forms.Label
    Me.lblMaximum = New System.Windows.Forms.Label
    Me.lblMinimum = New System.Windows.Forms.Label
    Me.lblText = New System.Windows.Forms.Label
    Me.lblName = New System.Windows.Forms.Label
    Me.btnAdd = New System.Windows.Forms.Button
    Me.panData = New Priderex.Control.PanelBase
    Me.panBottom = New Priderex.Control.PanelBase
    Me.panTop = New Priderex.Control.PanelBase
    Me.dbcLoad = New Priderex.Common.DbCommand
    Me.dbpLoadId = New Priderex.Common.DbParameter
    Me.dtsGruppe = New Priderex.Common.DbDataSet
    Me.dbcGruppePatient = New Priderex.Common.DbCommand
    Me.dbpGruppePatientBenKurz = New Priderex.Common.DbParameter
    Me.dbpGruppePatientAnmZeit = New Priderex.Common.DbParameter
    Me.dbpGruppePatientPatId = New Priderex.Common.DbParameter
    Me.dbpGruppePatientGruId = New Priderex.Common.DbParameter
    Me.dtsGruppePatient = New Priderex.Common.DbDataSet
    Me.dbcTermin = New Priderex.Common.DbCommand
    Me.dbpTerminBenKurz = New Priderex.Common.DbParameter
    Me.dbpTerminAnmZeit = New Priderex.Common.DbParameter
    Me.dbpTerminDeleted = New Priderex.Common.DbParameter
    Me.dbpTerminGruId = New Priderex.Common.DbParameter
    Me.dtsTermin = New Priderex.Common.DbDataSet
    Me.dbcPatient = New Priderex.Common.DbCommand
    Me.dbpPatientId = New Priderex.Common.DbParameter
    Me.dbpPatientIk = New Priderex.Common.DbParameter
    Me.dtsPatient = New Priderex.Common.DbDataSet
    Me.dbcUpdate = New Priderex.Common.DbCommand
    Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter
    Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter
    Me.dbpUpdateId = New Priderex.Common.DbParameter
    Me.dbpUpdateName = New Priderex.Common.DbParameter
    Me.dbpUpdateMinimum = New Priderex.Common.DbParameter
    Me.dbpUpdateMaximum = New Priderex.Common.DbParameter
    Me.dbpUpdateWarteliste = New Priderex.Common.DbParameter
    Me.dbpUpdateText = New Priderex.Common.DbParameter
    Me.dbcDelete = New Priderex.Common.DbCommand
    Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter
    Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter
    Me.dbpDeleteTableName = New Priderex.Common.DbParameter
    Me.dbpDeletePrefix = New Priderex.Common.DbParameter
    Me.dbpDeleteId = New Priderex.Common.DbParameter
    Me.dbcInsert = New Priderex.Common.DbCommand
    Me.dbpInsertBenKurz = New Priderex.Common.DbParameter
    Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter
    Me.dbpInsertName = New Priderex.Common.DbParameter
    Me.dbpInsertMinimum = New Priderex.Common.DbParameter
    Me.dbpInsertMaximum = New Priderex.Common.DbParameter
    Me.dbpInsertWarteliste = New Priderex.Common.DbParameter
    Me.dbpInsertText = New Priderex.Common.DbParameter
    Me.dbcInsertPatient = New Priderex.Common.DbCommand
    Me.dbpInsertPatientBenKurz = New Priderex.Common.DbParameter
    Me.dbpInsertPatientAnmZeit = New Priderex.Common.DbParameter
    Me.dbpInsertPatientGruId = New Priderex.Common.DbParameter
    Me.dbpInsertPatientPatId = New Priderex.Common.DbParameter
    Me.dbpInsertPatientBeginn = New Priderex.Common.DbParameter
    Me.dbpInsertPatientEnde = New Priderex.Common.DbParameter
    Me.dbpInsertPatientAnzahl = New Priderex.Common.DbParameter
    Me.dbpInsertPatientIk = New Priderex.Common.DbParameter
    Me.dbcCheck = New Priderex.Common.DbCommand
    Me.dbpCheckBenKurz = New Priderex.Common.DbParameter
    Me.dbpCheckAnmZeit = New Priderex.Common.DbParameter
    Me.dbpCheckId = New Priderex.Common.DbParameter
    Me.dbcClear = New Priderex.Common.DbCommand
    Me.dbpClearBenKurz = New Priderex.Common.DbParameter
    Me.dbpClearAnmZeit = New Priderex.Common.DbParameter
    Me.dbpClearId = New Priderex.Common.DbParameter
    Me.dbcCheckGruppeTermin = New Priderex.Common.DbCommand
    Me.dbpCheckGruppeTerminBenKurz = New Priderex.Common.DbParameter
    Me.dbpCheckGruppeTerminAnmZeit = New Priderex.Common.DbParameter
    Me.dbpCheckGruppeTerminGruId = New Priderex.Common.DbParameter
    Me.dbpCheckGruppeTerminPatId = New Priderex.Common.DbParameter
    Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting
    Me.dbcUpdateGruppeTermin = New Priderex.Common.DbCommand
    Me.dbpUpdateGruppeTerminBenKurz = New Priderex.Common.DbParameter
    Me.dbpUpdateGruppeTerminAnmZeit = New Priderex.Common.DbParameter
    Me.dbpUpdateGruppeTerminId = New Priderex.Common.DbParameter
    Me.dbcGruppeLeistung = New Priderex.Common.DbCommand
    Me.dbpGruppeLeistungBenKurz = New Priderex.Common.DbParameter
    Me.dbpGruppeLeistungAnmZeit = New Priderex.Common.DbParameter
    Me.dbpGruppeLeistungGruId = New Priderex.Common.DbParameter
    Me.dtsGruppeLeistung = New Priderex.Common.DbDataSet
    Me.dtsLeistung = New Priderex.Common.DbDataSet
    Me.dbcLeistung = New Priderex.Common.DbCommand
    Me.dbpLeistungId = New Priderex.Common.DbParameter
    Me.dbcCheckGruppeLeistung = New Priderex.Common.DbCommand
    Me.dbpCheckGruppeLeistungBenKurz = New Priderex.Common.DbParameter
    Me.dbpCheckGruppeLeistungAnmZeit = New Priderex.Common.DbParameter
    Me.dbpCheckGruppeLeistungGruId = New Priderex.Common.DbParameter
    Me.dbpCheckGruppeLeistungLeiId = New Priderex.Common.DbParameter
    Me.dtsLeistungsgruppe = New Priderex.Common.DbDataSet
    Me.dbcLeistungsgruppe = New Priderex.Common.DbCommand
    Me.dbpLeistungsgruppeId = New Priderex.Common.DbParameter
    Me.dbcLeistungsgruppeLeistung = New Priderex.Common.DbCommand
    Me.dbpLeistungsgruppeLeistungBenKurz = New Priderex.Common.DbParameter
    Me.dbpLeistungsgruppeLeistungAnmZeit = New Priderex.Common.DbParameter
    Me.dbpLeistungsgruppeLeistungLgrId = New Priderex.Common.DbParameter
    Me.dtsLeistungsgruppeLeistung = New Priderex.Common.DbDataSet
    Me.dbcInsertLeistung = New Priderex.Common.DbCommand
    Me.dbpInsertLeistungBenKurz = New Priderex.Common.DbParameter
    Me.dbpInsertLeistungAnmZeit = New Priderex.Common.DbParameter
    Me.dbpInsertLeistungGruId = New Priderex.Common.DbParameter
    Me.dbpInsertLeistungTyp = New Priderex.Common.DbParameter
    Me.dbpInsertLeistungRefId = New Priderex.Common.DbParameter
    Me.dbpInsertLeistungFolge = New Priderex.Common.DbParameter
    Me.dbpInsertLeistungDauer = New Priderex.Common.DbParameter
    Me.dbpInsertLeistungLgrId = New Priderex.Common.DbParameter
    Me.dbcDeleteTerminPatient = New Priderex.Common.DbCommand
    Me.dbpDeleteTerminPatientBenKurz = New Priderex.Common.DbParameter
    Me.dbpDeleteTerminPatientAnmZeit = New Priderex.Common.DbParameter
    Me.dbpDeleteTerminPatientGruId = New Priderex.Common.DbParameter
    Me.dbpDeleteTerminPatientPatId = New Priderex.Common.DbParameter
    Me.dbcInsertTerminPatient = New Priderex.Common.DbCommand
    Me.dbpInsertTerminPatientBenKurz = New Priderex.Common.DbParameter
    Me.dbpInsertTerminPatientAnmZeit = New Priderex.Common.DbParameter
    Me.dbpInsertTerminPatientGruId = New Priderex.Common.DbParameter
    Me.dbpInsertTerminPatientPatId = New Priderex.Common.DbParameter
    Me.dbpInsertTerminPatientBeginn = New Priderex.Common.DbParameter
    Me.dbpInsertTerminPatientEnde = New Priderex.Common.DbParameter
    Me.dbpInsertTerminPatientAnzahl = New Priderex.Common.DbParameter
    Me.dbpInsertTerminPatientManId = New Priderex.Common.DbParameter
    Me.dbcCountTermine = New Priderex.Common.DbCommand
    Me.dbpCountTermineGruId = New Priderex.Common.DbParameter
    Me.dbpCountTerminePatId = New Priderex.Common.DbParameter
    Me.panRight.SuspendLayout()
    Me.tabGruppe.SuspendLayout()
    Me.tabPatienten.SuspendLayout()
    CType(Me.grdPatient, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabLeistungen.SuspendLayout()
    Me.panLeistungenBottom.SuspendLayout()
    Me.panLeistungen.SuspendLayout()
    CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabTermine.SuspendLayout()
    CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.panLeft.SuspendLayout()
    Me.panData.SuspendLayout()
    Me.panBottom.SuspendLayout()
    Me.panTop.SuspendLayout()
    Me.SuspendLayout()
    '
    'barCommand
    '
    Me.barCommand.Size = New System.Drawing.Size(665, 26)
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
    'panRight
    '
    Me.panRight.Controls.Add(Me.numWarteliste)
    Me.panRight.Controls.Add(Me.chkMaximum)
    Me.panRight.Controls.Add(Me.numMaximum)
    Me.panRight.Controls.Add(Me.chkMinimum)
    Me.panRight.Controls.Add(Me.numMinimum)
    Me.panRight.Controls.Add(Me.txtText)
    Me.panRight.Controls.Add(Me.txtName)
    Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panRight.Location = New System.Drawing.Point(120, 0)
    Me.panRight.Name = "panRight"
    Me.panRight.Size = New System.Drawing.Size(545, 176)
    Me.panRight.TabIndex = 1
    Me.panRight.ValidateName = "AllgemeinRight"
    '
    'numWarteliste
    '
    Me.numWarteliste.AutoScrollMargin = New System.Drawing.Size(0, 0)
    Me.numWarteliste.AutoScrollMinSize = New System.Drawing.Size(0, 0)
    Me.numWarteliste.Location = New System.Drawing.Point(10, 140)
    Me.numWarteliste.Maximum = 999
    Me.numWarteliste.Name = "numWarteliste"
    Me.numWarteliste.Size = New System.Drawing.Size(60, 20)
    Me.numWarteliste.TabIndex = 6
    Me.numWarteliste.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
    Me.numWarteliste.ValidateName = "Warteliste"
    '
    'chkMaximum
    '
    Me.chkMaximum.Checked = True
    Me.chkMaximum.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkMaximum.Location = New System.Drawing.Point(80, 113)
    Me.chkMaximum.Name = "chkMaximum"
    Me.chkMaximum.Size = New System.Drawing.Size(80, 16)
    Me.chkMaximum.TabIndex = 5
    Me.chkMaximum.Text = "unbegrenzt"
    '
    'numMaximum
    '
    Me.numMaximum.AutoScrollMargin = New System.Drawing.Size(0, 0)
    Me.numMaximum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
    Me.numMaximum.Location = New System.Drawing.Point(10, 110)
    Me.numMaximum.Maximum = 999
    Me.numMaximum.Minimum = 1
    Me.numMaximum.Name = "numMaximum"
    Me.numMaximum.Size = New System.Drawing.Size(60, 20)
    Me.numMaximum.TabIndex = 4
    Me.numMaximum.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
    Me.numMaximum.ValidateName = "Maximum"
    Me.numMaximum.Value = 1
    '
    'chkMinimum
    '
    Me.chkMinimum.Checked = True
    Me.chkMinimum.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkMinimum.Location = New System.Drawing.Point(80, 83)
    Me.chkMinimum.Name = "chkMinimum"
    Me.chkMinimum.Size = New System.Drawing.Size(80, 16)
    Me.chkMinimum.TabIndex = 3
    Me.chkMinimum.Text = "nicht prüfen"
    '
    'numMinimum
    '
    Me.numMinimum.AutoScrollMargin = New System.Drawing.Size(0, 0)
    Me.numMinimum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
    Me.numMinimum.Location = New System.Drawing.Point(10, 80)
    Me.numMinimum.Maximum = 999
    Me.numMinimum.Minimum = 1
    Me.numMinimum.Name = "numMinimum"
    Me.numMinimum.Size = New System.Drawing.Size(60, 20)
    Me.numMinimum.TabIndex = 2
    Me.numMinimum.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
    Me.numMinimum.ValidateName = "Minimum"
    Me.numMinimum.Value = 1
    '
    'txtText
    '
    Me.txtText.Location = New System.Drawing.Point(10, 36)
    Me.txtText.MaxLength = 1000
    Me.txtText.Multiline = True
    Me.txtText.Name = "txtText"
    Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtText.Size = New System.Drawing.Size(300, 34)
    Me.txtText.TabIndex = 1
    Me.txtText.ValidateName = "Text"
    '
    'txtName
    '
    Me.txtName.BackColor = System.Drawing.SystemColors.Info
    Me.txtName.Location = New System.Drawing.Point(10, 6)
    Me.txtName.MaxLength = 100
    Me.txtName.Name = "txtName"
    Me.txtName.Required = True
    Me.txtName.Size = New System.Drawing.Size(300, 20)
    Me.txtName.TabIndex = 0
    Me.txtName.ValidateName = "Name"
    '
    'tabGruppe
    '
    Me.tabGruppe.Controls.Add(Me.tabPatienten)
    Me.tabGruppe.Controls.Add(Me.tabLeistungen)
    Me.tabGruppe.Controls.Add(Me.tabTermine)
    Me.tabGruppe.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tabGruppe.Location = New System.Drawing.Point(0, 0)
    Me.tabGruppe.Name = "tabGruppe"
    Me.tabGruppe.SelectedIndex = 0
    Me.tabGruppe.Size = New System.Drawing.Size(665, 231)
    Me.tabGruppe.TabIndex = 0
    '
    'tabPatienten
    '
    Me.tabPatienten.Controls.Add(Me.btnRemovePatient)
    Me.tabPatienten.Controls.Add(Me.btnAddPatient)
    Me.tabPatienten.Controls.Add(Me.grdPatient)
    Me.tabPatienten.Location = New System.Drawing.Point(4, 22)
    Me.tabPatienten.Name = "tabPatienten"
    Me.tabPatienten.Size = New System.Drawing.Size(657, 205)
    Me.tabPatienten.TabIndex = 0
    Me.tabPatienten.Text = "Patienten"
    '
    'btnRemovePatient
    '
    Me.btnRemovePatient.AccessibleName = "btnRemovePatient_Click"
    Me.btnRemovePatient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnRemovePatient.Location = New System.Drawing.Point(571, 173)
    Me.btnRemovePatient.Name = "btnRemovePatient"
    Me.btnRemovePatient.Size = New System.Drawing.Size(80, 24)
    Me.btnRemovePatient.TabIndex = 2
    Me.btnRemovePatient.Text = "&Entfernen"
    '
    'btnAddPatient
    '
    Me.btnAddPatient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAddPatient.Location = New System.Drawing.Point(443, 173)
    Me.btnAddPatient.Name = "btnAddPatient"
    Me.btnAddPatient.Size = New System.Drawing.Size(120, 24)
    Me.btnAddPatient.TabIndex = 1
    Me.btnAddPatient.Text = "Patient &hinzufügen"
    '
    'grdPatient
    '
    Me.grdPatient.AcceptsEscape = False
    Me.grdPatient.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
    Me.grdPatient.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdPatient.AutoSizeColumns = False
    Me.grdPatient.BuiltInTextsData = resources.GetString("grdPatient.BuiltInTextsData")
    Me.grdPatient.CollapseCheckEnabled = False
    Me.grdPatient.ContextMenu = Me.menContext
    Me.grdPatient.DataMember = "ST_GRUPPE_PATIENT"
    GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
    Me.grdPatient.DesignTimeLayout = GridEXLayout1
    Me.grdPatient.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.grdPatient.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
    Me.grdPatient.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
    Me.grdPatient.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
    Me.grdPatient.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
    Me.grdPatient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.grdPatient.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
    Me.grdPatient.GroupByBoxVisible = False
    Me.grdPatient.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
    Me.grdPatient.IndexMember = "GRP_PAT_ID"
    Me.grdPatient.Location = New System.Drawing.Point(4, 4)
    Me.grdPatient.Name = "grdPatient"
    Me.grdPatient.RecordNavigator = True
    Me.grdPatient.Size = New System.Drawing.Size(647, 160)
    Me.grdPatient.TabIndex = 0
    Me.grdPatient.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
    '
    'menContext
    '
    Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menAddPatient, Me.menBreak, Me.menRemovePatient})
    '
    'menAddPatient
    '
    Me.menAddPatient.Index = 0
    Me.menAddPatient.Text = "Patient &hinzufügen"
    '
    'menBreak
    '
    Me.menBreak.Index = 1
    Me.menBreak.Text = "-"
    '
    'menRemovePatient
    '
    Me.menRemovePatient.Index = 2
    Me.menRemovePatient.Text = "&Entfernen"
    '
    'tabLeistungen
    '
    Me.tabLeistungen.Controls.Add(Me.panLeistungenBottom)
    Me.tabLeistungen.Controls.Add(Me.panLeistungen)
    Me.tabLeistungen.Location = New System.Drawing.Point(4, 22)
    Me.tabLeistungen.Name = "tabLeistungen"
    Me.tabLeistungen.Size = New System.Drawing.Size(657, 205)
    Me.tabLeistungen.TabIndex = 1
    Me.tabLeistungen.Text = "Leistungen"
    '
    'panLeistungenBottom
    '
    Me.panLeistungenBottom.Controls.Add(Me.btnAddLeistungsgruppe)
    Me.panLeistungenBottom.Controls.Add(Me.btnRemoveLeistung)
    Me.panLeistungenBottom.Controls.Add(Me.btnAddLeistung)
    Me.panLeistungenBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.panLeistungenBottom.Location = New System.Drawing.Point(0, 169)
    Me.panLeistungenBottom.Name = "panLeistungenBottom"
    Me.panLeistungenBottom.Size = New System.Drawing.Size(657, 36)
    Me.panLeistungenBottom.TabIndex = 1
    '
    'btnAddLeistungsgruppe
    '
    Me.btnAddLeistungsgruppe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAddLeistungsgruppe.Location = New System.Drawing.Point(247, 4)
    Me.btnAddLeistungsgruppe.Name = "btnAddLeistungsgruppe"
    Me.btnAddLeistungsgruppe.Size = New System.Drawing.Size(162, 24)
    Me.btnAddLeistungsgruppe.TabIndex = 0
    Me.btnAddLeistungsgruppe.Text = "Leistungs&gruppe hinzufügen"
    '
    'btnRemoveLeistung
    '
    Me.btnRemoveLeistung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnRemoveLeistung.Location = New System.Drawing.Point(543, 4)
    Me.btnRemoveLeistung.Name = "btnRemoveLeistung"
    Me.btnRemoveLeistung.Size = New System.Drawing.Size(80, 24)
    Me.btnRemoveLeistung.TabIndex = 2
    Me.btnRemoveLeistung.Text = "&Entfernen"
    '
    'btnAddLeistung
    '
    Me.btnAddLeistung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAddLeistung.Location = New System.Drawing.Point(415, 4)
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
    Me.panLeistungen.Size = New System.Drawing.Size(657, 205)
    Me.panLeistungen.TabIndex = 0
    '
    'grdLeistung
    '
    Me.grdLeistung.AcceptsEscape = False
    Me.grdLeistung.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
    Me.grdLeistung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdLeistung.AutoSizeColumns = False
    Me.grdLeistung.BuiltInTextsData = resources.GetString("grdLeistung.BuiltInTextsData")
    Me.grdLeistung.CollapseCheckEnabled = False
    Me.grdLeistung.ContextMenu = Me.menContext2
    Me.grdLeistung.DataMember = "ST_GRUPPE_LEISTUNG"
    GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
    Me.grdLeistung.DesignTimeLayout = GridEXLayout2
    Me.grdLeistung.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.grdLeistung.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
    Me.grdLeistung.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
    Me.grdLeistung.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
    Me.grdLeistung.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
    Me.grdLeistung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.grdLeistung.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
    Me.grdLeistung.GroupByBoxVisible = False
    Me.grdLeistung.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
    Me.grdLeistung.IndexMember = "GRL_FOLGE"
    Me.grdLeistung.Location = New System.Drawing.Point(4, 4)
    Me.grdLeistung.Name = "grdLeistung"
    Me.grdLeistung.RecordNavigator = True
    Me.grdLeistung.Size = New System.Drawing.Size(619, 161)
    Me.grdLeistung.TabIndex = 0
    Me.grdLeistung.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
    '
    'menContext2
    '
    Me.menContext2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menAddLeistungsgruppe, Me.menAddLeistung, Me.MenuItem1, Me.menRemoveLeistung})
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
    'MenuItem1
    '
    Me.MenuItem1.Index = 2
    Me.MenuItem1.Text = "-"
    '
    'menRemoveLeistung
    '
    Me.menRemoveLeistung.Index = 3
    Me.menRemoveLeistung.Text = "&Entfernen"
    '
    'btnDown
    '
    Me.btnDown.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
    Me.btnDown.ImageIndex = 4
    Me.btnDown.ImageList = Me.imlCommand
    Me.btnDown.Location = New System.Drawing.Point(629, 87)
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
    Me.btnUp.Location = New System.Drawing.Point(629, 59)
    Me.btnUp.Name = "btnUp"
    Me.btnUp.Size = New System.Drawing.Size(22, 22)
    Me.btnUp.TabIndex = 1
    '
    'tabTermine
    '
    Me.tabTermine.Controls.Add(Me.grdTermin)
    Me.tabTermine.Location = New System.Drawing.Point(4, 22)
    Me.tabTermine.Name = "tabTermine"
    Me.tabTermine.Size = New System.Drawing.Size(657, 205)
    Me.tabTermine.TabIndex = 2
    Me.tabTermine.Text = "Termine"
    '
    'grdTermin
    '
    Me.grdTermin.AcceptsEscape = False
    Me.grdTermin.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
    Me.grdTermin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdTermin.AutoSizeColumns = False
    Me.grdTermin.BuiltInTextsData = resources.GetString("grdTermin.BuiltInTextsData")
    Me.grdTermin.CollapseCheckEnabled = False
    Me.grdTermin.DataMember = "ST_TERMIN"
    GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
    Me.grdTermin.DesignTimeLayout = GridEXLayout3
    Me.grdTermin.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.grdTermin.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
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
    Me.grdTermin.Size = New System.Drawing.Size(647, 197)
    Me.grdTermin.TabIndex = 0
    Me.grdTermin.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
    '
    'panLeft
    '
    Me.panLeft.Controls.Add(Me.lblWarteliste)
    Me.panLeft.Controls.Add(Me.lblMaximum)
    Me.panLeft.Controls.Add(Me.lblMinimum)
    Me.panLeft.Controls.Add(Me.lblText)
    Me.panLeft.Controls.Add(Me.lblName)
    Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
    Me.panLeft.Location = New System.Drawing.Point(0, 0)
    Me.panLeft.Name = "panLeft"
    Me.panLeft.Size = New System.Drawing.Size(120, 176)
    Me.panLeft.TabIndex = 0
    '
    'lblWarteliste
    '
    Me.lblWarteliste.Location = New System.Drawing.Point(10, 144)
    Me.lblWarteliste.Name = "lblWarteliste"
    Me.lblWarteliste.Size = New System.Drawing.Size(120, 13)
    Me.lblWarteliste.TabIndex = 4
    Me.lblWarteliste.Text = "Größe Warteliste"
    '
    'lblMaximum
    '
    Me.lblMaximum.Location = New System.Drawing.Point(10, 114)
    Me.lblMaximum.Name = "lblMaximum"
    Me.lblMaximum.Size = New System.Drawing.Size(120, 13)
    Me.lblMaximum.TabIndex = 3
    Me.lblMaximum.Text = "Maximum Teilnehmer"
    '
    'lblMinimum
    '
    Me.lblMinimum.Location = New System.Drawing.Point(10, 84)
    Me.lblMinimum.Name = "lblMinimum"
    Me.lblMinimum.Size = New System.Drawing.Size(110, 13)
    Me.lblMinimum.TabIndex = 2
    Me.lblMinimum.Text = "Minimum Teilnehmer"
    '
    'lblText
    '
    Me.lblText.Location = New System.Drawing.Point(10, 40)
    Me.lblText.Name = "lblText"
    Me.lblText.Size = New System.Drawing.Size(100, 13)
    Me.lblText.TabIndex = 1
    Me.lblText.Text = "Text"
    '
    'lblName
    '
    Me.lblName.Location = New System.Drawing.Point(10, 10)
    Me.lblName.Name = "lblName"
    Me.lblName.Size = New System.Drawing.Size(100, 13)
    Me.lblName.TabIndex = 0
    Me.lblName.Text = "Name"
    '
    'btnAdd
    '
    Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAdd.Location = New System.Drawing.Point(446, 4)
    Me.btnAdd.Name = "btnAdd"
    Me.btnAdd.Size = New System.Drawing.Size(80, 24)
    Me.btnAdd.TabIndex = 0
    Me.btnAdd.Text = "&Hinzufügen"
    '
    'panData
    '
    Me.panData.Controls.Add(Me.panBottom)
    Me.panData.Controls.Add(Me.panTop)
    Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panData.Location = New System.Drawing.Point(0, 26)
    Me.panData.Name = "panData"
    Me.panData.Size = New System.Drawing.Size(665, 407)
    Me.panData.TabIndex = 0
    Me.panData.ValidateName = "Data"
    '
    'panBottom
    '
    Me.panBottom.Controls.Add(Me.tabGruppe)
    Me.panBottom.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panBottom.Location = New System.Drawing.Point(0, 176)
    Me.panBottom.Name = "panBottom"
    Me.panBottom.Size = New System.Drawing.Size(665, 231)
    Me.panBottom.TabIndex = 2
    Me.panBottom.ValidateName = "Bottom"
    '
    'panTop
    '
    Me.panTop.Controls.Add(Me.panRight)
    Me.panTop.Controls.Add(Me.panLeft)
    Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.panTop.Location = New System.Drawing.Point(0, 0)
    Me.panTop.Name = "panTop"
    Me.panTop.Size = New System.Drawing.Size(665, 176)
    Me.panTop.TabIndex = 1
    Me.panTop.ValidateName = "Top"
    '
    'dbcLoad
    '
    Me.dbcLoad.CommandText = "select * from ST_GRUPPE where GRU_ID = ?"
    Me.dbcLoad.Name = "dbcLoad"
    Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
    Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpLoadId
    '
    Me.dbpLoadId.DbType = System.Data.DbType.Int32
    Me.dbpLoadId.ParameterName = "@id"
    '
    'dtsGruppe
    '
    Me.dtsGruppe.IndexValue = Nothing
    Me.dtsGruppe.Name = "dtsGruppe"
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
    'dbcTermin
    '
    Me.dbcTermin.CommandText = "PRC_FILL_TERMIN_GRUPPE"
    Me.dbcTermin.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcTermin.HasResult = False
    Me.dbcTermin.Name = "dbcTermin"
    Me.dbcTermin.Parameters.Add(Me.dbpTerminBenKurz)
    Me.dbcTermin.Parameters.Add(Me.dbpTerminAnmZeit)
    Me.dbcTermin.Parameters.Add(Me.dbpTerminDeleted)
    Me.dbcTermin.Parameters.Add(Me.dbpTerminGruId)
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
    Me.dbpTerminDeleted.DbType = System.Data.DbType.[Boolean]
    Me.dbpTerminDeleted.ParameterName = "@deleted"
    Me.dbpTerminDeleted.Value = "False"
    '
    'dbpTerminGruId
    '
    Me.dbpTerminGruId.DbType = System.Data.DbType.Int32
    Me.dbpTerminGruId.ParameterName = "@gru_id"
    '
    'dtsTermin
    '
    Me.dtsTermin.IndexValue = Nothing
    Me.dtsTermin.Name = "dtsTermin"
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
    Me.dbpPatientId.ParameterName = "@id"
    '
    'dbpPatientIk
    '
    Me.dbpPatientIk.ParameterName = "@ik"
    '
    'dtsPatient
    '
    Me.dtsPatient.IndexMember = ""
    Me.dtsPatient.IndexValue = Nothing
    Me.dtsPatient.Name = "dtsPatient"
    '
    'dbcUpdate
    '
    Me.dbcUpdate.CommandText = "PRC_UPDATE_GRUPPE"
    Me.dbcUpdate.CommandTimeout = 0
    Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcUpdate.HasResult = False
    Me.dbcUpdate.Name = "dbcUpdate"
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateMinimum)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateMaximum)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateWarteliste)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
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
    'dbpUpdateName
    '
    Me.dbpUpdateName.ParameterName = "@name"
    '
    'dbpUpdateMinimum
    '
    Me.dbpUpdateMinimum.DbType = System.Data.DbType.Int32
    Me.dbpUpdateMinimum.ParameterName = "@minimum"
    '
    'dbpUpdateMaximum
    '
    Me.dbpUpdateMaximum.DbType = System.Data.DbType.Int32
    Me.dbpUpdateMaximum.ParameterName = "@maximum"
    '
    'dbpUpdateWarteliste
    '
    Me.dbpUpdateWarteliste.DbType = System.Data.DbType.Int32
    Me.dbpUpdateWarteliste.ParameterName = "@warteliste"
    '
    'dbpUpdateText
    '
    Me.dbpUpdateText.ParameterName = "@text"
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
    Me.dbpDeleteTableName.Value = "ST_GRUPPE"
    '
    'dbpDeletePrefix
    '
    Me.dbpDeletePrefix.ParameterName = "@prefix"
    Me.dbpDeletePrefix.Value = "GRU"
    '
    'dbpDeleteId
    '
    Me.dbpDeleteId.DbType = System.Data.DbType.Int32
    Me.dbpDeleteId.ParameterName = "@id"
    '
    'dbcInsert
    '
    Me.dbcInsert.CommandText = "PRC_INSERT_GRUPPE"
    Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcInsert.HasResult = False
    Me.dbcInsert.Name = "dbcInsert"
    Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
    Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
    Me.dbcInsert.Parameters.Add(Me.dbpInsertName)
    Me.dbcInsert.Parameters.Add(Me.dbpInsertMinimum)
    Me.dbcInsert.Parameters.Add(Me.dbpInsertMaximum)
    Me.dbcInsert.Parameters.Add(Me.dbpInsertWarteliste)
    Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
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
    'dbpInsertName
    '
    Me.dbpInsertName.ParameterName = "@name"
    '
    'dbpInsertMinimum
    '
    Me.dbpInsertMinimum.DbType = System.Data.DbType.Int32
    Me.dbpInsertMinimum.ParameterName = "@minimum"
    '
    'dbpInsertMaximum
    '
    Me.dbpInsertMaximum.DbType = System.Data.DbType.Int32
    Me.dbpInsertMaximum.ParameterName = "@maximum"
    '
    'dbpInsertWarteliste
    '
    Me.dbpInsertWarteliste.DbType = System.Data.DbType.Int32
    Me.dbpInsertWarteliste.ParameterName = "@warteliste"
    '
    'dbpInsertText
    '
    Me.dbpInsertText.ParameterName = "@text"
    '
    'dbcInsertPatient
    '
    Me.dbcInsertPatient.CommandText = "PRC_INSERT_GRUPPE_PATIENT"
    Me.dbcInsertPatient.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcInsertPatient.HasResult = False
    Me.dbcInsertPatient.Name = "dbcInsertPatient"
    Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientBenKurz)
    Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientAnmZeit)
    Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientGruId)
    Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientPatId)
    Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientBeginn)
    Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientEnde)
    Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientAnzahl)
    Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientIk)
    Me.dbcInsertPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpInsertPatientBenKurz
    '
    Me.dbpInsertPatientBenKurz.ParameterName = "@ben_kurz"
    '
    'dbpInsertPatientAnmZeit
    '
    Me.dbpInsertPatientAnmZeit.DbType = System.Data.DbType.DateTime
    Me.dbpInsertPatientAnmZeit.ParameterName = "@anm_zeit"
    '
    'dbpInsertPatientGruId
    '
    Me.dbpInsertPatientGruId.DbType = System.Data.DbType.Int32
    Me.dbpInsertPatientGruId.ParameterName = "@gru_id"
    '
    'dbpInsertPatientPatId
    '
    Me.dbpInsertPatientPatId.DbType = System.Data.DbType.Int32
    Me.dbpInsertPatientPatId.ParameterName = "@pat_id"
    '
    'dbpInsertPatientBeginn
    '
    Me.dbpInsertPatientBeginn.DbType = System.Data.DbType.DateTime
    Me.dbpInsertPatientBeginn.ParameterName = "@beginn"
    '
    'dbpInsertPatientEnde
    '
    Me.dbpInsertPatientEnde.DbType = System.Data.DbType.DateTime
    Me.dbpInsertPatientEnde.ParameterName = "@ende"
    '
    'dbpInsertPatientAnzahl
    '
    Me.dbpInsertPatientAnzahl.DbType = System.Data.DbType.Int32
    Me.dbpInsertPatientAnzahl.ParameterName = "@anzahl"
    '
    'dbpInsertPatientIk
    '
    Me.dbpInsertPatientIk.ParameterName = "@ik"
    '
    'dbcCheck
    '
    Me.dbcCheck.CommandText = "PRC_CHECK_GRUPPE"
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
    'dbcClear
    '
    Me.dbcClear.CommandText = "PRC_CLEAR_GRUPPE"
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
    Me.dbpClearId.ParameterName = "@id"
    '
    'dbcCheckGruppeTermin
    '
    Me.dbcCheckGruppeTermin.CommandText = "PRC_CHECK_GRUPPE_TERMIN"
    Me.dbcCheckGruppeTermin.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcCheckGruppeTermin.HasResult = False
    Me.dbcCheckGruppeTermin.Name = "dbcCheckGruppeTermin"
    Me.dbcCheckGruppeTermin.Parameters.Add(Me.dbpCheckGruppeTerminBenKurz)
    Me.dbcCheckGruppeTermin.Parameters.Add(Me.dbpCheckGruppeTerminAnmZeit)
    Me.dbcCheckGruppeTermin.Parameters.Add(Me.dbpCheckGruppeTerminGruId)
    Me.dbcCheckGruppeTermin.Parameters.Add(Me.dbpCheckGruppeTerminPatId)
    Me.dbcCheckGruppeTermin.ShowErrors = False
    Me.dbcCheckGruppeTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpCheckGruppeTerminBenKurz
    '
    Me.dbpCheckGruppeTerminBenKurz.ParameterName = "@ben_kurz"
    '
    'dbpCheckGruppeTerminAnmZeit
    '
    Me.dbpCheckGruppeTerminAnmZeit.DbType = System.Data.DbType.DateTime
    Me.dbpCheckGruppeTerminAnmZeit.ParameterName = "@anm_zeit"
    '
    'dbpCheckGruppeTerminGruId
    '
    Me.dbpCheckGruppeTerminGruId.DbType = System.Data.DbType.Int32
    Me.dbpCheckGruppeTerminGruId.ParameterName = "@gru_id"
    '
    'dbpCheckGruppeTerminPatId
    '
    Me.dbpCheckGruppeTerminPatId.DbType = System.Data.DbType.Int32
    Me.dbpCheckGruppeTerminPatId.ParameterName = "@pat_id"
    '
    'setShowDeleted
    '
    Me.setShowDeleted.DefaultValue = ""
    Me.setShowDeleted.Group = "Global"
    Me.setShowDeleted.SettingName = "ShowDeleted"
    Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.SETTING_REGISTRY
    '
    'dbcUpdateGruppeTermin
    '
    Me.dbcUpdateGruppeTermin.CommandText = "PRC_UPDATE_GRUPPE_TERMIN"
    Me.dbcUpdateGruppeTermin.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcUpdateGruppeTermin.HasResult = False
    Me.dbcUpdateGruppeTermin.Name = "dbcUpdateGruppeTermin"
    Me.dbcUpdateGruppeTermin.Parameters.Add(Me.dbpUpdateGruppeTerminBenKurz)
    Me.dbcUpdateGruppeTermin.Parameters.Add(Me.dbpUpdateGruppeTerminAnmZeit)
    Me.dbcUpdateGruppeTermin.Parameters.Add(Me.dbpUpdateGruppeTerminId)
    Me.dbcUpdateGruppeTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpUpdateGruppeTerminBenKurz
    '
    Me.dbpUpdateGruppeTerminBenKurz.ParameterName = "@ben_kurz"
    '
    'dbpUpdateGruppeTerminAnmZeit
    '
    Me.dbpUpdateGruppeTerminAnmZeit.DbType = System.Data.DbType.DateTime
    Me.dbpUpdateGruppeTerminAnmZeit.ParameterName = "@anm_zeit"
    '
    'dbpUpdateGruppeTerminId
    '
    Me.dbpUpdateGruppeTerminId.DbType = System.Data.DbType.Int32
    Me.dbpUpdateGruppeTerminId.ParameterName = "@id"
    '
    'dbcGruppeLeistung
    '
    Me.dbcGruppeLeistung.CommandText = "PRC_FILL_GRUPPE_LEISTUNG"
    Me.dbcGruppeLeistung.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcGruppeLeistung.HasResult = False
    Me.dbcGruppeLeistung.Name = "dbcGruppeLeistung"
    Me.dbcGruppeLeistung.Parameters.Add(Me.dbpGruppeLeistungBenKurz)
    Me.dbcGruppeLeistung.Parameters.Add(Me.dbpGruppeLeistungAnmZeit)
    Me.dbcGruppeLeistung.Parameters.Add(Me.dbpGruppeLeistungGruId)
    Me.dbcGruppeLeistung.PrimaryKey = "GRL_FOLGE"
    Me.dbcGruppeLeistung.TableName = "ST_GRUPPE_LEISTUNG"
    Me.dbcGruppeLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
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
    'dtsGruppeLeistung
    '
    Me.dtsGruppeLeistung.IndexMember = "GRL_FOLGE"
    Me.dtsGruppeLeistung.IndexValue = Nothing
    Me.dtsGruppeLeistung.Name = "dtsGruppeLeistung"
    Me.dtsGruppeLeistung.OrderMember = "GRL_FOLGE"
    '
    'dtsLeistung
    '
    Me.dtsLeistung.IndexValue = Nothing
    Me.dtsLeistung.Name = "dtsLeistung"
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
    'dbcCheckGruppeLeistung
    '
    Me.dbcCheckGruppeLeistung.CommandText = "PRC_CHECK_GRUPPE_LEISTUNG"
    Me.dbcCheckGruppeLeistung.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcCheckGruppeLeistung.HasResult = False
    Me.dbcCheckGruppeLeistung.Name = "dbcCheckGruppeLeistung"
    Me.dbcCheckGruppeLeistung.Parameters.Add(Me.dbpCheckGruppeLeistungBenKurz)
    Me.dbcCheckGruppeLeistung.Parameters.Add(Me.dbpCheckGruppeLeistungAnmZeit)
    Me.dbcCheckGruppeLeistung.Parameters.Add(Me.dbpCheckGruppeLeistungGruId)
    Me.dbcCheckGruppeLeistung.Parameters.Add(Me.dbpCheckGruppeLeistungLeiId)
    Me.dbcCheckGruppeLeistung.ShowErrors = False
    Me.dbcCheckGruppeLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpCheckGruppeLeistungBenKurz
    '
    Me.dbpCheckGruppeLeistungBenKurz.ParameterName = "@ben_kurz"
    '
    'dbpCheckGruppeLeistungAnmZeit
    '
    Me.dbpCheckGruppeLeistungAnmZeit.DbType = System.Data.DbType.DateTime
    Me.dbpCheckGruppeLeistungAnmZeit.ParameterName = "@anm_zeit"
    '
    'dbpCheckGruppeLeistungGruId
    '
    Me.dbpCheckGruppeLeistungGruId.DbType = System.Data.DbType.Int32
    Me.dbpCheckGruppeLeistungGruId.ParameterName = "@gru_id"
    '
    'dbpCheckGruppeLeistungLeiId
    '
    Me.dbpCheckGruppeLeistungLeiId.DbType = System.Data.DbType.Int32
    Me.dbpCheckGruppeLeistungLeiId.ParameterName = "@lei_id"
    '
    'dtsLeistungsgruppe
    '
    Me.dtsLeistungsgruppe.IndexValue = Nothing
    Me.dtsLeistungsgruppe.Name = "dtsLeistungsgruppe"
    '
    'dbcLeistungsgruppe
    '
    Me.dbcLeistungsgruppe.CommandText = "select * from ST_LEISTUNGSGRUPPE where LGR_ID = ?"
    Me.dbcLeistungsgruppe.Name = "dbcLeistungsgruppe"
    Me.dbcLeistungsgruppe.Parameters.Add(Me.dbpLeistungsgruppeId)
    Me.dbcLeistungsgruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpLeistungsgruppeId
    '
    Me.dbpLeistungsgruppeId.DbType = System.Data.DbType.Int32
    Me.dbpLeistungsgruppeId.ParameterName = "@id"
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
    'dbcInsertLeistung
    '
    Me.dbcInsertLeistung.CommandText = "PRC_INSERT_GRUPPE_LEISTUNG"
    Me.dbcInsertLeistung.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcInsertLeistung.HasResult = False
    Me.dbcInsertLeistung.Name = "dbcInsertLeistung"
    Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungBenKurz)
    Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungAnmZeit)
    Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungGruId)
    Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungTyp)
    Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungRefId)
    Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungFolge)
    Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungDauer)
    Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungLgrId)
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
    'dbpInsertLeistungGruId
    '
    Me.dbpInsertLeistungGruId.DbType = System.Data.DbType.Int32
    Me.dbpInsertLeistungGruId.ParameterName = "@gru_id"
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
    'dbpInsertLeistungLgrId
    '
    Me.dbpInsertLeistungLgrId.DbType = System.Data.DbType.Int32
    Me.dbpInsertLeistungLgrId.ParameterName = "@lgr_id"
    '
    'dbcDeleteTerminPatient
    '
    Me.dbcDeleteTerminPatient.CommandText = "PRC_DELETE_TERMIN_PATIENT"
    Me.dbcDeleteTerminPatient.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcDeleteTerminPatient.HasResult = False
    Me.dbcDeleteTerminPatient.Name = "dbcDeleteTerminPatient"
    Me.dbcDeleteTerminPatient.Parameters.Add(Me.dbpDeleteTerminPatientBenKurz)
    Me.dbcDeleteTerminPatient.Parameters.Add(Me.dbpDeleteTerminPatientAnmZeit)
    Me.dbcDeleteTerminPatient.Parameters.Add(Me.dbpDeleteTerminPatientGruId)
    Me.dbcDeleteTerminPatient.Parameters.Add(Me.dbpDeleteTerminPatientPatId)
    Me.dbcDeleteTerminPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpDeleteTerminPatientBenKurz
    '
    Me.dbpDeleteTerminPatientBenKurz.ParameterName = "@ben_kurz"
    '
    'dbpDeleteTerminPatientAnmZeit
    '
    Me.dbpDeleteTerminPatientAnmZeit.DbType = System.Data.DbType.DateTime
    Me.dbpDeleteTerminPatientAnmZeit.ParameterName = "@anm_zeit"
    '
    'dbpDeleteTerminPatientGruId
    '
    Me.dbpDeleteTerminPatientGruId.DbType = System.Data.DbType.Int32
    Me.dbpDeleteTerminPatientGruId.ParameterName = "@gru_id"
    '
    'dbpDeleteTerminPatientPatId
    '
    Me.dbpDeleteTerminPatientPatId.DbType = System.Data.DbType.Int32
    Me.dbpDeleteTerminPatientPatId.ParameterName = "@pat_id"
    '
    'dbcInsertTerminPatient
    '
    Me.dbcInsertTerminPatient.CommandText = "PRC_INSERT_TERMIN_PATIENT"
    Me.dbcInsertTerminPatient.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcInsertTerminPatient.HasResult = False
    Me.dbcInsertTerminPatient.Name = "dbcInsertTerminPatient"
    Me.dbcInsertTerminPatient.Parameters.Add(Me.dbpInsertTerminPatientBenKurz)
    Me.dbcInsertTerminPatient.Parameters.Add(Me.dbpInsertTerminPatientAnmZeit)
    Me.dbcInsertTerminPatient.Parameters.Add(Me.dbpInsertTerminPatientGruId)
    Me.dbcInsertTerminPatient.Parameters.Add(Me.dbpInsertTerminPatientPatId)
    Me.dbcInsertTerminPatient.Parameters.Add(Me.dbpInsertTerminPatientBeginn)
    Me.dbcInsertTerminPatient.Parameters.Add(Me.dbpInsertTerminPatientEnde)
    Me.dbcInsertTerminPatient.Parameters.Add(Me.dbpInsertTerminPatientAnzahl)
    Me.dbcInsertTerminPatient.Parameters.Add(Me.dbpInsertTerminPatientManId)
    Me.dbcInsertTerminPatient.ShowErrors = False
    Me.dbcInsertTerminPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpInsertTerminPatientBenKurz
    '
    Me.dbpInsertTerminPatientBenKurz.ParameterName = "@ben_kurz"
    '
    'dbpInsertTerminPatientAnmZeit
    '
    Me.dbpInsertTerminPatientAnmZeit.DbType = System.Data.DbType.DateTime
    Me.dbpInsertTerminPatientAnmZeit.ParameterName = "@anm_zeit"
    '
    'dbpInsertTerminPatientGruId
    '
    Me.dbpInsertTerminPatientGruId.DbType = System.Data.DbType.Int32
    Me.dbpInsertTerminPatientGruId.ParameterName = "@gru_id"
    '
    'dbpInsertTerminPatientPatId
    '
    Me.dbpInsertTerminPatientPatId.DbType = System.Data.DbType.Int32
    Me.dbpInsertTerminPatientPatId.ParameterName = "@pat_id"
    '
    'dbpInsertTerminPatientBeginn
    '
    Me.dbpInsertTerminPatientBeginn.DbType = System.Data.DbType.DateTime
    Me.dbpInsertTerminPatientBeginn.ParameterName = "@beginn"
    '
    'dbpInsertTerminPatientEnde
    '
    Me.dbpInsertTerminPatientEnde.DbType = System.Data.DbType.DateTime
    Me.dbpInsertTerminPatientEnde.ParameterName = "@ende"
    '
    'dbpInsertTerminPatientAnzahl
    '
    Me.dbpInsertTerminPatientAnzahl.DbType = System.Data.DbType.Int32
    Me.dbpInsertTerminPatientAnzahl.ParameterName = "@anzahl"
    '
    'dbpInsertTerminPatientManId
    '
    Me.dbpInsertTerminPatientManId.DbType = System.Data.DbType.Int32
    Me.dbpInsertTerminPatientManId.ParameterName = "@man_id"
    '
    'dbcCountTermine
    '
    Me.dbcCountTermine.CommandText = "SELECT COUNT(*) FROM ST_TERMIN_GRUPPE WHERE TER_GRU_ID = ? AND TER_PAT_ID = ? AN" & _
        "D TER_STATUS IN ('RESERVIERT', 'TERMINIERT', 'WAHRGENOMMEN')"
    Me.dbcCountTermine.Name = "dbcCountTermine"
    Me.dbcCountTermine.Parameters.Add(Me.dbpCountTermineGruId)
    Me.dbcCountTermine.Parameters.Add(Me.dbpCountTerminePatId)
    Me.dbcCountTermine.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpCountTermineGruId
    '
    Me.dbpCountTermineGruId.DbType = System.Data.DbType.Int32
    Me.dbpCountTermineGruId.ParameterName = "@gru_id"
    '
    'dbpCountTerminePatId
    '
    Me.dbpCountTerminePatId.DbType = System.Data.DbType.Int32
    Me.dbpCountTerminePatId.ParameterName = "@pat_id"
    '
    'GruppeDialog
    '
    Me.AllowDrop = True
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(665, 433)
    Me.Controls.Add(Me.panData)
    Me.Dirty = True
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(681, 471)
    Me.Name = "GruppeDialog"
    Me.Text = "Gruppe"
    Me.Controls.SetChildIndex(Me.barCommand, 0)
    Me.Controls.SetChildIndex(Me.panData, 0)
    Me.panRight.ResumeLayout(False)
    Me.panRight.PerformLayout()
    Me.tabGruppe.ResumeLayout(False)
    Me.tabPatienten.ResumeLayout(False)
    CType(Me.grdPatient, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabLeistungen.ResumeLayout(False)
    Me.panLeistungenBottom.ResumeLayout(False)
    Me.panLeistungen.ResumeLayout(False)
    CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabTermine.ResumeLayout(False)
    CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panLeft.ResumeLayout(False)
    Me.panData.ResumeLayout(False)
    Me.panBottom.ResumeLayout(False)
    Me.panTop.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
