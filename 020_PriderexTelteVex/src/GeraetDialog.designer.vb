Partial Public Class GeraetDialog
    Inherits Priderex.Control.DialogBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GeraetDialog))
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.tabData = New Priderex.Control.TabControlBase()
        Me.tabAllgemein = New System.Windows.Forms.TabPage()
        Me.panAllgemein = New Priderex.Control.PanelBase()
        Me.panAllgemeinRight = New Priderex.Control.PanelBase()
        Me.chk5in2 = New Priderex.Control.CheckBoxBase()
        Me.grdGeraetegruppe = New Priderex.Control.GridExBase()
        Me.lblTakt2 = New System.Windows.Forms.Label()
        Me.numTakt = New Priderex.Control.IntegerUpDownBase()
        Me.txtText = New Priderex.Control.TextBoxBase()
        Me.txtName = New Priderex.Control.TextBoxBase()
        Me.txtKurzname = New Priderex.Control.TextBoxBase()
        Me.panAllgemeinLeft = New System.Windows.Forms.Panel()
        Me.lblGeraetegruppe = New System.Windows.Forms.Label()
        Me.lblTakt = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblKurzname = New System.Windows.Forms.Label()
        Me.tabVerfuegbarkeitszeit = New System.Windows.Forms.TabPage()
        Me.panArbeitszeitBottom = New System.Windows.Forms.Panel()
        Me.grpSettings = New Priderex.Control.GroupBoxBase()
        Me.btnNichtVerfuegbar = New System.Windows.Forms.Button()
        Me.radNichtVerfuegbar = New System.Windows.Forms.RadioButton()
        Me.btnVerfuegbar = New System.Windows.Forms.Button()
        Me.radVerfuegbar = New System.Windows.Forms.RadioButton()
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
        Me.panData = New Priderex.Control.PanelBase()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dtsGeraet = New Priderex.Common.DbDataSet()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateName = New Priderex.Common.DbParameter()
        Me.dbpUpdateTakt = New Priderex.Common.DbParameter()
        Me.dbpUpdate5in2 = New Priderex.Common.DbParameter()
        Me.dbpUpdateBeginn = New Priderex.Common.DbParameter()
        Me.dbpUpdateText = New Priderex.Common.DbParameter()
        Me.dbcDelete = New Priderex.Common.DbCommand()
        Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteTableName = New Priderex.Common.DbParameter()
        Me.dbpDeletePrefix = New Priderex.Common.DbParameter()
        Me.dbpDeleteId = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertName = New Priderex.Common.DbParameter()
        Me.dbpInsertTakt = New Priderex.Common.DbParameter()
        Me.dbpInsert5in2 = New Priderex.Common.DbParameter()
        Me.dbpInsertBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.dbpInsertTagesansicht = New Priderex.Common.DbParameter()
        Me.dbpMandantBenKurz = New Priderex.Common.DbParameter()
        Me.dbpMandantAnmZeit = New Priderex.Common.DbParameter()
        Me.setVerfuegbarColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setNichtVerfuegbarColor = New Priderex.TelteVex.Database.DbSetting()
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
        Me.dbcGeraetegruppe = New Priderex.Common.DbCommand()
        Me.dbpGeraetegruppeBenKurz = New Priderex.Common.DbParameter()
        Me.dbpGeraetegruppeAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpGeraetegruppeGerId = New Priderex.Common.DbParameter()
        Me.dtsGeraetegruppe = New Priderex.Common.DbDataSet()
        Me.dbcClear = New Priderex.Common.DbCommand()
        Me.dbpClearBenKurz = New Priderex.Common.DbParameter()
        Me.dbpClearAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpClearId = New Priderex.Common.DbParameter()
        Me.dbcInsertGeraetegruppe = New Priderex.Common.DbCommand()
        Me.dbpInsertGeraetegruppeBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertGeraetegruppeAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertGeraetegruppeGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertGeraetegruppeGgrId = New Priderex.Common.DbParameter()
        Me.setHorizont = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcInit = New Priderex.Common.DbCommand()
        Me.dbpInitGerId = New Priderex.Common.DbParameter()
        Me.dbpInitBeginn = New Priderex.Common.DbParameter()
        Me.dbpInitEnde = New Priderex.Common.DbParameter()
        Me.dbpInitHorizont = New Priderex.Common.DbParameter()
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
        Me.setTakt = New Priderex.TelteVex.Database.DbSetting()
        Me.setBeginn = New Priderex.TelteVex.Database.DbSetting()
        Me.setSchichtwechsel = New Priderex.TelteVex.Database.DbSetting()
        Me.btnSchichtwechsel = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.setEnde = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcCheckLeistung = New Priderex.Common.DbCommand()
        Me.dbpCheckLeistungAnmId = New Priderex.Common.DbParameter()
        Me.dbpCheckLeistungLeiId = New Priderex.Common.DbParameter()
        Me.dbpCheckLeistungCreate = New Priderex.Common.DbParameter()
        Me.set5in2 = New Priderex.TelteVex.Database.DbSetting()
        Me.tabData.SuspendLayout()
        Me.tabAllgemein.SuspendLayout()
        Me.panAllgemein.SuspendLayout()
        Me.panAllgemeinRight.SuspendLayout()
        CType(Me.grdGeraetegruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panAllgemeinLeft.SuspendLayout()
        Me.tabVerfuegbarkeitszeit.SuspendLayout()
        Me.panArbeitszeitBottom.SuspendLayout()
        CType(Me.grpSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSettings.SuspendLayout()
        Me.panArbeitszeitTop2.SuspendLayout()
        Me.panZeitContainer.SuspendLayout()
        Me.panArbeitszeitTop1.SuspendLayout()
        Me.panArbeitszeitRight.SuspendLayout()
        Me.panArbeitszeitLeft.SuspendLayout()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Buttons.Add(Me.btnSchichtwechsel)
        Me.barCommand.Size = New System.Drawing.Size(662, 26)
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
        Me.tabData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabData.Controls.Add(Me.tabAllgemein)
        Me.tabData.Controls.Add(Me.tabVerfuegbarkeitszeit)
        Me.tabData.Location = New System.Drawing.Point(0, 0)
        Me.tabData.Name = "tabData"
        Me.tabData.SelectedIndex = 0
        Me.tabData.Size = New System.Drawing.Size(662, 363)
        Me.tabData.TabIndex = 0
        Me.tabData.ValidateName = "Data"
        '
        'tabAllgemein
        '
        Me.tabAllgemein.Controls.Add(Me.panAllgemein)
        Me.tabAllgemein.Location = New System.Drawing.Point(4, 22)
        Me.tabAllgemein.Name = "tabAllgemein"
        Me.tabAllgemein.Size = New System.Drawing.Size(654, 337)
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
        Me.panAllgemein.Size = New System.Drawing.Size(654, 337)
        Me.panAllgemein.TabIndex = 0
        Me.panAllgemein.ValidateName = "AllgemeinTop"
        '
        'panAllgemeinRight
        '
        Me.panAllgemeinRight.Controls.Add(Me.chk5in2)
        Me.panAllgemeinRight.Controls.Add(Me.grdGeraetegruppe)
        Me.panAllgemeinRight.Controls.Add(Me.lblTakt2)
        Me.panAllgemeinRight.Controls.Add(Me.numTakt)
        Me.panAllgemeinRight.Controls.Add(Me.txtText)
        Me.panAllgemeinRight.Controls.Add(Me.txtName)
        Me.panAllgemeinRight.Controls.Add(Me.txtKurzname)
        Me.panAllgemeinRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAllgemeinRight.Location = New System.Drawing.Point(120, 0)
        Me.panAllgemeinRight.Name = "panAllgemeinRight"
        Me.panAllgemeinRight.Size = New System.Drawing.Size(534, 337)
        Me.panAllgemeinRight.TabIndex = 1
        Me.panAllgemeinRight.ValidateName = "AllgemeinRight"
        '
        'chk5in2
        '
        Me.chk5in2.Location = New System.Drawing.Point(144, 39)
        Me.chk5in2.Name = "chk5in2"
        Me.chk5in2.Size = New System.Drawing.Size(136, 15)
        Me.chk5in2.TabIndex = 3
        Me.chk5in2.Text = "5 Termine in 2 Stunden"
        '
        'grdGeraetegruppe
        '
        Me.grdGeraetegruppe.AcceptsEscape = False
        Me.grdGeraetegruppe.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdGeraetegruppe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdGeraetegruppe.AutoSizeColumns = False
        Me.grdGeraetegruppe.BuiltInTextsData = resources.GetString("grdGeraetegruppe.BuiltInTextsData")
        Me.grdGeraetegruppe.CollapseCheckEnabled = False
        Me.grdGeraetegruppe.DataMember = "ST_GERAETEGRUPPE"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.grdGeraetegruppe.DesignTimeLayout = GridEXLayout2
        Me.grdGeraetegruppe.EnterKeyBehavior = CType(2, Janus.Windows.GridEX.EnterKeyBehavior)
        Me.grdGeraetegruppe.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdGeraetegruppe.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdGeraetegruppe.FocusStyle = CType(1, Janus.Windows.GridEX.FocusStyle)
        Me.grdGeraetegruppe.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdGeraetegruppe.GroupByBoxVisible = False
        Me.grdGeraetegruppe.HideSelection = CType(2, Janus.Windows.GridEX.HideSelection)
        Me.grdGeraetegruppe.IndexMember = "GGR_ID"
        Me.grdGeraetegruppe.Location = New System.Drawing.Point(10, 140)
        Me.grdGeraetegruppe.Name = "grdGeraetegruppe"
        Me.grdGeraetegruppe.RecordNavigator = True
        Me.grdGeraetegruppe.Size = New System.Drawing.Size(322, 189)
        Me.grdGeraetegruppe.TabIndex = 6
        Me.grdGeraetegruppe.TabKeyBehavior = CType(1, Janus.Windows.GridEX.TabKeyBehavior)
        Me.grdGeraetegruppe.TextMember = "GGR_KURZ"
        Me.grdGeraetegruppe.UpdateMode = CType(1, Janus.Windows.GridEX.UpdateMode)
        '
        'lblTakt2
        '
        Me.lblTakt2.Location = New System.Drawing.Point(74, 40)
        Me.lblTakt2.Name = "lblTakt2"
        Me.lblTakt2.Size = New System.Drawing.Size(46, 13)
        Me.lblTakt2.TabIndex = 2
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
        Me.numTakt.TabIndex = 1
        Me.numTakt.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.numTakt.ValidateName = "Takt"
        Me.numTakt.Value = 15
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(10, 96)
        Me.txtText.MaxLength = 1000
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(322, 34)
        Me.txtText.TabIndex = 5
        Me.txtText.ValidateName = "Text"
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.SystemColors.Info
        Me.txtName.Location = New System.Drawing.Point(10, 66)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Required = True
        Me.txtName.Size = New System.Drawing.Size(322, 20)
        Me.txtName.TabIndex = 4
        Me.txtName.ValidateName = "Name"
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
        Me.panAllgemeinLeft.Controls.Add(Me.lblGeraetegruppe)
        Me.panAllgemeinLeft.Controls.Add(Me.lblTakt)
        Me.panAllgemeinLeft.Controls.Add(Me.lblText)
        Me.panAllgemeinLeft.Controls.Add(Me.lblName)
        Me.panAllgemeinLeft.Controls.Add(Me.lblKurzname)
        Me.panAllgemeinLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panAllgemeinLeft.Location = New System.Drawing.Point(0, 0)
        Me.panAllgemeinLeft.Name = "panAllgemeinLeft"
        Me.panAllgemeinLeft.Size = New System.Drawing.Size(120, 337)
        Me.panAllgemeinLeft.TabIndex = 0
        '
        'lblGeraetegruppe
        '
        Me.lblGeraetegruppe.Location = New System.Drawing.Point(10, 144)
        Me.lblGeraetegruppe.Name = "lblGeraetegruppe"
        Me.lblGeraetegruppe.Size = New System.Drawing.Size(100, 13)
        Me.lblGeraetegruppe.TabIndex = 4
        Me.lblGeraetegruppe.Text = "Gerätegruppen"
        '
        'lblTakt
        '
        Me.lblTakt.Location = New System.Drawing.Point(10, 40)
        Me.lblTakt.Name = "lblTakt"
        Me.lblTakt.Size = New System.Drawing.Size(100, 13)
        Me.lblTakt.TabIndex = 1
        Me.lblTakt.Text = "Takt"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(10, 100)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(100, 13)
        Me.lblText.TabIndex = 3
        Me.lblText.Text = "Text"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(10, 70)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 13)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "Name"
        '
        'lblKurzname
        '
        Me.lblKurzname.Location = New System.Drawing.Point(10, 10)
        Me.lblKurzname.Name = "lblKurzname"
        Me.lblKurzname.Size = New System.Drawing.Size(100, 13)
        Me.lblKurzname.TabIndex = 0
        Me.lblKurzname.Text = "Kurzname"
        '
        'tabVerfuegbarkeitszeit
        '
        Me.tabVerfuegbarkeitszeit.Controls.Add(Me.panArbeitszeitBottom)
        Me.tabVerfuegbarkeitszeit.Controls.Add(Me.panArbeitszeitTop2)
        Me.tabVerfuegbarkeitszeit.Controls.Add(Me.panArbeitszeitTop1)
        Me.tabVerfuegbarkeitszeit.Location = New System.Drawing.Point(4, 22)
        Me.tabVerfuegbarkeitszeit.Name = "tabVerfuegbarkeitszeit"
        Me.tabVerfuegbarkeitszeit.Size = New System.Drawing.Size(654, 337)
        Me.tabVerfuegbarkeitszeit.TabIndex = 2
        Me.tabVerfuegbarkeitszeit.Text = "Verfügbarkeitszeit"
        '
        'panArbeitszeitBottom
        '
        Me.panArbeitszeitBottom.Controls.Add(Me.grpSettings)
        Me.panArbeitszeitBottom.Dock = System.Windows.Forms.DockStyle.Top
        Me.panArbeitszeitBottom.Location = New System.Drawing.Point(0, 286)
        Me.panArbeitszeitBottom.Name = "panArbeitszeitBottom"
        Me.panArbeitszeitBottom.Size = New System.Drawing.Size(654, 38)
        Me.panArbeitszeitBottom.TabIndex = 1
        '
        'grpSettings
        '
        Me.grpSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSettings.Controls.Add(Me.btnNichtVerfuegbar)
        Me.grpSettings.Controls.Add(Me.radNichtVerfuegbar)
        Me.grpSettings.Controls.Add(Me.btnVerfuegbar)
        Me.grpSettings.Controls.Add(Me.radVerfuegbar)
        Me.grpSettings.Location = New System.Drawing.Point(4, 0)
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.Size = New System.Drawing.Size(647, 36)
        Me.grpSettings.TabIndex = 0
        Me.grpSettings.ValidateName = "Settings"
        '
        'btnNichtVerfuegbar
        '
        Me.btnNichtVerfuegbar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNichtVerfuegbar.Location = New System.Drawing.Point(252, 12)
        Me.btnNichtVerfuegbar.Name = "btnNichtVerfuegbar"
        Me.btnNichtVerfuegbar.Size = New System.Drawing.Size(50, 18)
        Me.btnNichtVerfuegbar.TabIndex = 3
        '
        'radNichtVerfuegbar
        '
        Me.radNichtVerfuegbar.Location = New System.Drawing.Point(148, 14)
        Me.radNichtVerfuegbar.Name = "radNichtVerfuegbar"
        Me.radNichtVerfuegbar.Size = New System.Drawing.Size(100, 16)
        Me.radNichtVerfuegbar.TabIndex = 2
        Me.radNichtVerfuegbar.Text = "Nicht verfügbar"
        '
        'btnVerfuegbar
        '
        Me.btnVerfuegbar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnVerfuegbar.Location = New System.Drawing.Point(84, 12)
        Me.btnVerfuegbar.Name = "btnVerfuegbar"
        Me.btnVerfuegbar.Size = New System.Drawing.Size(50, 18)
        Me.btnVerfuegbar.TabIndex = 1
        '
        'radVerfuegbar
        '
        Me.radVerfuegbar.Checked = True
        Me.radVerfuegbar.Location = New System.Drawing.Point(8, 14)
        Me.radVerfuegbar.Name = "radVerfuegbar"
        Me.radVerfuegbar.Size = New System.Drawing.Size(72, 16)
        Me.radVerfuegbar.TabIndex = 0
        Me.radVerfuegbar.TabStop = True
        Me.radVerfuegbar.Text = "Verfügbar"
        '
        'panArbeitszeitTop2
        '
        Me.panArbeitszeitTop2.Controls.Add(Me.panZeitContainer)
        Me.panArbeitszeitTop2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panArbeitszeitTop2.Location = New System.Drawing.Point(0, 32)
        Me.panArbeitszeitTop2.Name = "panArbeitszeitTop2"
        Me.panArbeitszeitTop2.Size = New System.Drawing.Size(654, 254)
        Me.panArbeitszeitTop2.TabIndex = 0
        '
        'panZeitContainer
        '
        Me.panZeitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panZeitContainer.AutoScroll = True
        Me.panZeitContainer.Controls.Add(Me.grdPlan)
        Me.panZeitContainer.Location = New System.Drawing.Point(4, 2)
        Me.panZeitContainer.Name = "panZeitContainer"
        Me.panZeitContainer.Size = New System.Drawing.Size(646, 250)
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
        Me.panArbeitszeitTop1.Size = New System.Drawing.Size(654, 32)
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
        Me.panArbeitszeitRight.Size = New System.Drawing.Size(534, 32)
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
        Me.calBeginn.DateFormat = CType(4, Janus.Windows.CalendarCombo.DateFormat)
        Me.calBeginn.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calBeginn.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calBeginn.DropDownCalendar.Name = ""
        Me.calBeginn.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calBeginn.DropDownCalendar.TabIndex = 0
        Me.calBeginn.DropDownCalendar.VisualStyle = CType(1, Janus.Windows.CalendarCombo.VisualStyle)
        Me.calBeginn.IsNullDate = True
        Me.calBeginn.Location = New System.Drawing.Point(224, 6)
        Me.calBeginn.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calBeginn.MaxValue = New Date(0L)
        Me.calBeginn.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calBeginn.MinValue = New Date(0L)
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
        Me.calTimestamp.DropDownCalendar.VisualStyle = CType(1, Janus.Windows.CalendarCombo.VisualStyle)
        Me.calTimestamp.EditStyle = CType(1, Janus.Windows.CalendarCombo.EditStyle)
        Me.calTimestamp.Enabled = False
        Me.calTimestamp.IsNullDate = True
        Me.calTimestamp.Location = New System.Drawing.Point(430, 6)
        Me.calTimestamp.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calTimestamp.MaxValue = New Date(0L)
        Me.calTimestamp.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calTimestamp.MinValue = New Date(0L)
        Me.calTimestamp.Name = "calTimestamp"
        Me.calTimestamp.Nullable = True
        Me.calTimestamp.NullButtonText = "Kein"
        Me.calTimestamp.Size = New System.Drawing.Size(100, 20)
        Me.calTimestamp.TabIndex = 3
        Me.calTimestamp.TodayButtonText = "Heute"
        Me.calTimestamp.ValidateName = "gültig ab"
        Me.calTimestamp.ValueFixed = False
        '
        'lblTimestamp
        '
        Me.lblTimestamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTimestamp.Location = New System.Drawing.Point(370, 10)
        Me.lblTimestamp.Name = "lblTimestamp"
        Me.lblTimestamp.Size = New System.Drawing.Size(52, 13)
        Me.lblTimestamp.TabIndex = 2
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
        Me.lblStunden.Text = "Verfügbar gesamt"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.tabData)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Padding = New System.Windows.Forms.Padding(0, 26, 0, 0)
        Me.panData.Size = New System.Drawing.Size(662, 363)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_GERAET where GER_ID = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dtsGeraet
        '
        Me.dtsGeraet.IndexValue = Nothing
        Me.dtsGeraet.Name = "dtsGeraet"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_GERAET"
        Me.dbcUpdate.CommandTimeout = 0
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTakt)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdate5in2)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBeginn)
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
        'dbpUpdateKurz
        '
        Me.dbpUpdateKurz.ParameterName = "@kurz"
        '
        'dbpUpdateName
        '
        Me.dbpUpdateName.ParameterName = "@name"
        '
        'dbpUpdateTakt
        '
        Me.dbpUpdateTakt.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTakt.ParameterName = "@takt"
        '
        'dbpUpdate5in2
        '
        Me.dbpUpdate5in2.DbType = System.Data.DbType.[Boolean]
        Me.dbpUpdate5in2.ParameterName = "@5in2"
        '
        'dbpUpdateBeginn
        '
        Me.dbpUpdateBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateBeginn.ParameterName = "@beginn"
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
        Me.dbpDeleteTableName.Value = "ST_GERAET"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "GER"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteId.ParameterName = "@id"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_GERAET"
        Me.dbcInsert.CommandTimeout = 0
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertName)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTakt)
        Me.dbcInsert.Parameters.Add(Me.dbpInsert5in2)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBeginn)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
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
        'dbpInsertName
        '
        Me.dbpInsertName.ParameterName = "@name"
        '
        'dbpInsertTakt
        '
        Me.dbpInsertTakt.DbType = System.Data.DbType.Int32
        Me.dbpInsertTakt.ParameterName = "@takt"
        '
        'dbpInsert5in2
        '
        Me.dbpInsert5in2.DbType = System.Data.DbType.[Boolean]
        Me.dbpInsert5in2.ParameterName = "@5in2"
        '
        'dbpInsertBeginn
        '
        Me.dbpInsertBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertBeginn.ParameterName = "@beginn"
        '
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbpInsertTagesansicht
        '
        Me.dbpInsertTagesansicht.ParameterName = "@tagesansicht"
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
        'setVerfuegbarColor
        '
        Me.setVerfuegbarColor.DefaultValue = "LightGreen"
        Me.setVerfuegbarColor.Group = "GeraetPlanStatusColor"
        Me.setVerfuegbarColor.SettingName = "VERFUEGBAR"
        '
        'setNichtVerfuegbarColor
        '
        Me.setNichtVerfuegbarColor.DefaultValue = "ForestGreen"
        Me.setNichtVerfuegbarColor.Group = "GeraetPlanStatusColor"
        Me.setNichtVerfuegbarColor.SettingName = "NICHTVERFUEGBAR"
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
        'dbcGeraetegruppe
        '
        Me.dbcGeraetegruppe.CommandText = "PRC_FILL_GERAETEGRUPPE_GERAET"
        Me.dbcGeraetegruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGeraetegruppe.HasResult = False
        Me.dbcGeraetegruppe.Name = "dbcGeraetegruppe"
        Me.dbcGeraetegruppe.Parameters.Add(Me.dbpGeraetegruppeBenKurz)
        Me.dbcGeraetegruppe.Parameters.Add(Me.dbpGeraetegruppeAnmZeit)
        Me.dbcGeraetegruppe.Parameters.Add(Me.dbpGeraetegruppeGerId)
        Me.dbcGeraetegruppe.PrimaryKey = "GGR_ID"
        Me.dbcGeraetegruppe.TableName = "ST_GERAETEGRUPPE"
        Me.dbcGeraetegruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGeraetegruppeBenKurz
        '
        Me.dbpGeraetegruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpGeraetegruppeAnmZeit
        '
        Me.dbpGeraetegruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpGeraetegruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGeraetegruppeGerId
        '
        Me.dbpGeraetegruppeGerId.DbType = System.Data.DbType.Int32
        Me.dbpGeraetegruppeGerId.ParameterName = "@ger_id"
        '
        'dtsGeraetegruppe
        '
        Me.dtsGeraetegruppe.IndexMember = "GGR_ID"
        Me.dtsGeraetegruppe.IndexValue = Nothing
        Me.dtsGeraetegruppe.Name = "dtsGeraetegruppe"
        '
        'dbcClear
        '
        Me.dbcClear.CommandText = "PRC_CLEAR_GERAET"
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
        'dbcInsertGeraetegruppe
        '
        Me.dbcInsertGeraetegruppe.CommandText = "PRC_INSERT_GERAET_GERAETEGRUPPE"
        Me.dbcInsertGeraetegruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertGeraetegruppe.HasResult = False
        Me.dbcInsertGeraetegruppe.Name = "dbcInsertGeraetegruppe"
        Me.dbcInsertGeraetegruppe.Parameters.Add(Me.dbpInsertGeraetegruppeBenKurz)
        Me.dbcInsertGeraetegruppe.Parameters.Add(Me.dbpInsertGeraetegruppeAnmZeit)
        Me.dbcInsertGeraetegruppe.Parameters.Add(Me.dbpInsertGeraetegruppeGerId)
        Me.dbcInsertGeraetegruppe.Parameters.Add(Me.dbpInsertGeraetegruppeGgrId)
        Me.dbcInsertGeraetegruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertGeraetegruppeBenKurz
        '
        Me.dbpInsertGeraetegruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertGeraetegruppeAnmZeit
        '
        Me.dbpInsertGeraetegruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertGeraetegruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertGeraetegruppeGerId
        '
        Me.dbpInsertGeraetegruppeGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGeraetegruppeGerId.ParameterName = "@ger_id"
        '
        'dbpInsertGeraetegruppeGgrId
        '
        Me.dbpInsertGeraetegruppeGgrId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGeraetegruppeGgrId.ParameterName = "@ggr_id"
        '
        'setHorizont
        '
        Me.setHorizont.DefaultValue = "42"
        Me.setHorizont.Group = "Global"
        Me.setHorizont.SettingName = "TerminHorizont"
        '
        'dbcInit
        '
        Me.dbcInit.CommandText = "PRC_INIT_GERAET_ZEITRAUM"
        Me.dbcInit.CommandTimeout = 0
        Me.dbcInit.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInit.HasResult = False
        Me.dbcInit.Name = "dbcInit"
        Me.dbcInit.Parameters.Add(Me.dbpInitGerId)
        Me.dbcInit.Parameters.Add(Me.dbpInitBeginn)
        Me.dbcInit.Parameters.Add(Me.dbpInitEnde)
        Me.dbcInit.Parameters.Add(Me.dbpInitHorizont)
        Me.dbcInit.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInitGerId
        '
        Me.dbpInitGerId.DbType = System.Data.DbType.Int32
        Me.dbpInitGerId.ParameterName = "@ger_id"
        '
        'dbpInitBeginn
        '
        Me.dbpInitBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInitBeginn.ParameterName = "@beginn"
        '
        'dbpInitEnde
        '
        Me.dbpInitEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInitEnde.ParameterName = "@ende"
        '
        'dbpInitHorizont
        '
        Me.dbpInitHorizont.DbType = System.Data.DbType.Int32
        Me.dbpInitHorizont.ParameterName = "@horizont"
        '
        'setInit
        '
        Me.setInit.DefaultValue = "True"
        Me.setInit.Group = "Global"
        Me.setInit.SettingName = "Init"
        '
        'dbcCheck
        '
        Me.dbcCheck.CommandText = "PRC_CHECK_GERAET"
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
        'setEnde
        '
        Me.setEnde.DefaultValue = "01.01.1900 20:00:00"
        Me.setEnde.Group = "Global"
        Me.setEnde.SettingName = "Ende"
        '
        'dbcCheckLeistung
        '
        Me.dbcCheckLeistung.CommandText = "PRC_CHECK_LEISTUNG_GERAET"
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
        Me.dbpCheckLeistungCreate.DbType = System.Data.DbType.[Boolean]
        Me.dbpCheckLeistungCreate.ParameterName = "@create"
        Me.dbpCheckLeistungCreate.Value = "True"
        '
        'set5in2
        '
        Me.set5in2.DefaultValue = "False"
        Me.set5in2.Group = "Global"
        Me.set5in2.SettingName = "5in2"
        '
        'GeraetDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 389)
        Me.Controls.Add(Me.panData)
        Me.Dirty = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(670, 416)
        Me.Name = "GeraetDialog"
        Me.Text = "Gerät"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.tabData.ResumeLayout(False)
        Me.tabAllgemein.ResumeLayout(False)
        Me.panAllgemein.ResumeLayout(False)
        Me.panAllgemeinRight.ResumeLayout(False)
        Me.panAllgemeinRight.PerformLayout()
        CType(Me.grdGeraetegruppe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panAllgemeinLeft.ResumeLayout(False)
        Me.tabVerfuegbarkeitszeit.ResumeLayout(False)
        Me.panArbeitszeitBottom.ResumeLayout(False)
        CType(Me.grpSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSettings.ResumeLayout(False)
        Me.panArbeitszeitTop2.ResumeLayout(False)
        Me.panZeitContainer.ResumeLayout(False)
        Me.panArbeitszeitTop1.ResumeLayout(False)
        Me.panArbeitszeitRight.ResumeLayout(False)
        Me.panArbeitszeitRight.PerformLayout()
        Me.panArbeitszeitLeft.ResumeLayout(False)
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabAllgemein As System.Windows.Forms.TabPage
    Friend WithEvents tabData As Priderex.Control.TabControlBase
    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents panAllgemein As Priderex.Control.PanelBase
    Friend WithEvents panAllgemeinLeft As System.Windows.Forms.Panel
    Friend WithEvents panAllgemeinRight As Priderex.Control.PanelBase
    Friend WithEvents txtKurzname As Priderex.Control.TextBoxBase
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbcDelete As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As Priderex.Control.TextBoxBase
    Friend WithEvents lblKurzname As System.Windows.Forms.Label
    Friend WithEvents txtName As Priderex.Control.TextBoxBase
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents dtsGeraet As Priderex.Common.DbDataSet
    Friend WithEvents dbpUpdateName As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertName As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertText As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTakt As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTakt As Priderex.Common.DbParameter
    Friend WithEvents lblTakt As System.Windows.Forms.Label
    Friend WithEvents numTakt As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblTakt2 As System.Windows.Forms.Label
    Friend WithEvents dbpMandantBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpMandantAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKurz As Priderex.Common.DbParameter
    Friend WithEvents panArbeitszeitTop1 As Priderex.Control.PanelBase
    Friend WithEvents panArbeitszeitTop2 As System.Windows.Forms.Panel
    Friend WithEvents panArbeitszeitBottom As System.Windows.Forms.Panel
    Friend WithEvents panArbeitszeitLeft As System.Windows.Forms.Panel
    Friend WithEvents panArbeitszeitRight As Priderex.Control.PanelBase
    Friend WithEvents lblStunden As System.Windows.Forms.Label
    Friend WithEvents panZeitContainer As System.Windows.Forms.Panel
    Friend WithEvents grdPlan As Priderex.Control.TimeStatusGrid
    Friend WithEvents grpSettings As Priderex.Control.GroupBoxBase
    Friend WithEvents radVerfuegbar As System.Windows.Forms.RadioButton
    Friend WithEvents btnVerfuegbar As System.Windows.Forms.Button
    Friend WithEvents radNichtVerfuegbar As System.Windows.Forms.RadioButton
    Friend WithEvents setVerfuegbarColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setNichtVerfuegbarColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setGeschlossenColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents btnNichtVerfuegbar As System.Windows.Forms.Button
    Friend WithEvents dbcLoadPlan As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadPlanBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPlanAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpMandantPlanBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpMandantPlanAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbcClearPlan As Priderex.Common.DbCommand
    Friend WithEvents dbpClearPlanBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanPatId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertPlan As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertPlanBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanWochentag As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanWert As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanStatus As Priderex.Common.DbParameter
    Friend WithEvents txtStunden As Priderex.Control.TextBoxBase
    Friend WithEvents lblStunden2 As System.Windows.Forms.Label
    Friend WithEvents dbcMandantPlan As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadPlanMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPlanRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPlanGerId As Priderex.Common.DbParameter
    Friend WithEvents dbcGeraetegruppe As Priderex.Common.DbCommand
    Friend WithEvents dbpGeraetegruppeBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetegruppeAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dtsGeraetegruppe As Priderex.Common.DbDataSet
    Friend WithEvents dbcClear As Priderex.Common.DbCommand
    Friend WithEvents dbpClearBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpClearAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertGeraetegruppe As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertGeraetegruppeBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGeraetegruppeAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents lblGeraetegruppe As System.Windows.Forms.Label
    Friend WithEvents grdGeraetegruppe As Priderex.Control.GridExBase
    Friend WithEvents dbpGeraetegruppeGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGeraetegruppeGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGeraetegruppeGgrId As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteTableName As Priderex.Common.DbParameter
    Friend WithEvents dbpDeletePrefix As Priderex.Common.DbParameter
    Friend WithEvents tabVerfuegbarkeitszeit As System.Windows.Forms.TabPage
    Friend WithEvents dbpMandantPlanWert As Priderex.Common.DbParameter
    Friend WithEvents setHorizont As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbcInit As Priderex.Common.DbCommand
    Friend WithEvents dbpInitGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInitBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInitEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInitHorizont As Priderex.Common.DbParameter
    Friend WithEvents setInit As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbcCheck As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckId As Priderex.Common.DbParameter
    Friend WithEvents dbcDeleteKalender As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteKalenderBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteKalenderAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteKalenderMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteKalenderRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteKalenderGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPlanBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPlanEnde As Priderex.Common.DbParameter
    Friend WithEvents setTakt As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setBeginn As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setEnde As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpClearId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanGuid As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanTimestamp As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanTimestamp As Priderex.Common.DbParameter
    Friend WithEvents calTimestamp As Priderex.Control.CalendarComboBase
    Friend WithEvents lblTimestamp As System.Windows.Forms.Label
    Friend WithEvents setSchichtwechsel As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents btnSchichtwechsel As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents dbcCheckLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckLeistungAnmId As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckLeistungLeiId As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckLeistungCreate As Priderex.Common.DbParameter
    Friend WithEvents calBeginn As Priderex.Control.CalendarComboBase
    Friend WithEvents lblBeginn2 As System.Windows.Forms.Label
    Friend WithEvents lblBeginn As System.Windows.Forms.Label
    Friend WithEvents dbpUpdateBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertBeginn As Priderex.Common.DbParameter
    Friend WithEvents chk5in2 As Priderex.Control.CheckBoxBase
    Friend WithEvents dbpInsert5in2 As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdate5in2 As Priderex.Common.DbParameter
    Friend WithEvents set5in2 As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpInsertTagesansicht As Priderex.Common.DbParameter
End Class
