Partial Class PlanDialog
    Inherits Priderex.Control.DialogBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlanDialog))
        Me.panData = New Priderex.Control.PanelBase()
        Me.panTop2 = New Priderex.Control.PanelBase()
        Me.panZeitContainer = New System.Windows.Forms.Panel()
        Me.grdPlan = New Priderex.Control.TimeStatusGrid()
        Me.panTop1 = New Priderex.Control.PanelBase()
        Me.panArbeitszeitRight = New System.Windows.Forms.Panel()
        Me.lblStunden2 = New System.Windows.Forms.Label()
        Me.txtStunden = New Priderex.Control.TextBoxBase()
        Me.panArbeitszeitLeft = New System.Windows.Forms.Panel()
        Me.lblStunden = New System.Windows.Forms.Label()
        Me.panBottom1 = New System.Windows.Forms.Panel()
        Me.grpSettings1 = New Priderex.Control.GroupBoxBase()
        Me.btnAbwesend = New System.Windows.Forms.Button()
        Me.radAbwesend = New System.Windows.Forms.RadioButton()
        Me.radBereitschaft = New System.Windows.Forms.RadioButton()
        Me.btnBereitschaft = New System.Windows.Forms.Button()
        Me.btnPause = New System.Windows.Forms.Button()
        Me.btnArbeitszeit = New System.Windows.Forms.Button()
        Me.radPause = New System.Windows.Forms.RadioButton()
        Me.radArbeitszeit = New System.Windows.Forms.RadioButton()
        Me.panBottom2 = New System.Windows.Forms.Panel()
        Me.grpSettings2 = New Priderex.Control.GroupBoxBase()
        Me.btnNichtVerfuegbar = New System.Windows.Forms.Button()
        Me.radNichtVerfuegbar = New System.Windows.Forms.RadioButton()
        Me.btnVerfuegbar = New System.Windows.Forms.Button()
        Me.radVerfuegbar = New System.Windows.Forms.RadioButton()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateName = New Priderex.Common.DbParameter()
        Me.dbpUpdateText = New Priderex.Common.DbParameter()
        Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteTableName = New Priderex.Common.DbParameter()
        Me.dbpDeletePrefix = New Priderex.Common.DbParameter()
        Me.dbpDeleteId = New Priderex.Common.DbParameter()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertTyp = New Priderex.Common.DbParameter()
        Me.dbpInsertName = New Priderex.Common.DbParameter()
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.dbpInsertMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertGerId = New Priderex.Common.DbParameter()
        Me.dbpSpalteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSpalteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSpalteKalId = New Priderex.Common.DbParameter()
        Me.dbpClearBenKurz = New Priderex.Common.DbParameter()
        Me.dbpClearAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpClearId = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteKalId = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteWochentag = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteFolge = New Priderex.Common.DbParameter()
        Me.dbcMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbpMitarbeiterId = New Priderex.Common.DbParameter()
        Me.dtsMitarbeiter = New Priderex.Common.DbDataSet()
        Me.dbcRaum = New Priderex.Common.DbCommand()
        Me.dbpRaumId = New Priderex.Common.DbParameter()
        Me.dtsRaum = New Priderex.Common.DbDataSet()
        Me.dbcGeraet = New Priderex.Common.DbCommand()
        Me.dbpGeraetId = New Priderex.Common.DbParameter()
        Me.dtsGeraet = New Priderex.Common.DbDataSet()
        Me.setPauseColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setBereitschaftColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setArbeitszeitColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setAbwesendColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setGeschlossenColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setRaumNichtVerfuegbarColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setRaumVerfuegbarColor = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcLoadPlan = New Priderex.Common.DbCommand()
        Me.dbpLoadPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanBeginn = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanEnde = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanMitId = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanRauId = New Priderex.Common.DbParameter()
        Me.dbpLoadPlanGerId = New Priderex.Common.DbParameter()
        Me.dbcMandantPlan = New Priderex.Common.DbCommand()
        Me.dbpMandantPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpMandantPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpMandantPlanWert = New Priderex.Common.DbParameter()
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
        Me.dbcInitMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbpInitMitarbeiterMitId = New Priderex.Common.DbParameter()
        Me.dbpInitMitarbeiterBeginn = New Priderex.Common.DbParameter()
        Me.dbpInitMitarbeiterEnde = New Priderex.Common.DbParameter()
        Me.dbpInitMitarbeiterHorizont = New Priderex.Common.DbParameter()
        Me.dbcInitRaum = New Priderex.Common.DbCommand()
        Me.dbpInitRaumRauId = New Priderex.Common.DbParameter()
        Me.dbpInitRaumBeginn = New Priderex.Common.DbParameter()
        Me.dbpInitRaumEnde = New Priderex.Common.DbParameter()
        Me.dbpInitRaumHorizont = New Priderex.Common.DbParameter()
        Me.dbcInitGeraet = New Priderex.Common.DbCommand()
        Me.dbpInitGeraetGerId = New Priderex.Common.DbParameter()
        Me.dbpInitGeraetBeginn = New Priderex.Common.DbParameter()
        Me.dbpInitGeraetEnde = New Priderex.Common.DbParameter()
        Me.dbpInitGeraetHorizont = New Priderex.Common.DbParameter()
        Me.setHorizont = New Priderex.TelteVex.Database.DbSetting()
        Me.setInit = New Priderex.TelteVex.Database.DbSetting()
        Me.btnCopy = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnRestore = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.setPlanCheckPast = New Priderex.TelteVex.Database.DbSetting()
        Me.setBeginn = New Priderex.TelteVex.Database.DbSetting()
        Me.setEnde = New Priderex.TelteVex.Database.DbSetting()
        Me.setGeraetVerfuegbarColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setGeraetNichtVerfuegbarColor = New Priderex.TelteVex.Database.DbSetting()
        Me.panData.SuspendLayout()
        Me.panTop2.SuspendLayout()
        Me.panZeitContainer.SuspendLayout()
        Me.panTop1.SuspendLayout()
        Me.panArbeitszeitRight.SuspendLayout()
        Me.panArbeitszeitLeft.SuspendLayout()
        Me.panBottom1.SuspendLayout()
        CType(Me.grpSettings1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSettings1.SuspendLayout()
        Me.panBottom2.SuspendLayout()
        CType(Me.grpSettings2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSettings2.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Buttons.Add(Me.btnCopy)
        Me.barCommand.Buttons.Add(Me.btnRestore)
        Me.barCommand.Size = New System.Drawing.Size(656, 26)
        Me.barCommand.TabIndex = 0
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
        Me.imlCommand.Images.SetKeyName(3, "Right.ico")
        Me.imlCommand.Images.SetKeyName(4, "Left.ico")
        '
        'panData
        '
        Me.panData.Controls.Add(Me.panTop2)
        Me.panData.Controls.Add(Me.panTop1)
        Me.panData.Controls.Add(Me.panBottom1)
        Me.panData.Controls.Add(Me.panBottom2)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Padding = New System.Windows.Forms.Padding(0, 26, 0, 0)
        Me.panData.Size = New System.Drawing.Size(656, 357)
        Me.panData.TabIndex = 1
        Me.panData.ValidateName = "Data"
        '
        'panTop2
        '
        Me.panTop2.Controls.Add(Me.panZeitContainer)
        Me.panTop2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop2.Location = New System.Drawing.Point(0, 58)
        Me.panTop2.Name = "panTop2"
        Me.panTop2.Size = New System.Drawing.Size(656, 223)
        Me.panTop2.TabIndex = 1
        Me.panTop2.ValidateName = "panTop2"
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
        Me.panZeitContainer.Size = New System.Drawing.Size(648, 218)
        Me.panZeitContainer.TabIndex = 1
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
        'panTop1
        '
        Me.panTop1.Controls.Add(Me.panArbeitszeitRight)
        Me.panTop1.Controls.Add(Me.panArbeitszeitLeft)
        Me.panTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop1.Location = New System.Drawing.Point(0, 26)
        Me.panTop1.Name = "panTop1"
        Me.panTop1.Size = New System.Drawing.Size(656, 32)
        Me.panTop1.TabIndex = 0
        Me.panTop1.ValidateName = "panTop1"
        '
        'panArbeitszeitRight
        '
        Me.panArbeitszeitRight.Controls.Add(Me.lblStunden2)
        Me.panArbeitszeitRight.Controls.Add(Me.txtStunden)
        Me.panArbeitszeitRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panArbeitszeitRight.Location = New System.Drawing.Point(120, 0)
        Me.panArbeitszeitRight.Name = "panArbeitszeitRight"
        Me.panArbeitszeitRight.Size = New System.Drawing.Size(536, 32)
        Me.panArbeitszeitRight.TabIndex = 1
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
        Me.txtStunden.BackColor = System.Drawing.SystemColors.Window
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
        'panBottom1
        '
        Me.panBottom1.Controls.Add(Me.grpSettings1)
        Me.panBottom1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom1.Location = New System.Drawing.Point(0, 281)
        Me.panBottom1.Name = "panBottom1"
        Me.panBottom1.Size = New System.Drawing.Size(656, 38)
        Me.panBottom1.TabIndex = 2
        '
        'grpSettings1
        '
        Me.grpSettings1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSettings1.Controls.Add(Me.btnAbwesend)
        Me.grpSettings1.Controls.Add(Me.radAbwesend)
        Me.grpSettings1.Controls.Add(Me.radBereitschaft)
        Me.grpSettings1.Controls.Add(Me.btnBereitschaft)
        Me.grpSettings1.Controls.Add(Me.btnPause)
        Me.grpSettings1.Controls.Add(Me.btnArbeitszeit)
        Me.grpSettings1.Controls.Add(Me.radPause)
        Me.grpSettings1.Controls.Add(Me.radArbeitszeit)
        Me.grpSettings1.Location = New System.Drawing.Point(4, 0)
        Me.grpSettings1.Name = "grpSettings1"
        Me.grpSettings1.Size = New System.Drawing.Size(648, 36)
        Me.grpSettings1.TabIndex = 0
        Me.grpSettings1.ValidateName = "Settings1"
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
        'panBottom2
        '
        Me.panBottom2.Controls.Add(Me.grpSettings2)
        Me.panBottom2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom2.Location = New System.Drawing.Point(0, 319)
        Me.panBottom2.Name = "panBottom2"
        Me.panBottom2.Size = New System.Drawing.Size(656, 38)
        Me.panBottom2.TabIndex = 2
        '
        'grpSettings2
        '
        Me.grpSettings2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSettings2.Controls.Add(Me.btnNichtVerfuegbar)
        Me.grpSettings2.Controls.Add(Me.radNichtVerfuegbar)
        Me.grpSettings2.Controls.Add(Me.btnVerfuegbar)
        Me.grpSettings2.Controls.Add(Me.radVerfuegbar)
        Me.grpSettings2.Location = New System.Drawing.Point(4, 0)
        Me.grpSettings2.Name = "grpSettings2"
        Me.grpSettings2.Size = New System.Drawing.Size(648, 36)
        Me.grpSettings2.TabIndex = 1
        Me.grpSettings2.ValidateName = "Settings2"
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
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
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
        'dbpUpdateText
        '
        Me.dbpUpdateText.ParameterName = "@text"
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
        Me.dbpDeleteTableName.Value = "ST_KALENDER"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "KAL"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteId.ParameterName = "@id"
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
        Me.dbpInsertTyp.Value = "0"
        '
        'dbpInsertName
        '
        Me.dbpInsertName.ParameterName = "@name"
        '
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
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
        'dbpSpalteBenKurz
        '
        Me.dbpSpalteBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpSpalteAnmZeit
        '
        Me.dbpSpalteAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSpalteAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpSpalteKalId
        '
        Me.dbpSpalteKalId.DbType = System.Data.DbType.Int32
        Me.dbpSpalteKalId.ParameterName = "@kal_id"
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
        'dbpInsertSpalteBenKurz
        '
        Me.dbpInsertSpalteBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertSpalteAnmZeit
        '
        Me.dbpInsertSpalteAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSpalteAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertSpalteKalId
        '
        Me.dbpInsertSpalteKalId.DbType = System.Data.DbType.Int32
        Me.dbpInsertSpalteKalId.ParameterName = "@kal_id"
        '
        'dbpInsertSpalteMitId
        '
        Me.dbpInsertSpalteMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertSpalteMitId.ParameterName = "@mit_id"
        '
        'dbpInsertSpalteRauId
        '
        Me.dbpInsertSpalteRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertSpalteRauId.ParameterName = "@rau_id"
        '
        'dbpInsertSpalteGerId
        '
        Me.dbpInsertSpalteGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertSpalteGerId.ParameterName = "@ger_id"
        '
        'dbpInsertSpalteWochentag
        '
        Me.dbpInsertSpalteWochentag.DbType = System.Data.DbType.Int32
        Me.dbpInsertSpalteWochentag.ParameterName = "@wochentag"
        '
        'dbpInsertSpalteFolge
        '
        Me.dbpInsertSpalteFolge.DbType = System.Data.DbType.Int32
        Me.dbpInsertSpalteFolge.ParameterName = "@folge"
        '
        'dbcMitarbeiter
        '
        Me.dbcMitarbeiter.CommandText = "select * from ST_MITARBEITER where MIT_ID = ?"
        Me.dbcMitarbeiter.Name = "dbcMitarbeiter"
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterId)
        Me.dbcMitarbeiter.PrimaryKey = "MIT_ID"
        Me.dbcMitarbeiter.TableName = "ST_MITARBEITER"
        Me.dbcMitarbeiter.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpMitarbeiterId
        '
        Me.dbpMitarbeiterId.DbType = System.Data.DbType.Int32
        Me.dbpMitarbeiterId.ParameterName = "@id"
        '
        'dtsMitarbeiter
        '
        Me.dtsMitarbeiter.IndexValue = Nothing
        Me.dtsMitarbeiter.Name = "dtsMitarbeiter"
        '
        'dbcRaum
        '
        Me.dbcRaum.CommandText = "select * from ST_RAUM where RAU_ID = ?"
        Me.dbcRaum.Name = "dbcRaum"
        Me.dbcRaum.Parameters.Add(Me.dbpRaumId)
        Me.dbcRaum.PrimaryKey = "RAU_ID"
        Me.dbcRaum.TableName = "ST_RAUM"
        Me.dbcRaum.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpRaumId
        '
        Me.dbpRaumId.DbType = System.Data.DbType.Int32
        Me.dbpRaumId.ParameterName = "@id"
        '
        'dtsRaum
        '
        Me.dtsRaum.IndexValue = Nothing
        Me.dtsRaum.Name = "dtsRaum"
        '
        'dbcGeraet
        '
        Me.dbcGeraet.CommandText = "select * from ST_GERAET where GER_ID = ?"
        Me.dbcGeraet.Name = "dbcGeraet"
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetId)
        Me.dbcGeraet.PrimaryKey = "GER_ID"
        Me.dbcGeraet.TableName = "ST_GERAET"
        Me.dbcGeraet.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGeraetId
        '
        Me.dbpGeraetId.DbType = System.Data.DbType.Int32
        Me.dbpGeraetId.ParameterName = "@id"
        '
        'dtsGeraet
        '
        Me.dtsGeraet.IndexValue = Nothing
        Me.dtsGeraet.Name = "dtsGeraet"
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
        'setArbeitszeitColor
        '
        Me.setArbeitszeitColor.DefaultValue = "Beige"
        Me.setArbeitszeitColor.Group = "MitarbeiterPlanStatusColor"
        Me.setArbeitszeitColor.SettingName = "ARBEITSZEIT"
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
        'setRaumNichtVerfuegbarColor
        '
        Me.setRaumNichtVerfuegbarColor.DefaultValue = "SteelBlue"
        Me.setRaumNichtVerfuegbarColor.Group = "RaumPlanStatusColor"
        Me.setRaumNichtVerfuegbarColor.SettingName = "NICHTVERFUEGBAR"
        '
        'setRaumVerfuegbarColor
        '
        Me.setRaumVerfuegbarColor.DefaultValue = "LightBlue"
        Me.setRaumVerfuegbarColor.Group = "RaumPlanStatusColor"
        Me.setRaumVerfuegbarColor.SettingName = "VERFUEGBAR"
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
        'dbpMandantPlanBenKurz
        '
        Me.dbpMandantPlanBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpMandantPlanAnmZeit
        '
        Me.dbpMandantPlanAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpMandantPlanAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpMandantPlanWert
        '
        Me.dbpMandantPlanWert.DbType = System.Data.DbType.Int32
        Me.dbpMandantPlanWert.ParameterName = "@wert"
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
        Me.dbpInsertPlanTyp.Value = "2"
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
        Me.dbpClearPlanTyp.Value = "2"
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
        'dbcInitMitarbeiter
        '
        Me.dbcInitMitarbeiter.CommandText = "PRC_INIT_MITARBEITER_ZEITRAUM"
        Me.dbcInitMitarbeiter.CommandTimeout = 0
        Me.dbcInitMitarbeiter.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInitMitarbeiter.HasResult = False
        Me.dbcInitMitarbeiter.Name = "dbcInitMitarbeiter"
        Me.dbcInitMitarbeiter.Parameters.Add(Me.dbpInitMitarbeiterMitId)
        Me.dbcInitMitarbeiter.Parameters.Add(Me.dbpInitMitarbeiterBeginn)
        Me.dbcInitMitarbeiter.Parameters.Add(Me.dbpInitMitarbeiterEnde)
        Me.dbcInitMitarbeiter.Parameters.Add(Me.dbpInitMitarbeiterHorizont)
        Me.dbcInitMitarbeiter.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInitMitarbeiterMitId
        '
        Me.dbpInitMitarbeiterMitId.DbType = System.Data.DbType.Int32
        Me.dbpInitMitarbeiterMitId.ParameterName = "@mit_id"
        '
        'dbpInitMitarbeiterBeginn
        '
        Me.dbpInitMitarbeiterBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInitMitarbeiterBeginn.ParameterName = "@beginn"
        '
        'dbpInitMitarbeiterEnde
        '
        Me.dbpInitMitarbeiterEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInitMitarbeiterEnde.ParameterName = "@ende"
        '
        'dbpInitMitarbeiterHorizont
        '
        Me.dbpInitMitarbeiterHorizont.DbType = System.Data.DbType.Int32
        Me.dbpInitMitarbeiterHorizont.ParameterName = "@horizont"
        '
        'dbcInitRaum
        '
        Me.dbcInitRaum.CommandText = "PRC_INIT_RAUM_ZEITRAUM"
        Me.dbcInitRaum.CommandTimeout = 0
        Me.dbcInitRaum.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInitRaum.HasResult = False
        Me.dbcInitRaum.Name = "dbcInitRaum"
        Me.dbcInitRaum.Parameters.Add(Me.dbpInitRaumRauId)
        Me.dbcInitRaum.Parameters.Add(Me.dbpInitRaumBeginn)
        Me.dbcInitRaum.Parameters.Add(Me.dbpInitRaumEnde)
        Me.dbcInitRaum.Parameters.Add(Me.dbpInitRaumHorizont)
        Me.dbcInitRaum.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInitRaumRauId
        '
        Me.dbpInitRaumRauId.DbType = System.Data.DbType.Int32
        Me.dbpInitRaumRauId.ParameterName = "@rau_id"
        '
        'dbpInitRaumBeginn
        '
        Me.dbpInitRaumBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInitRaumBeginn.ParameterName = "@beginn"
        '
        'dbpInitRaumEnde
        '
        Me.dbpInitRaumEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInitRaumEnde.ParameterName = "@ende"
        '
        'dbpInitRaumHorizont
        '
        Me.dbpInitRaumHorizont.DbType = System.Data.DbType.Int32
        Me.dbpInitRaumHorizont.ParameterName = "@horizont"
        '
        'dbcInitGeraet
        '
        Me.dbcInitGeraet.CommandText = "PRC_INIT_GERAET_ZEITRAUM"
        Me.dbcInitGeraet.CommandTimeout = 0
        Me.dbcInitGeraet.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInitGeraet.HasResult = False
        Me.dbcInitGeraet.Name = "dbcInitGeraet"
        Me.dbcInitGeraet.Parameters.Add(Me.dbpInitGeraetGerId)
        Me.dbcInitGeraet.Parameters.Add(Me.dbpInitGeraetBeginn)
        Me.dbcInitGeraet.Parameters.Add(Me.dbpInitGeraetEnde)
        Me.dbcInitGeraet.Parameters.Add(Me.dbpInitGeraetHorizont)
        Me.dbcInitGeraet.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInitGeraetGerId
        '
        Me.dbpInitGeraetGerId.DbType = System.Data.DbType.Int32
        Me.dbpInitGeraetGerId.ParameterName = "@ger_id"
        '
        'dbpInitGeraetBeginn
        '
        Me.dbpInitGeraetBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInitGeraetBeginn.ParameterName = "@beginn"
        '
        'dbpInitGeraetEnde
        '
        Me.dbpInitGeraetEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInitGeraetEnde.ParameterName = "@ende"
        '
        'dbpInitGeraetHorizont
        '
        Me.dbpInitGeraetHorizont.DbType = System.Data.DbType.Int32
        Me.dbpInitGeraetHorizont.ParameterName = "@horizont"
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
        'btnCopy
        '
        Me.btnCopy.ImageIndex = 3
        Me.btnCopy.Text = "&Kopieren"
        Me.btnCopy.ToolTipText = "Plan kopieren"
        '
        'btnRestore
        '
        Me.btnRestore.ImageIndex = 4
        Me.btnRestore.Text = "Standard &wiederherstellen"
        Me.btnRestore.ToolTipText = "Standard wiederherstellen"
        '
        'setPlanCheckPast
        '
        Me.setPlanCheckPast.DefaultValue = "True"
        Me.setPlanCheckPast.Group = "Global"
        Me.setPlanCheckPast.SettingName = "PlanCheckPast"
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
        'setGeraetVerfuegbarColor
        '
        Me.setGeraetVerfuegbarColor.DefaultValue = "LightGreen"
        Me.setGeraetVerfuegbarColor.Group = "GeraetPlanStatusColor"
        Me.setGeraetVerfuegbarColor.SettingName = "VERFUEGBAR"
        '
        'setGeraetNichtVerfuegbarColor
        '
        Me.setGeraetNichtVerfuegbarColor.DefaultValue = "ForestGreen"
        Me.setGeraetNichtVerfuegbarColor.Group = "GeraetPlanStatusColor"
        Me.setGeraetNichtVerfuegbarColor.SettingName = "NICHTVERFUEGBAR"
        '
        'PlanDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 357)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(664, 384)
        Me.Name = "PlanDialog"
        Me.Text = "Plan bearbeiten"
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.panData.ResumeLayout(False)
        Me.panTop2.ResumeLayout(False)
        Me.panZeitContainer.ResumeLayout(False)
        Me.panTop1.ResumeLayout(False)
        Me.panArbeitszeitRight.ResumeLayout(False)
        Me.panArbeitszeitRight.PerformLayout()
        Me.panArbeitszeitLeft.ResumeLayout(False)
        Me.panBottom1.ResumeLayout(False)
        CType(Me.grpSettings1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSettings1.ResumeLayout(False)
        Me.panBottom2.ResumeLayout(False)
        CType(Me.grpSettings2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSettings2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateName As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteTableName As Priderex.Common.DbParameter
    Friend WithEvents dbpDeletePrefix As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertName As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertText As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents panTop1 As Priderex.Control.PanelBase
    Friend WithEvents panTop2 As Priderex.Control.PanelBase
    Friend WithEvents dbpInsertMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpSpalteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSpalteAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpSpalteKalId As Priderex.Common.DbParameter
    Friend WithEvents panBottom1 As System.Windows.Forms.Panel
    Friend WithEvents panBottom2 As System.Windows.Forms.Panel
    Friend WithEvents dbpClearBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpClearAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpClearId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteWochentag As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteFolge As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteKalId As Priderex.Common.DbParameter
    Friend WithEvents panArbeitszeitRight As System.Windows.Forms.Panel
    Friend WithEvents lblStunden2 As System.Windows.Forms.Label
    Friend WithEvents txtStunden As Priderex.Control.TextBoxBase
    Friend WithEvents panArbeitszeitLeft As System.Windows.Forms.Panel
    Friend WithEvents lblStunden As System.Windows.Forms.Label
    Friend WithEvents btnAbwesend As System.Windows.Forms.Button
    Friend WithEvents radAbwesend As System.Windows.Forms.RadioButton
    Friend WithEvents radBereitschaft As System.Windows.Forms.RadioButton
    Friend WithEvents btnBereitschaft As System.Windows.Forms.Button
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnArbeitszeit As System.Windows.Forms.Button
    Friend WithEvents radPause As System.Windows.Forms.RadioButton
    Friend WithEvents radArbeitszeit As System.Windows.Forms.RadioButton
    Friend WithEvents grpSettings1 As Priderex.Control.GroupBoxBase
    Friend WithEvents grpSettings2 As Priderex.Control.GroupBoxBase
    Friend WithEvents btnNichtVerfuegbar As System.Windows.Forms.Button
    Friend WithEvents radNichtVerfuegbar As System.Windows.Forms.RadioButton
    Friend WithEvents btnVerfuegbar As System.Windows.Forms.Button
    Friend WithEvents radVerfuegbar As System.Windows.Forms.RadioButton
    Friend WithEvents dbcMitarbeiter As Priderex.Common.DbCommand
    Friend WithEvents dbpMitarbeiterId As Priderex.Common.DbParameter
    Friend WithEvents dtsMitarbeiter As Priderex.Common.DbDataSet
    Friend WithEvents dbcRaum As Priderex.Common.DbCommand
    Friend WithEvents dbpRaumId As Priderex.Common.DbParameter
    Friend WithEvents dtsRaum As Priderex.Common.DbDataSet
    Friend WithEvents dbcGeraet As Priderex.Common.DbCommand
    Friend WithEvents dbpGeraetId As Priderex.Common.DbParameter
    Friend WithEvents dtsGeraet As Priderex.Common.DbDataSet
    Friend WithEvents panZeitContainer As System.Windows.Forms.Panel
    Friend WithEvents grdPlan As Priderex.Control.TimeStatusGrid
    Friend WithEvents setPauseColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setBereitschaftColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setArbeitszeitColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setAbwesendColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setGeschlossenColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbcLoadPlan As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadPlanBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPlanAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPlanMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPlanRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPlanGerId As Priderex.Common.DbParameter
    Friend WithEvents dbcMandantPlan As Priderex.Common.DbCommand
    Friend WithEvents dbpMandantPlanBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpMandantPlanAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpMandantPlanWert As Priderex.Common.DbParameter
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
    Friend WithEvents dbpLoadPlanBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPlanEnde As Priderex.Common.DbParameter
    Friend WithEvents dbcInitMitarbeiter As Priderex.Common.DbCommand
    Friend WithEvents dbpInitMitarbeiterMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInitMitarbeiterBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInitMitarbeiterEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInitMitarbeiterHorizont As Priderex.Common.DbParameter
    Friend WithEvents dbcInitRaum As Priderex.Common.DbCommand
    Friend WithEvents dbpInitRaumRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInitRaumBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInitRaumEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInitRaumHorizont As Priderex.Common.DbParameter
    Friend WithEvents dbcInitGeraet As Priderex.Common.DbCommand
    Friend WithEvents dbpInitGeraetGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInitGeraetBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInitGeraetEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInitGeraetHorizont As Priderex.Common.DbParameter
    Friend WithEvents setHorizont As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setInit As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents btnCopy As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnRestore As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents setPlanCheckPast As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setBeginn As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setEnde As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpInsertPlanGuid As Priderex.Common.DbParameter
    Friend WithEvents setRaumVerfuegbarColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setRaumNichtVerfuegbarColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setGeraetVerfuegbarColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setGeraetNichtVerfuegbarColor As Priderex.TelteVex.Database.DbSetting

End Class
