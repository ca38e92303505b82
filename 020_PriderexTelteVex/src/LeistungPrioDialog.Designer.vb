Partial Class LeistungPrioDialog
	Inherits Priderex.Control.FormBase

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	Friend WithEvents panTop As Priderex.Control.PanelBase
	Friend WithEvents panBottom As System.Windows.Forms.Panel
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents tabLeistung As Janus.Windows.UI.Tab.UITab
	Friend WithEvents tabMitarbeiter As Janus.Windows.UI.Tab.UITabPage
	Friend WithEvents lblDimension As System.Windows.Forms.Label
	Friend WithEvents cboDimension As Janus.Windows.EditControls.UIComboBox
	Friend WithEvents grdMitarbeiter As Priderex.Control.GridExBase
	Friend WithEvents dbcMitarbeiter As Priderex.Common.DbCommand
	Friend WithEvents dbpMitarbeiterBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpMitarbeiterAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpMitarbeiterLeiId As Priderex.Common.DbParameter
	Friend WithEvents dtsMitarbeiter As Priderex.Common.DbDataSet
	Friend WithEvents dbcRaum As Priderex.Common.DbCommand
	Friend WithEvents dbpRaumBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpRaumAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpRaumLeiId As Priderex.Common.DbParameter
	Friend WithEvents dtsRaum As Priderex.Common.DbDataSet
	Friend WithEvents dbcGeraet As Priderex.Common.DbCommand
	Friend WithEvents dbpGeraetBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpGeraetAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpGeraetLeiId As Priderex.Common.DbParameter
	Friend WithEvents dtsGeraet As Priderex.Common.DbDataSet
	Friend WithEvents btnDownMitarbeiter As System.Windows.Forms.Button
	Friend WithEvents btnUpMitarbeiter As System.Windows.Forms.Button
	Friend WithEvents dbcUpdateMitarbeiter As Priderex.Common.DbCommand
	Friend WithEvents dbpUpdateMitarbeiterBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateMitarbeiterAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateMitarbeiterId As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateMitarbeiterPrio As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateMitarbeiterRandom As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateMitarbeiterRauKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateMitarbeiterGerKurz As Priderex.Common.DbParameter
	Friend WithEvents dbcUpdateRaum As Priderex.Common.DbCommand
	Friend WithEvents dbpUpdateRaumBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateRaumAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateRaumId As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateRaumPrio As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateRaumRandom As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateRaumMitKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateRaumGerKurz As Priderex.Common.DbParameter
	Friend WithEvents dbcUpdateGeraet As Priderex.Common.DbCommand
	Friend WithEvents dbpUpdateGeraetBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateGeraetAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateGeraetId As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateGeraetPrio As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateGeraetRandom As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateGeraetMitKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateGeraetRauKurz As Priderex.Common.DbParameter
	Friend WithEvents tabRaum As Janus.Windows.UI.Tab.UITabPage
	Friend WithEvents tabGeraet As Janus.Windows.UI.Tab.UITabPage
	Friend WithEvents btnDownRaum As System.Windows.Forms.Button
	Friend WithEvents btnUpRaum As System.Windows.Forms.Button
	Friend WithEvents grdRaum As Priderex.Control.GridExBase
	Friend WithEvents btnDownGeraet As System.Windows.Forms.Button
	Friend WithEvents btnUpGeraet As System.Windows.Forms.Button
	Friend WithEvents imlCommand As System.Windows.Forms.ImageList
	Friend WithEvents grdGeraet As Priderex.Control.GridExBase

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LeistungPrioDialog))
        Me.panTop = New Priderex.Control.PanelBase()
        Me.tabLeistung = New Janus.Windows.UI.Tab.UITab()
        Me.tabMitarbeiter = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnDownMitarbeiter = New System.Windows.Forms.Button()
        Me.btnUpMitarbeiter = New System.Windows.Forms.Button()
        Me.grdMitarbeiter = New Priderex.Control.GridExBase()
        Me.tabRaum = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnDownRaum = New System.Windows.Forms.Button()
        Me.btnUpRaum = New System.Windows.Forms.Button()
        Me.grdRaum = New Priderex.Control.GridExBase()
        Me.tabGeraet = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnDownGeraet = New System.Windows.Forms.Button()
        Me.btnUpGeraet = New System.Windows.Forms.Button()
        Me.grdGeraet = New Priderex.Control.GridExBase()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.cboDimension = New Janus.Windows.EditControls.UIComboBox()
        Me.lblDimension = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.dbcMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbpMitarbeiterBenKurz = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterLeiId = New Priderex.Common.DbParameter()
        Me.dtsMitarbeiter = New Priderex.Common.DbDataSet()
        Me.dbcRaum = New Priderex.Common.DbCommand()
        Me.dbpRaumBenKurz = New Priderex.Common.DbParameter()
        Me.dbpRaumAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpRaumLeiId = New Priderex.Common.DbParameter()
        Me.dtsRaum = New Priderex.Common.DbDataSet()
        Me.dbcGeraet = New Priderex.Common.DbCommand()
        Me.dbpGeraetBenKurz = New Priderex.Common.DbParameter()
        Me.dbpGeraetAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpGeraetLeiId = New Priderex.Common.DbParameter()
        Me.dtsGeraet = New Priderex.Common.DbDataSet()
        Me.dbcUpdateMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbpUpdateMitarbeiterBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateMitarbeiterAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateMitarbeiterId = New Priderex.Common.DbParameter()
        Me.dbpUpdateMitarbeiterPrio = New Priderex.Common.DbParameter()
        Me.dbpUpdateMitarbeiterRandom = New Priderex.Common.DbParameter()
        Me.dbpUpdateMitarbeiterRauKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateMitarbeiterGerKurz = New Priderex.Common.DbParameter()
        Me.dbcUpdateRaum = New Priderex.Common.DbCommand()
        Me.dbpUpdateRaumBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateRaumAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateRaumId = New Priderex.Common.DbParameter()
        Me.dbpUpdateRaumPrio = New Priderex.Common.DbParameter()
        Me.dbpUpdateRaumRandom = New Priderex.Common.DbParameter()
        Me.dbpUpdateRaumMitKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateRaumGerKurz = New Priderex.Common.DbParameter()
        Me.dbcUpdateGeraet = New Priderex.Common.DbCommand()
        Me.dbpUpdateGeraetBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateGeraetAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateGeraetId = New Priderex.Common.DbParameter()
        Me.dbpUpdateGeraetPrio = New Priderex.Common.DbParameter()
        Me.dbpUpdateGeraetRandom = New Priderex.Common.DbParameter()
        Me.dbpUpdateGeraetMitKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateGeraetRauKurz = New Priderex.Common.DbParameter()
        Me.imlCommand = New System.Windows.Forms.ImageList(Me.components)
        Me.panTop.SuspendLayout()
        CType(Me.tabLeistung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLeistung.SuspendLayout()
        Me.tabMitarbeiter.SuspendLayout()
        CType(Me.grdMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRaum.SuspendLayout()
        CType(Me.grdRaum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGeraet.SuspendLayout()
        CType(Me.grdGeraet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.tabLeistung)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(546, 277)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'tabLeistung
        '
        Me.tabLeistung.Controls.Add(Me.tabMitarbeiter)
        Me.tabLeistung.Controls.Add(Me.tabRaum)
        Me.tabLeistung.Controls.Add(Me.tabGeraet)
        Me.tabLeistung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabLeistung.Location = New System.Drawing.Point(0, 0)
        Me.tabLeistung.Name = "tabLeistung"
        Me.tabLeistung.Size = New System.Drawing.Size(546, 277)
        Me.tabLeistung.TabIndex = 0
        Me.tabLeistung.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.tabMitarbeiter, Me.tabRaum, Me.tabGeraet})
        '
        'tabMitarbeiter
        '
        Me.tabMitarbeiter.Controls.Add(Me.btnDownMitarbeiter)
        Me.tabMitarbeiter.Controls.Add(Me.btnUpMitarbeiter)
        Me.tabMitarbeiter.Controls.Add(Me.grdMitarbeiter)
        Me.tabMitarbeiter.Location = New System.Drawing.Point(1, 21)
        Me.tabMitarbeiter.Name = "tabMitarbeiter"
        Me.tabMitarbeiter.Size = New System.Drawing.Size(542, 253)
        Me.tabMitarbeiter.TabIndex = 0
        Me.tabMitarbeiter.Text = "Mitarbeiter"
        '
        'btnDownMitarbeiter
        '
        Me.btnDownMitarbeiter.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnDownMitarbeiter.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDownMitarbeiter.ImageIndex = 1
        Me.btnDownMitarbeiter.ImageList = Me.imlCommand
        Me.btnDownMitarbeiter.Location = New System.Drawing.Point(516, 109)
        Me.btnDownMitarbeiter.Name = "btnDownMitarbeiter"
        Me.btnDownMitarbeiter.Size = New System.Drawing.Size(22, 22)
        Me.btnDownMitarbeiter.TabIndex = 4
        '
        'btnUpMitarbeiter
        '
        Me.btnUpMitarbeiter.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnUpMitarbeiter.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUpMitarbeiter.ImageIndex = 0
        Me.btnUpMitarbeiter.ImageList = Me.imlCommand
        Me.btnUpMitarbeiter.Location = New System.Drawing.Point(516, 81)
        Me.btnUpMitarbeiter.Name = "btnUpMitarbeiter"
        Me.btnUpMitarbeiter.Size = New System.Drawing.Size(22, 22)
        Me.btnUpMitarbeiter.TabIndex = 3
        '
        'grdMitarbeiter
        '
        Me.grdMitarbeiter.AcceptsEscape = False
        Me.grdMitarbeiter.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdMitarbeiter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdMitarbeiter.AutomaticSort = False
        Me.grdMitarbeiter.AutoSizeColumns = False
        Me.grdMitarbeiter.BuiltInTextsData = resources.GetString("grdMitarbeiter.BuiltInTextsData")
        Me.grdMitarbeiter.CollapseCheckEnabled = False
        Me.grdMitarbeiter.DataMember = "ST_LEISTUNG_MITARBEITER"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdMitarbeiter.DesignTimeLayout = GridEXLayout1
        Me.grdMitarbeiter.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdMitarbeiter.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.PreviousCellOrEnterAction
        Me.grdMitarbeiter.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdMitarbeiter.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdMitarbeiter.FocusStyle = Janus.Windows.GridEX.FocusStyle.HighlightCell
        Me.grdMitarbeiter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdMitarbeiter.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdMitarbeiter.GroupByBoxVisible = False
        Me.grdMitarbeiter.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdMitarbeiter.IndexMember = "LMI_ID"
        Me.grdMitarbeiter.Location = New System.Drawing.Point(4, 4)
        Me.grdMitarbeiter.Name = "grdMitarbeiter"
        Me.grdMitarbeiter.RecordNavigator = True
        Me.grdMitarbeiter.Size = New System.Drawing.Size(506, 207)
        Me.grdMitarbeiter.TabIndex = 1
        Me.grdMitarbeiter.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        '
        'tabRaum
        '
        Me.tabRaum.Controls.Add(Me.btnDownRaum)
        Me.tabRaum.Controls.Add(Me.btnUpRaum)
        Me.tabRaum.Controls.Add(Me.grdRaum)
        Me.tabRaum.Location = New System.Drawing.Point(1, 21)
        Me.tabRaum.Name = "tabRaum"
        Me.tabRaum.Size = New System.Drawing.Size(544, 255)
        Me.tabRaum.TabIndex = 1
        Me.tabRaum.Text = "Räume"
        '
        'btnDownRaum
        '
        Me.btnDownRaum.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnDownRaum.Image = CType(resources.GetObject("btnDownRaum.Image"), System.Drawing.Image)
        Me.btnDownRaum.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDownRaum.Location = New System.Drawing.Point(518, 110)
        Me.btnDownRaum.Name = "btnDownRaum"
        Me.btnDownRaum.Size = New System.Drawing.Size(22, 22)
        Me.btnDownRaum.TabIndex = 7
        '
        'btnUpRaum
        '
        Me.btnUpRaum.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnUpRaum.Image = CType(resources.GetObject("btnUpRaum.Image"), System.Drawing.Image)
        Me.btnUpRaum.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUpRaum.Location = New System.Drawing.Point(518, 82)
        Me.btnUpRaum.Name = "btnUpRaum"
        Me.btnUpRaum.Size = New System.Drawing.Size(22, 22)
        Me.btnUpRaum.TabIndex = 6
        '
        'grdRaum
        '
        Me.grdRaum.AcceptsEscape = False
        Me.grdRaum.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdRaum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdRaum.AutomaticSort = False
        Me.grdRaum.AutoSizeColumns = False
        Me.grdRaum.BuiltInTextsData = resources.GetString("grdRaum.BuiltInTextsData")
        Me.grdRaum.CollapseCheckEnabled = False
        Me.grdRaum.DataMember = "ST_LEISTUNG_RAUM"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.grdRaum.DesignTimeLayout = GridEXLayout2
        Me.grdRaum.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdRaum.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.PreviousCellOrEnterAction
        Me.grdRaum.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdRaum.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdRaum.FocusStyle = Janus.Windows.GridEX.FocusStyle.HighlightCell
        Me.grdRaum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdRaum.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdRaum.GroupByBoxVisible = False
        Me.grdRaum.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdRaum.IndexMember = "LRA_ID"
        Me.grdRaum.Location = New System.Drawing.Point(4, 4)
        Me.grdRaum.Name = "grdRaum"
        Me.grdRaum.RecordNavigator = True
        Me.grdRaum.Size = New System.Drawing.Size(508, 209)
        Me.grdRaum.TabIndex = 5
        Me.grdRaum.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        '
        'tabGeraet
        '
        Me.tabGeraet.Controls.Add(Me.btnDownGeraet)
        Me.tabGeraet.Controls.Add(Me.btnUpGeraet)
        Me.tabGeraet.Controls.Add(Me.grdGeraet)
        Me.tabGeraet.Location = New System.Drawing.Point(1, 21)
        Me.tabGeraet.Name = "tabGeraet"
        Me.tabGeraet.Size = New System.Drawing.Size(544, 255)
        Me.tabGeraet.TabIndex = 2
        Me.tabGeraet.Text = "Geräte"
        '
        'btnDownGeraet
        '
        Me.btnDownGeraet.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnDownGeraet.Image = CType(resources.GetObject("btnDownGeraet.Image"), System.Drawing.Image)
        Me.btnDownGeraet.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDownGeraet.Location = New System.Drawing.Point(518, 110)
        Me.btnDownGeraet.Name = "btnDownGeraet"
        Me.btnDownGeraet.Size = New System.Drawing.Size(22, 22)
        Me.btnDownGeraet.TabIndex = 10
        '
        'btnUpGeraet
        '
        Me.btnUpGeraet.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnUpGeraet.Image = CType(resources.GetObject("btnUpGeraet.Image"), System.Drawing.Image)
        Me.btnUpGeraet.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUpGeraet.Location = New System.Drawing.Point(518, 82)
        Me.btnUpGeraet.Name = "btnUpGeraet"
        Me.btnUpGeraet.Size = New System.Drawing.Size(22, 22)
        Me.btnUpGeraet.TabIndex = 9
        '
        'grdGeraet
        '
        Me.grdGeraet.AcceptsEscape = False
        Me.grdGeraet.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdGeraet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdGeraet.AutomaticSort = False
        Me.grdGeraet.AutoSizeColumns = False
        Me.grdGeraet.BuiltInTextsData = resources.GetString("grdGeraet.BuiltInTextsData")
        Me.grdGeraet.CollapseCheckEnabled = False
        Me.grdGeraet.DataMember = "ST_LEISTUNG_GERAET"
        GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
        Me.grdGeraet.DesignTimeLayout = GridEXLayout3
        Me.grdGeraet.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdGeraet.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.PreviousCellOrEnterAction
        Me.grdGeraet.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdGeraet.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdGeraet.FocusStyle = Janus.Windows.GridEX.FocusStyle.HighlightCell
        Me.grdGeraet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdGeraet.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdGeraet.GroupByBoxVisible = False
        Me.grdGeraet.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdGeraet.IndexMember = "LGE_ID"
        Me.grdGeraet.Location = New System.Drawing.Point(4, 4)
        Me.grdGeraet.Name = "grdGeraet"
        Me.grdGeraet.RecordNavigator = True
        Me.grdGeraet.Size = New System.Drawing.Size(508, 209)
        Me.grdGeraet.TabIndex = 8
        Me.grdGeraet.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.cboDimension)
        Me.panBottom.Controls.Add(Me.lblDimension)
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 237)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(546, 40)
        Me.panBottom.TabIndex = 1
        '
        'cboDimension
        '
        Me.cboDimension.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboDimension.Location = New System.Drawing.Point(118, 10)
        Me.cboDimension.Name = "cboDimension"
        Me.cboDimension.Size = New System.Drawing.Size(100, 20)
        Me.cboDimension.TabIndex = 3
        '
        'lblDimension
        '
        Me.lblDimension.Location = New System.Drawing.Point(10, 14)
        Me.lblDimension.Name = "lblDimension"
        Me.lblDimension.Size = New System.Drawing.Size(104, 13)
        Me.lblDimension.TabIndex = 2
        Me.lblDimension.Text = "Primäre Dimension"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(458, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(372, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'dbcMitarbeiter
        '
        Me.dbcMitarbeiter.CommandText = "PRC_FILL_LEISTUNG_MITARBEITER"
        Me.dbcMitarbeiter.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcMitarbeiter.HasResult = False
        Me.dbcMitarbeiter.Name = "dbcMitarbeiter"
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterBenKurz)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterAnmZeit)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterLeiId)
        Me.dbcMitarbeiter.PrimaryKey = "LMI_ID"
        Me.dbcMitarbeiter.TableName = "ST_LEISTUNG_MITARBEITER"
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
        'dbpMitarbeiterLeiId
        '
        Me.dbpMitarbeiterLeiId.DbType = System.Data.DbType.Int32
        Me.dbpMitarbeiterLeiId.ParameterName = "@lei_id"
        '
        'dtsMitarbeiter
        '
        Me.dtsMitarbeiter.IndexMember = "LMI_ID"
        Me.dtsMitarbeiter.IndexValue = Nothing
        Me.dtsMitarbeiter.Name = "dtsMitarbeiter"
        Me.dtsMitarbeiter.OrderMember = "SORT"
        '
        'dbcRaum
        '
        Me.dbcRaum.CommandText = "PRC_FILL_LEISTUNG_RAUM"
        Me.dbcRaum.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcRaum.HasResult = False
        Me.dbcRaum.Name = "dbcRaum"
        Me.dbcRaum.Parameters.Add(Me.dbpRaumBenKurz)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumAnmZeit)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumLeiId)
        Me.dbcRaum.PrimaryKey = "LRA_ID"
        Me.dbcRaum.TableName = "ST_LEISTUNG_RAUM"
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
        'dbpRaumLeiId
        '
        Me.dbpRaumLeiId.DbType = System.Data.DbType.Int32
        Me.dbpRaumLeiId.ParameterName = "@lei_id"
        '
        'dtsRaum
        '
        Me.dtsRaum.IndexMember = "LRA_ID"
        Me.dtsRaum.IndexValue = Nothing
        Me.dtsRaum.Name = "dtsRaum"
        Me.dtsRaum.OrderMember = "SORT"
        '
        'dbcGeraet
        '
        Me.dbcGeraet.CommandText = "PRC_FILL_LEISTUNG_GERAET"
        Me.dbcGeraet.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGeraet.HasResult = False
        Me.dbcGeraet.Name = "dbcGeraet"
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetBenKurz)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetAnmZeit)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetLeiId)
        Me.dbcGeraet.PrimaryKey = "LGE_ID"
        Me.dbcGeraet.TableName = "ST_LEISTUNG_GERAET"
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
        'dbpGeraetLeiId
        '
        Me.dbpGeraetLeiId.DbType = System.Data.DbType.Int32
        Me.dbpGeraetLeiId.ParameterName = "@lei_id"
        '
        'dtsGeraet
        '
        Me.dtsGeraet.IndexMember = "LGE_ID"
        Me.dtsGeraet.IndexValue = Nothing
        Me.dtsGeraet.Name = "dtsGeraet"
        Me.dtsGeraet.OrderMember = "SORT"
        '
        'dbcUpdateMitarbeiter
        '
        Me.dbcUpdateMitarbeiter.CommandText = "PRC_UPDATE_LEISTUNG_MITARBEITER"
        Me.dbcUpdateMitarbeiter.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateMitarbeiter.HasResult = False
        Me.dbcUpdateMitarbeiter.Name = "dbcUpdateMitarbeiter"
        Me.dbcUpdateMitarbeiter.Parameters.Add(Me.dbpUpdateMitarbeiterBenKurz)
        Me.dbcUpdateMitarbeiter.Parameters.Add(Me.dbpUpdateMitarbeiterAnmZeit)
        Me.dbcUpdateMitarbeiter.Parameters.Add(Me.dbpUpdateMitarbeiterId)
        Me.dbcUpdateMitarbeiter.Parameters.Add(Me.dbpUpdateMitarbeiterPrio)
        Me.dbcUpdateMitarbeiter.Parameters.Add(Me.dbpUpdateMitarbeiterRandom)
        Me.dbcUpdateMitarbeiter.Parameters.Add(Me.dbpUpdateMitarbeiterRauKurz)
        Me.dbcUpdateMitarbeiter.Parameters.Add(Me.dbpUpdateMitarbeiterGerKurz)
        Me.dbcUpdateMitarbeiter.PrimaryKey = ""
        Me.dbcUpdateMitarbeiter.ShowErrors = False
        Me.dbcUpdateMitarbeiter.TableName = ""
        Me.dbcUpdateMitarbeiter.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateMitarbeiterBenKurz
        '
        Me.dbpUpdateMitarbeiterBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateMitarbeiterAnmZeit
        '
        Me.dbpUpdateMitarbeiterAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateMitarbeiterAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateMitarbeiterId
        '
        Me.dbpUpdateMitarbeiterId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateMitarbeiterId.ParameterName = "@id"
        '
        'dbpUpdateMitarbeiterPrio
        '
        Me.dbpUpdateMitarbeiterPrio.DbType = System.Data.DbType.Int32
        Me.dbpUpdateMitarbeiterPrio.ParameterName = "@prio"
        '
        'dbpUpdateMitarbeiterRandom
        '
        Me.dbpUpdateMitarbeiterRandom.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateMitarbeiterRandom.ParameterName = "@random"
        '
        'dbpUpdateMitarbeiterRauKurz
        '
        Me.dbpUpdateMitarbeiterRauKurz.ParameterName = "@rau_kurz"
        '
        'dbpUpdateMitarbeiterGerKurz
        '
        Me.dbpUpdateMitarbeiterGerKurz.ParameterName = "@ger_kurz"
        '
        'dbcUpdateRaum
        '
        Me.dbcUpdateRaum.CommandText = "PRC_UPDATE_LEISTUNG_RAUM"
        Me.dbcUpdateRaum.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateRaum.HasResult = False
        Me.dbcUpdateRaum.Name = "dbcUpdateRaum"
        Me.dbcUpdateRaum.Parameters.Add(Me.dbpUpdateRaumBenKurz)
        Me.dbcUpdateRaum.Parameters.Add(Me.dbpUpdateRaumAnmZeit)
        Me.dbcUpdateRaum.Parameters.Add(Me.dbpUpdateRaumId)
        Me.dbcUpdateRaum.Parameters.Add(Me.dbpUpdateRaumPrio)
        Me.dbcUpdateRaum.Parameters.Add(Me.dbpUpdateRaumRandom)
        Me.dbcUpdateRaum.Parameters.Add(Me.dbpUpdateRaumMitKurz)
        Me.dbcUpdateRaum.Parameters.Add(Me.dbpUpdateRaumGerKurz)
        Me.dbcUpdateRaum.PrimaryKey = ""
        Me.dbcUpdateRaum.ShowErrors = False
        Me.dbcUpdateRaum.TableName = ""
        Me.dbcUpdateRaum.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateRaumBenKurz
        '
        Me.dbpUpdateRaumBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateRaumAnmZeit
        '
        Me.dbpUpdateRaumAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateRaumAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateRaumId
        '
        Me.dbpUpdateRaumId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateRaumId.ParameterName = "@id"
        '
        'dbpUpdateRaumPrio
        '
        Me.dbpUpdateRaumPrio.DbType = System.Data.DbType.Int32
        Me.dbpUpdateRaumPrio.ParameterName = "@prio"
        '
        'dbpUpdateRaumRandom
        '
        Me.dbpUpdateRaumRandom.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateRaumRandom.ParameterName = "@random"
        '
        'dbpUpdateRaumMitKurz
        '
        Me.dbpUpdateRaumMitKurz.ParameterName = "@mit_kurz"
        '
        'dbpUpdateRaumGerKurz
        '
        Me.dbpUpdateRaumGerKurz.ParameterName = "@ger_kurz"
        '
        'dbcUpdateGeraet
        '
        Me.dbcUpdateGeraet.CommandText = "PRC_UPDATE_LEISTUNG_GERAET"
        Me.dbcUpdateGeraet.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateGeraet.HasResult = False
        Me.dbcUpdateGeraet.Name = "dbcUpdateGeraet"
        Me.dbcUpdateGeraet.Parameters.Add(Me.dbpUpdateGeraetBenKurz)
        Me.dbcUpdateGeraet.Parameters.Add(Me.dbpUpdateGeraetAnmZeit)
        Me.dbcUpdateGeraet.Parameters.Add(Me.dbpUpdateGeraetId)
        Me.dbcUpdateGeraet.Parameters.Add(Me.dbpUpdateGeraetPrio)
        Me.dbcUpdateGeraet.Parameters.Add(Me.dbpUpdateGeraetRandom)
        Me.dbcUpdateGeraet.Parameters.Add(Me.dbpUpdateGeraetMitKurz)
        Me.dbcUpdateGeraet.Parameters.Add(Me.dbpUpdateGeraetRauKurz)
        Me.dbcUpdateGeraet.PrimaryKey = ""
        Me.dbcUpdateGeraet.ShowErrors = False
        Me.dbcUpdateGeraet.TableName = ""
        Me.dbcUpdateGeraet.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateGeraetBenKurz
        '
        Me.dbpUpdateGeraetBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateGeraetAnmZeit
        '
        Me.dbpUpdateGeraetAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateGeraetAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateGeraetId
        '
        Me.dbpUpdateGeraetId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateGeraetId.ParameterName = "@id"
        '
        'dbpUpdateGeraetPrio
        '
        Me.dbpUpdateGeraetPrio.DbType = System.Data.DbType.Int32
        Me.dbpUpdateGeraetPrio.ParameterName = "@prio"
        '
        'dbpUpdateGeraetRandom
        '
        Me.dbpUpdateGeraetRandom.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateGeraetRandom.ParameterName = "@random"
        '
        'dbpUpdateGeraetMitKurz
        '
        Me.dbpUpdateGeraetMitKurz.ParameterName = "@mit_kurz"
        '
        'dbpUpdateGeraetRauKurz
        '
        Me.dbpUpdateGeraetRauKurz.ParameterName = "@rau_kurz"
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.TransparentColor = System.Drawing.Color.Transparent
        Me.imlCommand.Images.SetKeyName(0, "Up.ico")
        Me.imlCommand.Images.SetKeyName(1, "Down.ico")
        '
        'LeistungPrioDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(546, 277)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(554, 304)
        Me.Name = "LeistungPrioDialog"
        Me.Text = "Leistung"
        Me.panTop.ResumeLayout(False)
        CType(Me.tabLeistung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLeistung.ResumeLayout(False)
        Me.tabMitarbeiter.ResumeLayout(False)
        CType(Me.grdMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRaum.ResumeLayout(False)
        CType(Me.grdRaum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGeraet.ResumeLayout(False)
        CType(Me.grdGeraet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
