<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GruppeTerminSearchDialog
	Inherits Priderex.Control.DialogBase

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	Friend WithEvents panData As Priderex.Control.PanelBase
	Friend WithEvents lblDatum As System.Windows.Forms.Label
	Friend WithEvents calDatum As Priderex.Control.CalendarComboBase
	Friend WithEvents panBottom As Priderex.Control.PanelBase
	Friend WithEvents panLeistungen As System.Windows.Forms.Panel
	Friend WithEvents grdLeistung As Priderex.Control.GridExBase
	Friend WithEvents menContext As System.Windows.Forms.ContextMenu
	Friend WithEvents menRemove As System.Windows.Forms.MenuItem
	Friend WithEvents dbcLeistung As Priderex.Common.DbCommand
	Friend WithEvents menAddLeistung As System.Windows.Forms.MenuItem
	Friend WithEvents menAddLeistungsgruppe As System.Windows.Forms.MenuItem
	Friend WithEvents menBreak As System.Windows.Forms.MenuItem
	Friend WithEvents dbpLeistungsgruppeId As Priderex.Common.DbParameter
	Friend WithEvents dbpLeistungsgruppeLeistungBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpLeistungsgruppeLeistungAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpLeistungsgruppeLeistungLgrId As Priderex.Common.DbParameter
	Friend WithEvents calBeginn As Priderex.Control.CalendarComboBase
	Friend WithEvents lblBeginn As System.Windows.Forms.Label
	Friend WithEvents tabBottom As Priderex.Control.TabControlBase
	Friend WithEvents tabLeistungen As System.Windows.Forms.TabPage
	Friend WithEvents dbpMitarbeiterBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpMitarbeiterAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpMitarbeiterDeleted As Priderex.Common.DbParameter
	Friend WithEvents dbpMitarbeiterBerId As Priderex.Common.DbParameter
	Friend WithEvents dbpMitarbeiterQuaId As Priderex.Common.DbParameter
	Friend WithEvents dbpRaumBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpRaumAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpRaumDeleted As Priderex.Common.DbParameter
	Friend WithEvents dbpRaumRgrId As Priderex.Common.DbParameter
	Friend WithEvents dbpGeraetBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpGeraetAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpGeraetDeleted As Priderex.Common.DbParameter
	Friend WithEvents dbpGeraetGgrId As Priderex.Common.DbParameter
	Friend WithEvents panTermin As Priderex.Control.PanelBase
	Friend WithEvents panTerminLeft As System.Windows.Forms.Panel
	Friend WithEvents panTerminRight As Priderex.Control.PanelBase
	Friend WithEvents dtsPatient As Priderex.Common.DbDataSet
	Friend WithEvents dbpInsertParameterBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertParameterAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertParameterBereich As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertParameterFolge As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertParameterName As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertParameterWert As Priderex.Common.DbParameter
	Friend WithEvents dbpDeleteParameterBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpDeleteParameterAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpDeleteParameterBereich As Priderex.Common.DbParameter
	Friend WithEvents dbpDeleteGuid As Priderex.Common.DbParameter
	Friend WithEvents dbcFind As Priderex.Common.DbCommand
	Friend WithEvents tabTermine As System.Windows.Forms.TabPage
	Friend WithEvents grdTermin As Priderex.Control.GridExBase
	Friend WithEvents dtsTermin As Priderex.Common.DbDataSet
	Friend WithEvents btnTermin As System.Windows.Forms.Button
	Friend WithEvents lblPatient As System.Windows.Forms.Label
	Friend WithEvents btnPatientNeu As Priderex.Control.FormLink
	Friend WithEvents cboPatient As Priderex.Control.DbMultiColumnCombo
	Friend WithEvents btnPatientSuche As New Priderex.TelteVex.Database.PatientLink
	Friend WithEvents dbcPatient As Priderex.Common.DbCommand
	Friend WithEvents dbpPatientBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpPatientAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpPatientDeleted As Priderex.Common.DbParameter
	Friend WithEvents dbpPatientUnique As Priderex.Common.DbParameter
	Friend WithEvents btnRemoveTermin As System.Windows.Forms.Button
	Friend WithEvents btnRemoveTerminAlle As System.Windows.Forms.Button
	Friend WithEvents dbcInsert As Priderex.Common.DbCommand
	Friend WithEvents dbpLeistungBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpLeistungAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents lblDauer As System.Windows.Forms.Label
	Friend WithEvents txtDauer As System.Windows.Forms.Label
	Friend WithEvents lblDauer2 As System.Windows.Forms.Label
	Friend WithEvents setCheckPast As Priderex.TelteVex.Database.DbSetting
	Friend WithEvents setHorizont As Priderex.TelteVex.Database.DbSetting
	Friend WithEvents cboGruppe As Priderex.Control.DbMultiColumnCombo
	Friend WithEvents dbcGruppe As Priderex.Common.DbCommand
	Friend WithEvents dbpGruppeBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpGruppeAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpGruppeDeleted As Priderex.Common.DbParameter
	Friend WithEvents dbpGruppeGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeClosed As Priderex.Common.DbParameter
	Friend WithEvents lblGruppe As System.Windows.Forms.Label
	Friend WithEvents panLeistungenBottom As System.Windows.Forms.Panel
	Friend WithEvents btnFind As System.Windows.Forms.Button
	Friend WithEvents dbpInsertGruppeBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertGruppeAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertGruppeGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGruppePatId As Priderex.Common.DbParameter
    Friend WithEvents dbpFindDatum As Priderex.Common.DbParameter
	Friend WithEvents dbpFindHorizont As Priderex.Common.DbParameter
	Friend WithEvents dbpFindGruId As Priderex.Common.DbParameter
	Friend WithEvents dbpFindLeiId As Priderex.Common.DbParameter
	Friend WithEvents dbpFindLgrId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGruppeManId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGruppeTerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGruppeAufId As Priderex.Common.DbParameter
    Friend WithEvents dbpFindBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpFindAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents numHorizont As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblHorizont As Label
    Friend WithEvents lblTage As Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GruppeTerminSearchDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout4 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.panData = New Priderex.Control.PanelBase
        Me.panBottom = New Priderex.Control.PanelBase
        Me.tabBottom = New Priderex.Control.TabControlBase
        Me.tabLeistungen = New System.Windows.Forms.TabPage
        Me.panLeistungen = New System.Windows.Forms.Panel
        Me.grdLeistung = New Priderex.Control.GridExBase
        Me.tabTermine = New System.Windows.Forms.TabPage
        Me.lblDauer2 = New System.Windows.Forms.Label
        Me.txtDauer = New System.Windows.Forms.Label
        Me.lblDauer = New System.Windows.Forms.Label
        Me.btnRemoveTerminAlle = New System.Windows.Forms.Button
        Me.btnRemoveTermin = New System.Windows.Forms.Button
        Me.btnTermin = New System.Windows.Forms.Button
        Me.grdTermin = New Priderex.Control.GridExBase
        Me.panLeistungenBottom = New System.Windows.Forms.Panel
        Me.btnFind = New System.Windows.Forms.Button
        Me.panTermin = New Priderex.Control.PanelBase
        Me.panTerminRight = New Priderex.Control.PanelBase
        Me.lblTage = New System.Windows.Forms.Label
        Me.lblHorizont = New System.Windows.Forms.Label
        Me.numHorizont = New Priderex.Control.IntegerUpDownBase
        Me.cboGruppe = New Priderex.Control.DbMultiColumnCombo
        Me.dbcGruppe = New Priderex.Common.DbCommand
        Me.dbpGruppeBenKurz = New Priderex.Common.DbParameter
        Me.dbpGruppeAnmZeit = New Priderex.Common.DbParameter
        Me.dbpGruppeDeleted = New Priderex.Common.DbParameter
        Me.dbpGruppeClosed = New Priderex.Common.DbParameter()
        Me.dbpGruppeGruId = New Priderex.Common.DbParameter
        Me.calDatum = New Priderex.Control.CalendarComboBase
        Me.calBeginn = New Priderex.Control.CalendarComboBase
        Me.lblBeginn = New System.Windows.Forms.Label
        Me.cboPatient = New Priderex.Control.DbMultiColumnCombo
        Me.dbcPatient = New Priderex.Common.DbCommand
        Me.dbpPatientBenKurz = New Priderex.Common.DbParameter
        Me.dbpPatientAnmZeit = New Priderex.Common.DbParameter
        Me.dbpPatientDeleted = New Priderex.Common.DbParameter
        Me.dbpPatientUnique = New Priderex.Common.DbParameter
        Me.btnPatientNeu = New Priderex.Control.FormLink
        Me.btnPatientSuche = New Priderex.TelteVex.Database.PatientLink
        Me.panTerminLeft = New System.Windows.Forms.Panel
        Me.lblGruppe = New System.Windows.Forms.Label
        Me.lblDatum = New System.Windows.Forms.Label
        Me.lblPatient = New System.Windows.Forms.Label
        Me.menContext = New System.Windows.Forms.ContextMenu
        Me.menAddLeistungsgruppe = New System.Windows.Forms.MenuItem
        Me.menAddLeistung = New System.Windows.Forms.MenuItem
        Me.menBreak = New System.Windows.Forms.MenuItem
        Me.menRemove = New System.Windows.Forms.MenuItem
        Me.dbpGeraetBenKurz = New Priderex.Common.DbParameter
        Me.dbpGeraetAnmZeit = New Priderex.Common.DbParameter
        Me.dbpGeraetDeleted = New Priderex.Common.DbParameter
        Me.dbpGeraetGgrId = New Priderex.Common.DbParameter
        Me.dbpRaumBenKurz = New Priderex.Common.DbParameter
        Me.dbpRaumAnmZeit = New Priderex.Common.DbParameter
        Me.dbpRaumDeleted = New Priderex.Common.DbParameter
        Me.dbpRaumRgrId = New Priderex.Common.DbParameter
        Me.dbpMitarbeiterBenKurz = New Priderex.Common.DbParameter
        Me.dbpMitarbeiterAnmZeit = New Priderex.Common.DbParameter
        Me.dbpMitarbeiterDeleted = New Priderex.Common.DbParameter
        Me.dbpMitarbeiterBerId = New Priderex.Common.DbParameter
        Me.dbpMitarbeiterQuaId = New Priderex.Common.DbParameter
        Me.dbcLeistung = New Priderex.Common.DbCommand
        Me.dbpLeistungBenKurz = New Priderex.Common.DbParameter
        Me.dbpLeistungAnmZeit = New Priderex.Common.DbParameter
        Me.dbpLeistungsgruppeId = New Priderex.Common.DbParameter
        Me.dbpLeistungsgruppeLeistungBenKurz = New Priderex.Common.DbParameter
        Me.dbpLeistungsgruppeLeistungAnmZeit = New Priderex.Common.DbParameter
        Me.dbpLeistungsgruppeLeistungLgrId = New Priderex.Common.DbParameter
        Me.dtsPatient = New Priderex.Common.DbDataSet
        Me.dbpInsertParameterBenKurz = New Priderex.Common.DbParameter
        Me.dbpInsertParameterAnmZeit = New Priderex.Common.DbParameter
        Me.dbpInsertParameterBereich = New Priderex.Common.DbParameter
        Me.dbpInsertParameterFolge = New Priderex.Common.DbParameter
        Me.dbpInsertParameterName = New Priderex.Common.DbParameter
        Me.dbpInsertParameterWert = New Priderex.Common.DbParameter
        Me.dbpDeleteParameterBenKurz = New Priderex.Common.DbParameter
        Me.dbpDeleteParameterAnmZeit = New Priderex.Common.DbParameter
        Me.dbpDeleteParameterBereich = New Priderex.Common.DbParameter
        Me.dbcFind = New Priderex.Common.DbCommand
        Me.dbpFindBenKurz = New Priderex.Common.DbParameter()
        Me.dbpFindAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpFindDatum = New Priderex.Common.DbParameter
        Me.dbpFindHorizont = New Priderex.Common.DbParameter
        Me.dbpFindGruId = New Priderex.Common.DbParameter
        Me.dbpFindLeiId = New Priderex.Common.DbParameter
        Me.dbpFindLgrId = New Priderex.Common.DbParameter
        Me.dbpDeleteGuid = New Priderex.Common.DbParameter
        Me.dtsTermin = New Priderex.Common.DbDataSet
        Me.dbcInsert = New Priderex.Common.DbCommand
        Me.dbpInsertGruppeBenKurz = New Priderex.Common.DbParameter
        Me.dbpInsertGruppeAnmZeit = New Priderex.Common.DbParameter
        Me.dbpInsertGruppeTerId = New Priderex.Common.DbParameter
        Me.dbpInsertGruppeGruId = New Priderex.Common.DbParameter
        Me.dbpInsertGruppePatId = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeAufId = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeManId = New Priderex.Common.DbParameter()
        Me.setCheckPast = New Priderex.TelteVex.Database.DbSetting
        Me.setHorizont = New Priderex.TelteVex.Database.DbSetting
        Me.panData.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.tabBottom.SuspendLayout()
        Me.tabLeistungen.SuspendLayout()
        Me.panLeistungen.SuspendLayout()
        CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTermine.SuspendLayout()
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLeistungenBottom.SuspendLayout()
        Me.panTermin.SuspendLayout()
        Me.panTerminRight.SuspendLayout()
        Me.panTerminLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(616, 26)
        Me.barCommand.TabIndex = 0
        Me.barCommand.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.Visible = False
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
        Me.panData.Controls.Add(Me.panBottom)
        Me.panData.Controls.Add(Me.panTermin)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(616, 459)
        Me.panData.TabIndex = 1
        Me.panData.ValidateName = "Data"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.tabBottom)
        Me.panBottom.Controls.Add(Me.panLeistungenBottom)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBottom.Location = New System.Drawing.Point(0, 94)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(616, 365)
        Me.panBottom.TabIndex = 4
        Me.panBottom.ValidateName = "Bottom"
        '
        'tabBottom
        '
        Me.tabBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabBottom.Controls.Add(Me.tabLeistungen)
        Me.tabBottom.Controls.Add(Me.tabTermine)
        Me.tabBottom.Location = New System.Drawing.Point(0, 0)
        Me.tabBottom.Name = "tabBottom"
        Me.tabBottom.SelectedIndex = 1
        Me.tabBottom.Size = New System.Drawing.Size(616, 330)
        Me.tabBottom.TabIndex = 0
        Me.tabBottom.ValidateName = "Bottom"
        '
        'tabLeistungen
        '
        Me.tabLeistungen.Controls.Add(Me.panLeistungen)
        Me.tabLeistungen.Location = New System.Drawing.Point(4, 22)
        Me.tabLeistungen.Name = "tabLeistungen"
        Me.tabLeistungen.Size = New System.Drawing.Size(608, 304)
        Me.tabLeistungen.TabIndex = 0
        Me.tabLeistungen.Text = "Leistungen"
        '
        'panLeistungen
        '
        Me.panLeistungen.Controls.Add(Me.grdLeistung)
        Me.panLeistungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panLeistungen.Location = New System.Drawing.Point(0, 0)
        Me.panLeistungen.Name = "panLeistungen"
        Me.panLeistungen.Size = New System.Drawing.Size(608, 304)
        Me.panLeistungen.TabIndex = 0
        '
        'grdLeistung
        '
        Me.grdLeistung.AcceptsEscape = False
        Me.grdLeistung.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdLeistung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdLeistung.AutoSizeColumns = False
        Me.grdLeistung.BuiltInTextsData = resources.GetString("grdLeistung.BuiltInTextsData")
        Me.grdLeistung.CollapseCheckEnabled = False
        Me.grdLeistung.DataMember = "ST_LEISTUNG"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdLeistung.DesignTimeLayout = GridEXLayout1
        Me.grdLeistung.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.MoveToNextRow
        Me.grdLeistung.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdLeistung.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdLeistung.FocusStyle = Janus.Windows.GridEX.FocusStyle.DottedCellBorder
        Me.grdLeistung.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdLeistung.GroupByBoxVisible = False
        Me.grdLeistung.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdLeistung.IndexMember = "LEI_GUID"
        Me.grdLeistung.Location = New System.Drawing.Point(4, 4)
        Me.grdLeistung.Name = "grdLeistung"
        Me.grdLeistung.RecordNavigator = True
        Me.grdLeistung.Size = New System.Drawing.Size(600, 296)
        Me.grdLeistung.TabIndex = 0
        Me.grdLeistung.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.MoveToNextControl
        '
        'tabTermine
        '
        Me.tabTermine.Controls.Add(Me.lblDauer2)
        Me.tabTermine.Controls.Add(Me.txtDauer)
        Me.tabTermine.Controls.Add(Me.lblDauer)
        Me.tabTermine.Controls.Add(Me.btnRemoveTerminAlle)
        Me.tabTermine.Controls.Add(Me.btnRemoveTermin)
        Me.tabTermine.Controls.Add(Me.btnTermin)
        Me.tabTermine.Controls.Add(Me.grdTermin)
        Me.tabTermine.Location = New System.Drawing.Point(4, 22)
        Me.tabTermine.Name = "tabTermine"
        Me.tabTermine.Size = New System.Drawing.Size(608, 304)
        Me.tabTermine.TabIndex = 2
        Me.tabTermine.Text = "Termine"
        '
        'lblDauer2
        '
        Me.lblDauer2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDauer2.Location = New System.Drawing.Point(298, 281)
        Me.lblDauer2.Name = "lblDauer2"
        Me.lblDauer2.Size = New System.Drawing.Size(56, 13)
        Me.lblDauer2.TabIndex = 5
        Me.lblDauer2.Text = "Sekunden"
        Me.lblDauer2.Visible = False
        '
        'txtDauer
        '
        Me.txtDauer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtDauer.Location = New System.Drawing.Point(262, 281)
        Me.txtDauer.Name = "txtDauer"
        Me.txtDauer.Size = New System.Drawing.Size(28, 13)
        Me.txtDauer.TabIndex = 4
        Me.txtDauer.Text = "0"
        Me.txtDauer.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.txtDauer.Visible = False
        '
        'lblDauer
        '
        Me.lblDauer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDauer.Location = New System.Drawing.Point(192, 281)
        Me.lblDauer.Name = "lblDauer"
        Me.lblDauer.Size = New System.Drawing.Size(62, 13)
        Me.lblDauer.TabIndex = 3
        Me.lblDauer.Text = "Suchdauer:"
        Me.lblDauer.Visible = False
        '
        'btnRemoveTerminAlle
        '
        Me.btnRemoveTerminAlle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveTerminAlle.Enabled = False
        Me.btnRemoveTerminAlle.Location = New System.Drawing.Point(4, 275)
        Me.btnRemoveTerminAlle.Name = "btnRemoveTerminAlle"
        Me.btnRemoveTerminAlle.Size = New System.Drawing.Size(90, 24)
        Me.btnRemoveTerminAlle.TabIndex = 1
        Me.btnRemoveTerminAlle.Text = "Alle entfernen"
        Me.btnRemoveTerminAlle.Visible = False
        '
        'btnRemoveTermin
        '
        Me.btnRemoveTermin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveTermin.Enabled = False
        Me.btnRemoveTermin.Location = New System.Drawing.Point(100, 275)
        Me.btnRemoveTermin.Name = "btnRemoveTermin"
        Me.btnRemoveTermin.Size = New System.Drawing.Size(80, 24)
        Me.btnRemoveTermin.TabIndex = 2
        Me.btnRemoveTermin.Text = "Entfernen"
        Me.btnRemoveTermin.Visible = False
        '
        'btnTermin
        '
        Me.btnTermin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTermin.Enabled = False
        Me.btnTermin.Location = New System.Drawing.Point(498, 276)
        Me.btnTermin.Name = "btnTermin"
        Me.btnTermin.Size = New System.Drawing.Size(106, 24)
        Me.btnTermin.TabIndex = 6
        Me.btnTermin.Text = "&Termin eintragen"
        '
        'grdTermin
        '
        Me.grdTermin.AcceptsEscape = False
        Me.grdTermin.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdTermin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdTermin.AutoSizeColumns = False
        Me.grdTermin.BuiltInTextsData = resources.GetString("grdTermin.BuiltInTextsData")
        Me.grdTermin.CollapseCheckEnabled = False
        Me.grdTermin.DataMember = "SUCHE"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.grdTermin.DesignTimeLayout = GridEXLayout2
        Me.grdTermin.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdTermin.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.MoveToNextRow
        Me.grdTermin.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdTermin.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTermin.FocusStyle = Janus.Windows.GridEX.FocusStyle.DottedCellBorder
        Me.grdTermin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdTermin.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdTermin.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdTermin.IndexMember = "TER_ID"
        Me.grdTermin.Location = New System.Drawing.Point(4, 4)
        Me.grdTermin.Name = "grdTermin"
        Me.grdTermin.RecordNavigator = True
        Me.grdTermin.Size = New System.Drawing.Size(600, 264)
        Me.grdTermin.TabIndex = 0
        Me.grdTermin.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.MoveToNextControl
        '
        'panLeistungenBottom
        '
        Me.panLeistungenBottom.Controls.Add(Me.btnFind)
        Me.panLeistungenBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panLeistungenBottom.Location = New System.Drawing.Point(0, 333)
        Me.panLeistungenBottom.Name = "panLeistungenBottom"
        Me.panLeistungenBottom.Size = New System.Drawing.Size(616, 32)
        Me.panLeistungenBottom.TabIndex = 2
        '
        'btnFind
        '
        Me.btnFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind.Location = New System.Drawing.Point(528, 4)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(80, 24)
        Me.btnFind.TabIndex = 0
        Me.btnFind.Text = "&Suchen"
        '
        'panTermin
        '
        Me.panTermin.Controls.Add(Me.panTerminRight)
        Me.panTermin.Controls.Add(Me.panTerminLeft)
        Me.panTermin.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTermin.Location = New System.Drawing.Point(0, 0)
        Me.panTermin.Name = "panTermin"
        Me.panTermin.Size = New System.Drawing.Size(616, 94)
        Me.panTermin.TabIndex = 3
        Me.panTermin.ValidateName = "Termin"
        '
        'panTerminRight
        '
        Me.panTerminRight.Controls.Add(Me.lblTage)
        Me.panTerminRight.Controls.Add(Me.lblHorizont)
        Me.panTerminRight.Controls.Add(Me.numHorizont)
        Me.panTerminRight.Controls.Add(Me.cboGruppe)
        Me.panTerminRight.Controls.Add(Me.calDatum)
        Me.panTerminRight.Controls.Add(Me.calBeginn)
        Me.panTerminRight.Controls.Add(Me.lblBeginn)
        Me.panTerminRight.Controls.Add(Me.cboPatient)
        Me.panTerminRight.Controls.Add(Me.btnPatientNeu)
        Me.panTerminRight.Controls.Add(Me.btnPatientSuche)
        Me.panTerminRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTerminRight.Location = New System.Drawing.Point(120, 0)
        Me.panTerminRight.Name = "panTerminRight"
        Me.panTerminRight.Size = New System.Drawing.Size(496, 94)
        Me.panTerminRight.TabIndex = 1
        Me.panTerminRight.ValidateName = "TerminRight"
        '
        'lblTage
        '
        Me.lblTage.Location = New System.Drawing.Point(370, 40)
        Me.lblTage.Name = "lblTage"
        Me.lblTage.Size = New System.Drawing.Size(48, 13)
        Me.lblTage.TabIndex = 11
        Me.lblTage.Text = "Tage"
        '
        'lblHorizont
        '
        Me.lblHorizont.Location = New System.Drawing.Point(246, 40)
        Me.lblHorizont.Name = "lblHorizont"
        Me.lblHorizont.Size = New System.Drawing.Size(48, 13)
        Me.lblHorizont.TabIndex = 10
        Me.lblHorizont.Text = "Horizont"
        '
        'numHorizont
        '
        Me.numHorizont.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numHorizont.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numHorizont.Location = New System.Drawing.Point(294, 36)
        Me.numHorizont.Maximum = 1095
        Me.numHorizont.Name = "numHorizont"
        Me.numHorizont.Size = New System.Drawing.Size(75, 20)
        Me.numHorizont.TabIndex = 9
        Me.numHorizont.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numHorizont.ValidateName = "Horizont"
        '
        'cboGruppe
        '
        Me.cboGruppe.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboGruppe.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboGruppe.Command = Me.dbcGruppe
        Me.cboGruppe.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboGruppe.DataMember = "ST_GRUPPE"
        GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
        Me.cboGruppe.DesignTimeLayout = GridEXLayout3
        Me.cboGruppe.DisplayMember = "DisplayMember"
        Me.cboGruppe.DisplayMember1 = "DisplayMember"
        Me.cboGruppe.Location = New System.Drawing.Point(10, 66)
        Me.cboGruppe.Name = "cboGruppe"
        Me.cboGruppe.Nullable = True
        Me.cboGruppe.NullText = "Bitte wählen Sie eine Gruppe aus"
        Me.cboGruppe.SelectedItem = Nothing
        Me.cboGruppe.Size = New System.Drawing.Size(270, 21)
        Me.cboGruppe.TabIndex = 8
        Me.cboGruppe.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.cboGruppe.ValidateName = "Gruppe"
        Me.cboGruppe.ValueMember = "GRU_ID"
        Me.cboGruppe.ValueMember1 = "GRU_ID"
        '
        'dbcGruppe
        '
        Me.dbcGruppe.CommandText = "PRC_FILL_GRUPPE"
        Me.dbcGruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGruppe.HasResult = False
        Me.dbcGruppe.Name = "dbcGruppe"
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeBenKurz)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeAnmZeit)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeDeleted)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeClosed)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeGruId)
        Me.dbcGruppe.PrimaryKey = "GRU_ID"
        Me.dbcGruppe.TableName = "ST_GRUPPE"
        Me.dbcGruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGruppeBenKurz
        '
        Me.dbpGruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpGruppeAnmZeit
        '
        Me.dbpGruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpGruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGruppeDeleted
        '
        Me.dbpGruppeDeleted.DbType = System.Data.DbType.[Boolean]
        Me.dbpGruppeDeleted.ParameterName = "@deleted"
        Me.dbpGruppeDeleted.Value = "False"
        '
        'dbpGruppeClosed
        '
        Me.dbpGruppeClosed.DbType = System.Data.DbType.[Boolean]
        Me.dbpGruppeClosed.ParameterName = "@closed"
        Me.dbpGruppeClosed.Value = "True"
        '
        'dbpGruppeGruId
        '
        Me.dbpGruppeGruId.DbType = System.Data.DbType.Int64
        Me.dbpGruppeGruId.ParameterName = "@gru_id"
        Me.dbpGruppeGruId.Value = "0"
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
        Me.calDatum.EditStyle = Janus.Windows.CalendarCombo.EditStyle.ShowDropDownOnly
        Me.calDatum.IsNullDate = True
        Me.calDatum.Location = New System.Drawing.Point(10, 36)
        Me.calDatum.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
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
        'calBeginn
        '
        Me.calBeginn.BackColor = System.Drawing.SystemColors.Info
        Me.calBeginn.CustomFormat = "HH:mm"
        Me.calBeginn.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.calBeginn.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calBeginn.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calBeginn.DropDownCalendar.Name = ""
        Me.calBeginn.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calBeginn.DropDownCalendar.TabIndex = 0
        Me.calBeginn.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calBeginn.IsNullDate = True
        Me.calBeginn.Location = New System.Drawing.Point(118, 36)
        Me.calBeginn.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calBeginn.MaxValue = New Date(CType(0, Long))
        Me.calBeginn.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calBeginn.MinValue = New Date(CType(0, Long))
        Me.calBeginn.Name = "calBeginn"
        Me.calBeginn.Nullable = True
        Me.calBeginn.NullButtonText = "Kein"
        Me.calBeginn.Required = True
        Me.calBeginn.ShowDropDown = False
        Me.calBeginn.ShowUpDown = True
        Me.calBeginn.Size = New System.Drawing.Size(70, 20)
        Me.calBeginn.TabIndex = 4
        Me.calBeginn.TodayButtonText = "Heute"
        Me.calBeginn.ValidateName = "Beginn"
        Me.calBeginn.ValueFixed = False
        '
        'lblBeginn
        '
        Me.lblBeginn.Location = New System.Drawing.Point(194, 40)
        Me.lblBeginn.Name = "lblBeginn"
        Me.lblBeginn.Size = New System.Drawing.Size(26, 13)
        Me.lblBeginn.TabIndex = 5
        Me.lblBeginn.Text = "Uhr"
        '
        'cboPatient
        '
        Me.cboPatient.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboPatient.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboPatient.Command = Me.dbcPatient
        Me.cboPatient.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboPatient.DataMember = "ST_PATIENT"
        GridEXLayout4.LayoutString = resources.GetString("GridEXLayout4.LayoutString")
        Me.cboPatient.DesignTimeLayout = GridEXLayout4
        Me.cboPatient.DisplayMember = "DisplayMember"
        Me.cboPatient.DisplayMember1 = "DisplayMember"
        Me.cboPatient.EmptyText = "Kein Patient vorhanden"
        Me.cboPatient.Location = New System.Drawing.Point(10, 6)
        Me.cboPatient.Name = "cboPatient"
        Me.cboPatient.Nullable = True
        Me.cboPatient.NullText = "Bitte wählen Sie einen Patienten aus"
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
        Me.dbpPatientDeleted.DbType = System.Data.DbType.[Boolean]
        Me.dbpPatientDeleted.ParameterName = "@deleted"
        Me.dbpPatientDeleted.Value = "False"
        '
        'dbpPatientUnique
        '
        Me.dbpPatientUnique.DbType = System.Data.DbType.[Boolean]
        Me.dbpPatientUnique.ParameterName = "@unique"
        Me.dbpPatientUnique.Value = "True"
        '
        'btnPatientNeu
        '
        Me.btnPatientNeu.Control = Me.cboPatient
        Me.btnPatientNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPatientNeu.LinkColor = System.Drawing.Color.Blue
        Me.btnPatientNeu.Location = New System.Drawing.Point(282, 10)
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
        'panTerminLeft
        '
        Me.panTerminLeft.Controls.Add(Me.lblGruppe)
        Me.panTerminLeft.Controls.Add(Me.lblDatum)
        Me.panTerminLeft.Controls.Add(Me.lblPatient)
        Me.panTerminLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panTerminLeft.Location = New System.Drawing.Point(0, 0)
        Me.panTerminLeft.Name = "panTerminLeft"
        Me.panTerminLeft.Size = New System.Drawing.Size(120, 94)
        Me.panTerminLeft.TabIndex = 0
        '
        'lblGruppe
        '
        Me.lblGruppe.Location = New System.Drawing.Point(10, 70)
        Me.lblGruppe.Name = "lblGruppe"
        Me.lblGruppe.Size = New System.Drawing.Size(100, 13)
        Me.lblGruppe.TabIndex = 2
        Me.lblGruppe.Text = "Gruppe"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 40)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(100, 13)
        Me.lblDatum.TabIndex = 1
        Me.lblDatum.Text = "Datum"
        '
        'lblPatient
        '
        Me.lblPatient.Location = New System.Drawing.Point(10, 10)
        Me.lblPatient.Name = "lblPatient"
        Me.lblPatient.Size = New System.Drawing.Size(100, 13)
        Me.lblPatient.TabIndex = 0
        Me.lblPatient.Text = "Patient"
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menAddLeistungsgruppe, Me.menAddLeistung, Me.menBreak, Me.menRemove})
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
        'menRemove
        '
        Me.menRemove.Index = 3
        Me.menRemove.Text = "&Entfernen"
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
        Me.dbpGeraetDeleted.DbType = System.Data.DbType.[Boolean]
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
        Me.dbpRaumDeleted.DbType = System.Data.DbType.[Boolean]
        Me.dbpRaumDeleted.ParameterName = "@deleted"
        Me.dbpRaumDeleted.Value = "False"
        '
        'dbpRaumRgrId
        '
        Me.dbpRaumRgrId.DbType = System.Data.DbType.Int32
        Me.dbpRaumRgrId.ParameterName = "@rgr_id"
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
        Me.dbpMitarbeiterDeleted.DbType = System.Data.DbType.[Boolean]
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
        'dbcLeistung
        '
        Me.dbcLeistung.CommandText = "PRC_FILL_LEISTUNG_WEB"
        Me.dbcLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLeistung.HasResult = False
        Me.dbcLeistung.Name = "dbcLeistung"
        Me.dbcLeistung.Parameters.Add(Me.dbpLeistungBenKurz)
        Me.dbcLeistung.Parameters.Add(Me.dbpLeistungAnmZeit)
        Me.dbcLeistung.PrimaryKey = "LEI_GUID"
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
        'dbpLeistungsgruppeId
        '
        Me.dbpLeistungsgruppeId.DbType = System.Data.DbType.Int32
        Me.dbpLeistungsgruppeId.ParameterName = "@id"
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
        'dtsPatient
        '
        Me.dtsPatient.IndexValue = Nothing
        Me.dtsPatient.Name = "dtsPatient"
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
        'dbcFind
        '
        Me.dbcFind.CommandText = "PRC_FIND_TERMIN_GRUPPE"
        Me.dbcFind.CommandTimeout = 0
        Me.dbcFind.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcFind.HasResult = False
        Me.dbcFind.Name = "dbcFind"
        Me.dbcFind.Parameters.Add(Me.dbpFindBenKurz)
        Me.dbcFind.Parameters.Add(Me.dbpFindAnmZeit)
        Me.dbcFind.Parameters.Add(Me.dbpFindDatum)
        Me.dbcFind.Parameters.Add(Me.dbpFindHorizont)
        Me.dbcFind.Parameters.Add(Me.dbpFindGruId)
        Me.dbcFind.Parameters.Add(Me.dbpFindLeiId)
        Me.dbcFind.Parameters.Add(Me.dbpFindLgrId)
        Me.dbcFind.PrimaryKey = "TER_ID"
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
        'dbpFindDatum
        '
        Me.dbpFindDatum.DbType = System.Data.DbType.DateTime
        Me.dbpFindDatum.ParameterName = "@datum"
        '
        'dbpFindHorizont
        '
        Me.dbpFindHorizont.DbType = System.Data.DbType.Int32
        Me.dbpFindHorizont.ParameterName = "@horizont"
        '
        'dbpFindGruId
        '
        Me.dbpFindGruId.DbType = System.Data.DbType.Int32
        Me.dbpFindGruId.ParameterName = "@gru_id"
        '
        'dbpFindLeiId
        '
        Me.dbpFindLeiId.DbType = System.Data.DbType.Guid
        Me.dbpFindLeiId.ParameterName = "@lei_id"
        '
        'dbpFindLgrId
        '
        Me.dbpFindLgrId.DbType = System.Data.DbType.Int32
        Me.dbpFindLgrId.ParameterName = "@lgr_id"
        '
        'dbpDeleteGuid
        '
        Me.dbpDeleteGuid.DbType = System.Data.DbType.Guid
        Me.dbpDeleteGuid.ParameterName = "@guid"
        '
        'dtsTermin
        '
        Me.dtsTermin.IndexValue = Nothing
        Me.dtsTermin.Name = "dtsTermin"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_TERMIN_GRUPPE"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruppeBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruppeAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruppeTerId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruppeGruId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruppePatId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruppeAufId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruppeManId)
        Me.dbcInsert.ShowErrors = False
        Me.dbcInsert.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertGruppeBenKurz
        '
        Me.dbpInsertGruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertGruppeAnmZeit
        '
        Me.dbpInsertGruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertGruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertGruppeTerId
        '
        Me.dbpInsertGruppeTerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruppeTerId.ParameterName = "@ter_id"
        '
        'dbpInsertGruppeGruId
        '
        Me.dbpInsertGruppeGruId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruppeGruId.ParameterName = "@gru_id"
        '
        'dbpInsertGruppePatId
        '
        Me.dbpInsertGruppePatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruppePatId.ParameterName = "@pat_id"
        '
        'dbpInsertGruppeAufId
        '
        Me.dbpInsertGruppeAufId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruppeAufId.ParameterName = "@auf_id"
        '
        'dbpInsertGruppeManId
        '
        Me.dbpInsertGruppeManId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruppeManId.ParameterName = "@man_id"
        '
        'setCheckPast
        '
        Me.setCheckPast.DefaultValue = "True"
        Me.setCheckPast.Group = "Global"
        Me.setCheckPast.SettingName = "CheckPast"
        '
        'setHorizont
        '
        Me.setHorizont.DefaultValue = "7"
        Me.setHorizont.Group = "Terminsuche"
        Me.setHorizont.SettingName = "Horizont"
        '
        'GruppeTerminSearchDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 485)
        Me.Controls.Add(Me.panData)
        Me.Dirty = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(624, 512)
        Me.Name = "GruppeTerminSearchDialog"
        Me.Text = "Gruppentermin suchen"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panData.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.tabBottom.ResumeLayout(False)
        Me.tabLeistungen.ResumeLayout(False)
        Me.panLeistungen.ResumeLayout(False)
        CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTermine.ResumeLayout(False)
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLeistungenBottom.ResumeLayout(False)
        Me.panTermin.ResumeLayout(False)
        Me.panTerminRight.ResumeLayout(False)
        Me.panTerminLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
