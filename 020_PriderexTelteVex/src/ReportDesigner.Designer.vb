<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportDesigner
	Inherits System.Windows.Forms.Form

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

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportDesigner))
        Me.barCommand = New DotNetWidgets.DotNetToolbar()
        Me.btnSave = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnSaveAs = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnLoad = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnSettings = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnPreview = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.imlCommand = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlKommentar = New System.Windows.Forms.Panel()
        Me.txtKommentar = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblKommentar = New System.Windows.Forms.Label()
        Me.pnlDesigner = New System.Windows.Forms.Panel()
        Me.tlbReport = New System.Windows.Forms.ToolBar()
        Me.tbbLine8 = New System.Windows.Forms.ToolBarButton()
        Me.tbbViewGrid = New System.Windows.Forms.ToolBarButton()
        Me.tbbReorderGroups = New System.Windows.Forms.ToolBarButton()
        Me.tbbEditScript = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine9 = New System.Windows.Forms.ToolBarButton()
        Me.tbbBold = New System.Windows.Forms.ToolBarButton()
        Me.tbbItalic = New System.Windows.Forms.ToolBarButton()
        Me.tbbUnderline = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine10 = New System.Windows.Forms.ToolBarButton()
        Me.tbbAlignLeft = New System.Windows.Forms.ToolBarButton()
        Me.tbbCenter = New System.Windows.Forms.ToolBarButton()
        Me.tbbAlignRight = New System.Windows.Forms.ToolBarButton()
        Me.tbbJustify = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine11 = New System.Windows.Forms.ToolBarButton()
        Me.tbbBullets = New System.Windows.Forms.ToolBarButton()
        Me.tbbDecreaseIndent = New System.Windows.Forms.ToolBarButton()
        Me.tbbIncreaseIndent = New System.Windows.Forms.ToolBarButton()
        Me.imgReport = New System.Windows.Forms.ImageList(Me.components)
        Me.cmbFontSize = New System.Windows.Forms.ComboBox()
        Me.cmbFonts = New System.Windows.Forms.ComboBox()
        Me.cmbClassName = New System.Windows.Forms.ComboBox()
        Me.tlbLayout = New System.Windows.Forms.ToolBar()
        Me.tbbAlignToGrid = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine1 = New System.Windows.Forms.ToolBarButton()
        Me.tbbAlignLefts = New System.Windows.Forms.ToolBarButton()
        Me.tbbAlignCenters = New System.Windows.Forms.ToolBarButton()
        Me.tbbAlignRights = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine2 = New System.Windows.Forms.ToolBarButton()
        Me.tbbAlignTops = New System.Windows.Forms.ToolBarButton()
        Me.tbbAlignMiddles = New System.Windows.Forms.ToolBarButton()
        Me.tbbAlignBottoms = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine3 = New System.Windows.Forms.ToolBarButton()
        Me.tbbMakeSameWidth = New System.Windows.Forms.ToolBarButton()
        Me.tbbSizeToGrid = New System.Windows.Forms.ToolBarButton()
        Me.tbbMakeSameHeight = New System.Windows.Forms.ToolBarButton()
        Me.tbbMakeSameSize = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine4 = New System.Windows.Forms.ToolBarButton()
        Me.tbbMakeHorizSpaceEqual = New System.Windows.Forms.ToolBarButton()
        Me.tbbIncreaseHorizSpace = New System.Windows.Forms.ToolBarButton()
        Me.tbbDecreaseHorizSpace = New System.Windows.Forms.ToolBarButton()
        Me.tbbRemoveHorizSpace = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine5 = New System.Windows.Forms.ToolBarButton()
        Me.tbbMakeVertSpaceEqual = New System.Windows.Forms.ToolBarButton()
        Me.tbbIncreaseVertSpace = New System.Windows.Forms.ToolBarButton()
        Me.tbbDecreaseVertSpace = New System.Windows.Forms.ToolBarButton()
        Me.tbbRemoveVertSpace = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine6 = New System.Windows.Forms.ToolBarButton()
        Me.tbbCenterHoriz = New System.Windows.Forms.ToolBarButton()
        Me.tbbCenterVert = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine7 = New System.Windows.Forms.ToolBarButton()
        Me.tbbBringToFront = New System.Windows.Forms.ToolBarButton()
        Me.tbbSendToBack = New System.Windows.Forms.ToolBarButton()
        Me.imgLayout = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlTools = New System.Windows.Forms.Panel()
        Me.tlbARToolbox = New System.Windows.Forms.ToolBar()
        Me.tbbPointer = New System.Windows.Forms.ToolBarButton()
        Me.tbbLabel = New System.Windows.Forms.ToolBarButton()
        Me.tbbTextBox = New System.Windows.Forms.ToolBarButton()
        Me.tbbCheckBox = New System.Windows.Forms.ToolBarButton()
        Me.tbbPicture = New System.Windows.Forms.ToolBarButton()
        Me.tbbShape = New System.Windows.Forms.ToolBarButton()
        Me.tbbLine = New System.Windows.Forms.ToolBarButton()
        Me.tbbRichTextBox = New System.Windows.Forms.ToolBarButton()
        Me.tbbSubreport = New System.Windows.Forms.ToolBarButton()
        Me.tbbPageBreak = New System.Windows.Forms.ToolBarButton()
        Me.tbbBarcode = New System.Windows.Forms.ToolBarButton()
        Me.tbbChart = New System.Windows.Forms.ToolBarButton()
        Me.imgToolbox = New System.Windows.Forms.ImageList(Me.components)
        Me.lblActiveReports = New System.Windows.Forms.Label()
        Me.pnlPropertiesMain = New System.Windows.Forms.Panel()
        Me.pnlProperties = New System.Windows.Forms.Panel()
        Me.ardReportExplorer = New DataDynamics.ActiveReports.Design.ReportExplorer()
        Me.ardMain = New DataDynamics.ActiveReports.Design.Designer()
        Me.sptProperties = New System.Windows.Forms.Splitter()
        Me.pnlReportContents = New System.Windows.Forms.Panel()
        Me.pgMain = New System.Windows.Forms.PropertyGrid()
        Me.sptDesigner = New System.Windows.Forms.Splitter()
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateName = New Priderex.Common.DbParameter()
        Me.dbpUpdateText = New Priderex.Common.DbParameter()
        Me.dbpUpdateDatum = New Priderex.Common.DbParameter()
        Me.dbpUpdateKommentar = New Priderex.Common.DbParameter()
        Me.dbpUpdateBereich = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertName = New Priderex.Common.DbParameter()
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.dbpInsertDatum = New Priderex.Common.DbParameter()
        Me.dbpInsertKommentar = New Priderex.Common.DbParameter()
        Me.dbpInsertBereich = New Priderex.Common.DbParameter()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLoadAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpLoadName = New Priderex.Common.DbParameter()
        Me.setTerminzettel = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminzettelPage = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminzettelStandard = New Priderex.TelteVex.Database.DbSetting()
        Me.pnlKommentar.SuspendLayout()
        Me.pnlDesigner.SuspendLayout()
        Me.pnlTools.SuspendLayout()
        Me.pnlPropertiesMain.SuspendLayout()
        Me.pnlProperties.SuspendLayout()
        Me.pnlReportContents.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Buttons.Add(Me.btnSave)
        Me.barCommand.Buttons.Add(Me.btnSaveAs)
        Me.barCommand.Buttons.Add(Me.btnLoad)
        Me.barCommand.Buttons.Add(Me.btnSettings)
        Me.barCommand.Buttons.Add(Me.btnPreview)
        Me.barCommand.ImageList = Me.imlCommand
        Me.barCommand.Location = New System.Drawing.Point(0, 0)
        Me.barCommand.MenuProvider = Nothing
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(920, 26)
        Me.barCommand.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.ImageIndex = 0
        Me.btnSave.Text = "&Speichern und schließen"
        Me.btnSave.ToolTipText = "Speichern und schließen"
        '
        'btnSaveAs
        '
        Me.btnSaveAs.ImageIndex = 1
        Me.btnSaveAs.Text = "Speichern &unter"
        Me.btnSaveAs.ToolTipText = "Speichern unter"
        '
        'btnLoad
        '
        Me.btnLoad.ImageIndex = 2
        Me.btnLoad.Text = "&Laden"
        Me.btnLoad.ToolTipText = "Laden"
        '
        'btnSettings
        '
        Me.btnSettings.ImageIndex = 3
        Me.btnSettings.Text = "Seite &einrichten"
        Me.btnSettings.ToolTipText = "Seite einrichten"
        '
        'btnPreview
        '
        Me.btnPreview.ImageIndex = 4
        Me.btnPreview.Text = "&Vorschau"
        Me.btnPreview.ToolTipText = "Vorschau"
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.TransparentColor = System.Drawing.Color.Transparent
        Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
        Me.imlCommand.Images.SetKeyName(1, "Down.ico")
        Me.imlCommand.Images.SetKeyName(2, "Up.ico")
        Me.imlCommand.Images.SetKeyName(3, "Einstellung.ico")
        Me.imlCommand.Images.SetKeyName(4, "Drucken.ico")
        '
        'pnlKommentar
        '
        Me.pnlKommentar.Controls.Add(Me.txtKommentar)
        Me.pnlKommentar.Controls.Add(Me.lblKommentar)
        Me.pnlKommentar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKommentar.Location = New System.Drawing.Point(0, 74)
        Me.pnlKommentar.Name = "pnlKommentar"
        Me.pnlKommentar.Size = New System.Drawing.Size(920, 28)
        Me.pnlKommentar.TabIndex = 1
        '
        'txtKommentar
        '
        Me.txtKommentar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKommentar.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtKommentar.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtKommentar.Location = New System.Drawing.Point(86, 4)
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(822, 20)
        Me.txtKommentar.TabIndex = 3
        Me.txtKommentar.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblKommentar
        '
        Me.lblKommentar.Location = New System.Drawing.Point(7, 7)
        Me.lblKommentar.Name = "lblKommentar"
        Me.lblKommentar.Size = New System.Drawing.Size(85, 13)
        Me.lblKommentar.TabIndex = 2
        Me.lblKommentar.Text = "Beschreibung"
        '
        'pnlDesigner
        '
        Me.pnlDesigner.Controls.Add(Me.tlbReport)
        Me.pnlDesigner.Controls.Add(Me.cmbFontSize)
        Me.pnlDesigner.Controls.Add(Me.cmbFonts)
        Me.pnlDesigner.Controls.Add(Me.cmbClassName)
        Me.pnlDesigner.Controls.Add(Me.tlbLayout)
        Me.pnlDesigner.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDesigner.Location = New System.Drawing.Point(0, 26)
        Me.pnlDesigner.Name = "pnlDesigner"
        Me.pnlDesigner.Size = New System.Drawing.Size(920, 48)
        Me.pnlDesigner.TabIndex = 0
        '
        'tlbReport
        '
        Me.tlbReport.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tlbReport.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbLine8, Me.tbbViewGrid, Me.tbbReorderGroups, Me.tbbEditScript, Me.tbbLine9, Me.tbbBold, Me.tbbItalic, Me.tbbUnderline, Me.tbbLine10, Me.tbbAlignLeft, Me.tbbCenter, Me.tbbAlignRight, Me.tbbJustify, Me.tbbLine11, Me.tbbBullets, Me.tbbDecreaseIndent, Me.tbbIncreaseIndent})
        Me.tlbReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlbReport.DropDownArrows = True
        Me.tlbReport.ImageList = Me.imgReport
        Me.tlbReport.Location = New System.Drawing.Point(288, 28)
        Me.tlbReport.Name = "tlbReport"
        Me.tlbReport.ShowToolTips = True
        Me.tlbReport.Size = New System.Drawing.Size(632, 28)
        Me.tlbReport.TabIndex = 4
        '
        'tbbLine8
        '
        Me.tbbLine8.Name = "tbbLine8"
        Me.tbbLine8.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbViewGrid
        '
        Me.tbbViewGrid.ImageIndex = 0
        Me.tbbViewGrid.Name = "tbbViewGrid"
        Me.tbbViewGrid.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbViewGrid.Tag = "ViewGrid"
        Me.tbbViewGrid.ToolTipText = "Raster anzeigen"
        '
        'tbbReorderGroups
        '
        Me.tbbReorderGroups.ImageIndex = 1
        Me.tbbReorderGroups.Name = "tbbReorderGroups"
        Me.tbbReorderGroups.Tag = "ReorderGroups"
        Me.tbbReorderGroups.ToolTipText = "Gruppen anordnen"
        Me.tbbReorderGroups.Visible = False
        '
        'tbbEditScript
        '
        Me.tbbEditScript.ImageIndex = 2
        Me.tbbEditScript.Name = "tbbEditScript"
        Me.tbbEditScript.Tag = "EditScript"
        Me.tbbEditScript.ToolTipText = "Skript bearbeiten"
        '
        'tbbLine9
        '
        Me.tbbLine9.Name = "tbbLine9"
        Me.tbbLine9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbBold
        '
        Me.tbbBold.ImageIndex = 3
        Me.tbbBold.Name = "tbbBold"
        Me.tbbBold.Tag = "Bold"
        Me.tbbBold.ToolTipText = "Fett"
        '
        'tbbItalic
        '
        Me.tbbItalic.ImageIndex = 4
        Me.tbbItalic.Name = "tbbItalic"
        Me.tbbItalic.Tag = "Italic"
        Me.tbbItalic.ToolTipText = "Kursiv"
        '
        'tbbUnderline
        '
        Me.tbbUnderline.ImageIndex = 5
        Me.tbbUnderline.Name = "tbbUnderline"
        Me.tbbUnderline.Tag = "Underline"
        Me.tbbUnderline.ToolTipText = "Unterstrichen"
        '
        'tbbLine10
        '
        Me.tbbLine10.Name = "tbbLine10"
        Me.tbbLine10.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbAlignLeft
        '
        Me.tbbAlignLeft.ImageIndex = 6
        Me.tbbAlignLeft.Name = "tbbAlignLeft"
        Me.tbbAlignLeft.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbAlignLeft.Tag = "AlignLeft"
        Me.tbbAlignLeft.ToolTipText = "Linksbündig"
        '
        'tbbCenter
        '
        Me.tbbCenter.ImageIndex = 7
        Me.tbbCenter.Name = "tbbCenter"
        Me.tbbCenter.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbCenter.Tag = "Center"
        Me.tbbCenter.ToolTipText = "Zentriert"
        '
        'tbbAlignRight
        '
        Me.tbbAlignRight.ImageIndex = 8
        Me.tbbAlignRight.Name = "tbbAlignRight"
        Me.tbbAlignRight.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbAlignRight.Tag = "AlignRight"
        Me.tbbAlignRight.ToolTipText = "Rechtsbündig"
        '
        'tbbJustify
        '
        Me.tbbJustify.ImageIndex = 9
        Me.tbbJustify.Name = "tbbJustify"
        Me.tbbJustify.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbJustify.Tag = "Justify"
        Me.tbbJustify.ToolTipText = "Blocksatz"
        '
        'tbbLine11
        '
        Me.tbbLine11.Name = "tbbLine11"
        Me.tbbLine11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbBullets
        '
        Me.tbbBullets.Enabled = False
        Me.tbbBullets.ImageIndex = 10
        Me.tbbBullets.Name = "tbbBullets"
        Me.tbbBullets.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbBullets.Tag = "Bullets"
        Me.tbbBullets.ToolTipText = "Aufzählung"
        '
        'tbbDecreaseIndent
        '
        Me.tbbDecreaseIndent.Enabled = False
        Me.tbbDecreaseIndent.ImageIndex = 11
        Me.tbbDecreaseIndent.Name = "tbbDecreaseIndent"
        Me.tbbDecreaseIndent.Tag = "DecreaseIndent"
        Me.tbbDecreaseIndent.ToolTipText = "Einzug verkleinern"
        '
        'tbbIncreaseIndent
        '
        Me.tbbIncreaseIndent.Enabled = False
        Me.tbbIncreaseIndent.ImageIndex = 12
        Me.tbbIncreaseIndent.Name = "tbbIncreaseIndent"
        Me.tbbIncreaseIndent.Tag = "IncreaseIndent"
        Me.tbbIncreaseIndent.ToolTipText = "Einzug vergrößern"
        '
        'imgReport
        '
        Me.imgReport.ImageStream = CType(resources.GetObject("imgReport.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgReport.TransparentColor = System.Drawing.Color.Transparent
        Me.imgReport.Images.SetKeyName(0, "")
        Me.imgReport.Images.SetKeyName(1, "")
        Me.imgReport.Images.SetKeyName(2, "")
        Me.imgReport.Images.SetKeyName(3, "")
        Me.imgReport.Images.SetKeyName(4, "")
        Me.imgReport.Images.SetKeyName(5, "")
        Me.imgReport.Images.SetKeyName(6, "")
        Me.imgReport.Images.SetKeyName(7, "")
        Me.imgReport.Images.SetKeyName(8, "")
        Me.imgReport.Images.SetKeyName(9, "")
        Me.imgReport.Images.SetKeyName(10, "")
        Me.imgReport.Images.SetKeyName(11, "")
        Me.imgReport.Images.SetKeyName(12, "")
        '
        'cmbFontSize
        '
        Me.cmbFontSize.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmbFontSize.Enabled = False
        Me.cmbFontSize.Location = New System.Drawing.Point(192, 28)
        Me.cmbFontSize.Name = "cmbFontSize"
        Me.cmbFontSize.Size = New System.Drawing.Size(96, 21)
        Me.cmbFontSize.TabIndex = 3
        '
        'cmbFonts
        '
        Me.cmbFonts.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmbFonts.Enabled = False
        Me.cmbFonts.Location = New System.Drawing.Point(96, 28)
        Me.cmbFonts.Name = "cmbFonts"
        Me.cmbFonts.Size = New System.Drawing.Size(96, 21)
        Me.cmbFonts.TabIndex = 2
        '
        'cmbClassName
        '
        Me.cmbClassName.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmbClassName.Enabled = False
        Me.cmbClassName.Location = New System.Drawing.Point(0, 28)
        Me.cmbClassName.Name = "cmbClassName"
        Me.cmbClassName.Size = New System.Drawing.Size(96, 21)
        Me.cmbClassName.TabIndex = 1
        '
        'tlbLayout
        '
        Me.tlbLayout.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tlbLayout.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbAlignToGrid, Me.tbbLine1, Me.tbbAlignLefts, Me.tbbAlignCenters, Me.tbbAlignRights, Me.tbbLine2, Me.tbbAlignTops, Me.tbbAlignMiddles, Me.tbbAlignBottoms, Me.tbbLine3, Me.tbbMakeSameWidth, Me.tbbSizeToGrid, Me.tbbMakeSameHeight, Me.tbbMakeSameSize, Me.tbbLine4, Me.tbbMakeHorizSpaceEqual, Me.tbbIncreaseHorizSpace, Me.tbbDecreaseHorizSpace, Me.tbbRemoveHorizSpace, Me.tbbLine5, Me.tbbMakeVertSpaceEqual, Me.tbbIncreaseVertSpace, Me.tbbDecreaseVertSpace, Me.tbbRemoveVertSpace, Me.tbbLine6, Me.tbbCenterHoriz, Me.tbbCenterVert, Me.tbbLine7, Me.tbbBringToFront, Me.tbbSendToBack})
        Me.tlbLayout.DropDownArrows = True
        Me.tlbLayout.ImageList = Me.imgLayout
        Me.tlbLayout.Location = New System.Drawing.Point(0, 0)
        Me.tlbLayout.Name = "tlbLayout"
        Me.tlbLayout.ShowToolTips = True
        Me.tlbLayout.Size = New System.Drawing.Size(920, 28)
        Me.tlbLayout.TabIndex = 0
        '
        'tbbAlignToGrid
        '
        Me.tbbAlignToGrid.ImageIndex = 0
        Me.tbbAlignToGrid.Name = "tbbAlignToGrid"
        Me.tbbAlignToGrid.Tag = "AlignToGrid"
        Me.tbbAlignToGrid.ToolTipText = "An Raster ausrichten"
        '
        'tbbLine1
        '
        Me.tbbLine1.Name = "tbbLine1"
        Me.tbbLine1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbAlignLefts
        '
        Me.tbbAlignLefts.ImageIndex = 1
        Me.tbbAlignLefts.Name = "tbbAlignLefts"
        Me.tbbAlignLefts.Tag = "AlignLefts"
        Me.tbbAlignLefts.ToolTipText = "Linksbündig ausrichten"
        '
        'tbbAlignCenters
        '
        Me.tbbAlignCenters.ImageIndex = 2
        Me.tbbAlignCenters.Name = "tbbAlignCenters"
        Me.tbbAlignCenters.Tag = "AlignCenters"
        Me.tbbAlignCenters.ToolTipText = "Horizontal zentriert ausrichten"
        '
        'tbbAlignRights
        '
        Me.tbbAlignRights.ImageIndex = 3
        Me.tbbAlignRights.Name = "tbbAlignRights"
        Me.tbbAlignRights.Tag = "AlignRights"
        Me.tbbAlignRights.ToolTipText = "Rechtsbündig ausrichten"
        '
        'tbbLine2
        '
        Me.tbbLine2.Name = "tbbLine2"
        Me.tbbLine2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbAlignTops
        '
        Me.tbbAlignTops.ImageIndex = 4
        Me.tbbAlignTops.Name = "tbbAlignTops"
        Me.tbbAlignTops.Tag = "AlignTops"
        Me.tbbAlignTops.ToolTipText = "Oben bündig ausrichten"
        '
        'tbbAlignMiddles
        '
        Me.tbbAlignMiddles.ImageIndex = 5
        Me.tbbAlignMiddles.Name = "tbbAlignMiddles"
        Me.tbbAlignMiddles.Tag = "AlignMiddles"
        Me.tbbAlignMiddles.ToolTipText = "Vertikal zentriert ausrichten"
        '
        'tbbAlignBottoms
        '
        Me.tbbAlignBottoms.ImageIndex = 6
        Me.tbbAlignBottoms.Name = "tbbAlignBottoms"
        Me.tbbAlignBottoms.Tag = "AlignBottoms"
        Me.tbbAlignBottoms.ToolTipText = "Unten bündig ausrichten"
        '
        'tbbLine3
        '
        Me.tbbLine3.Name = "tbbLine3"
        Me.tbbLine3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbMakeSameWidth
        '
        Me.tbbMakeSameWidth.ImageIndex = 7
        Me.tbbMakeSameWidth.Name = "tbbMakeSameWidth"
        Me.tbbMakeSameWidth.Tag = "MakeSameWidth"
        Me.tbbMakeSameWidth.ToolTipText = "Breite angleichen"
        '
        'tbbSizeToGrid
        '
        Me.tbbSizeToGrid.ImageIndex = 8
        Me.tbbSizeToGrid.Name = "tbbSizeToGrid"
        Me.tbbSizeToGrid.Tag = "SizeToGrid"
        Me.tbbSizeToGrid.ToolTipText = "Breite an Raster anpassen"
        '
        'tbbMakeSameHeight
        '
        Me.tbbMakeSameHeight.ImageIndex = 9
        Me.tbbMakeSameHeight.Name = "tbbMakeSameHeight"
        Me.tbbMakeSameHeight.Tag = "MakeSameHeight"
        Me.tbbMakeSameHeight.ToolTipText = "Höhe angleichen"
        '
        'tbbMakeSameSize
        '
        Me.tbbMakeSameSize.ImageIndex = 10
        Me.tbbMakeSameSize.Name = "tbbMakeSameSize"
        Me.tbbMakeSameSize.Tag = "MakeSameSize"
        Me.tbbMakeSameSize.ToolTipText = "Größe angleichen"
        '
        'tbbLine4
        '
        Me.tbbLine4.Name = "tbbLine4"
        Me.tbbLine4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbMakeHorizSpaceEqual
        '
        Me.tbbMakeHorizSpaceEqual.ImageIndex = 11
        Me.tbbMakeHorizSpaceEqual.Name = "tbbMakeHorizSpaceEqual"
        Me.tbbMakeHorizSpaceEqual.Tag = "MakeHorizSpaceEqual"
        Me.tbbMakeHorizSpaceEqual.ToolTipText = "Horizontalen Abstand angleichen"
        '
        'tbbIncreaseHorizSpace
        '
        Me.tbbIncreaseHorizSpace.ImageIndex = 12
        Me.tbbIncreaseHorizSpace.Name = "tbbIncreaseHorizSpace"
        Me.tbbIncreaseHorizSpace.Tag = "IncreaseHorizSpace"
        Me.tbbIncreaseHorizSpace.ToolTipText = "Horizontalen Abstand vergrößern"
        '
        'tbbDecreaseHorizSpace
        '
        Me.tbbDecreaseHorizSpace.ImageIndex = 13
        Me.tbbDecreaseHorizSpace.Name = "tbbDecreaseHorizSpace"
        Me.tbbDecreaseHorizSpace.Tag = "DecreaseHorizSpace"
        Me.tbbDecreaseHorizSpace.ToolTipText = "Horizontalen Abstand verkleinern"
        '
        'tbbRemoveHorizSpace
        '
        Me.tbbRemoveHorizSpace.ImageIndex = 14
        Me.tbbRemoveHorizSpace.Name = "tbbRemoveHorizSpace"
        Me.tbbRemoveHorizSpace.Tag = "RemoveHorizSpace"
        Me.tbbRemoveHorizSpace.ToolTipText = "Horizontalen Abstand entfernen"
        '
        'tbbLine5
        '
        Me.tbbLine5.Name = "tbbLine5"
        Me.tbbLine5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbMakeVertSpaceEqual
        '
        Me.tbbMakeVertSpaceEqual.ImageIndex = 15
        Me.tbbMakeVertSpaceEqual.Name = "tbbMakeVertSpaceEqual"
        Me.tbbMakeVertSpaceEqual.Tag = "MakeVertSpaceEqual"
        Me.tbbMakeVertSpaceEqual.ToolTipText = "Vertikalen Abstand angleichen"
        '
        'tbbIncreaseVertSpace
        '
        Me.tbbIncreaseVertSpace.ImageIndex = 16
        Me.tbbIncreaseVertSpace.Name = "tbbIncreaseVertSpace"
        Me.tbbIncreaseVertSpace.Tag = "IncreaseVertSpace"
        Me.tbbIncreaseVertSpace.ToolTipText = "Vertikalen Abstand vergrößern"
        '
        'tbbDecreaseVertSpace
        '
        Me.tbbDecreaseVertSpace.ImageIndex = 17
        Me.tbbDecreaseVertSpace.Name = "tbbDecreaseVertSpace"
        Me.tbbDecreaseVertSpace.Tag = "DecreaseVertSpace"
        Me.tbbDecreaseVertSpace.ToolTipText = "Vertikalen Abstand verkleinern"
        '
        'tbbRemoveVertSpace
        '
        Me.tbbRemoveVertSpace.ImageIndex = 18
        Me.tbbRemoveVertSpace.Name = "tbbRemoveVertSpace"
        Me.tbbRemoveVertSpace.Tag = "RemoveVertSpace"
        Me.tbbRemoveVertSpace.ToolTipText = "Vertikalen Abstand entfernen"
        '
        'tbbLine6
        '
        Me.tbbLine6.Name = "tbbLine6"
        Me.tbbLine6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbCenterHoriz
        '
        Me.tbbCenterHoriz.ImageIndex = 19
        Me.tbbCenterHoriz.Name = "tbbCenterHoriz"
        Me.tbbCenterHoriz.Tag = "CenterHoriz"
        Me.tbbCenterHoriz.ToolTipText = "Horizontal zentrieren"
        '
        'tbbCenterVert
        '
        Me.tbbCenterVert.ImageIndex = 20
        Me.tbbCenterVert.Name = "tbbCenterVert"
        Me.tbbCenterVert.Tag = "CenterVert"
        Me.tbbCenterVert.ToolTipText = "Vertikal zentrieren"
        '
        'tbbLine7
        '
        Me.tbbLine7.Name = "tbbLine7"
        Me.tbbLine7.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbBringToFront
        '
        Me.tbbBringToFront.Enabled = False
        Me.tbbBringToFront.ImageIndex = 21
        Me.tbbBringToFront.Name = "tbbBringToFront"
        Me.tbbBringToFront.Tag = "BringToFront"
        Me.tbbBringToFront.ToolTipText = "In Vordergrund stellen"
        '
        'tbbSendToBack
        '
        Me.tbbSendToBack.Enabled = False
        Me.tbbSendToBack.ImageIndex = 22
        Me.tbbSendToBack.Name = "tbbSendToBack"
        Me.tbbSendToBack.Tag = "SendToBack"
        Me.tbbSendToBack.ToolTipText = "In Hintergrund stellen"
        '
        'imgLayout
        '
        Me.imgLayout.ImageStream = CType(resources.GetObject("imgLayout.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLayout.TransparentColor = System.Drawing.Color.Transparent
        Me.imgLayout.Images.SetKeyName(0, "")
        Me.imgLayout.Images.SetKeyName(1, "")
        Me.imgLayout.Images.SetKeyName(2, "")
        Me.imgLayout.Images.SetKeyName(3, "")
        Me.imgLayout.Images.SetKeyName(4, "")
        Me.imgLayout.Images.SetKeyName(5, "")
        Me.imgLayout.Images.SetKeyName(6, "")
        Me.imgLayout.Images.SetKeyName(7, "")
        Me.imgLayout.Images.SetKeyName(8, "")
        Me.imgLayout.Images.SetKeyName(9, "")
        Me.imgLayout.Images.SetKeyName(10, "")
        Me.imgLayout.Images.SetKeyName(11, "")
        Me.imgLayout.Images.SetKeyName(12, "")
        Me.imgLayout.Images.SetKeyName(13, "")
        Me.imgLayout.Images.SetKeyName(14, "")
        Me.imgLayout.Images.SetKeyName(15, "")
        Me.imgLayout.Images.SetKeyName(16, "")
        Me.imgLayout.Images.SetKeyName(17, "")
        Me.imgLayout.Images.SetKeyName(18, "")
        Me.imgLayout.Images.SetKeyName(19, "")
        Me.imgLayout.Images.SetKeyName(20, "")
        Me.imgLayout.Images.SetKeyName(21, "")
        Me.imgLayout.Images.SetKeyName(22, "")
        '
        'pnlTools
        '
        Me.pnlTools.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlTools.Controls.Add(Me.tlbARToolbox)
        Me.pnlTools.Controls.Add(Me.lblActiveReports)
        Me.pnlTools.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTools.Location = New System.Drawing.Point(0, 102)
        Me.pnlTools.Name = "pnlTools"
        Me.pnlTools.Size = New System.Drawing.Size(120, 483)
        Me.pnlTools.TabIndex = 1
        '
        'tlbARToolbox
        '
        Me.tlbARToolbox.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tlbARToolbox.AutoSize = False
        Me.tlbARToolbox.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbPointer, Me.tbbLabel, Me.tbbTextBox, Me.tbbCheckBox, Me.tbbPicture, Me.tbbShape, Me.tbbLine, Me.tbbRichTextBox, Me.tbbSubreport, Me.tbbPageBreak, Me.tbbBarcode, Me.tbbChart})
        Me.tlbARToolbox.ButtonSize = New System.Drawing.Size(110, 22)
        Me.tlbARToolbox.Divider = False
        Me.tlbARToolbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlbARToolbox.DropDownArrows = True
        Me.tlbARToolbox.ImageList = Me.imgToolbox
        Me.tlbARToolbox.Location = New System.Drawing.Point(0, 20)
        Me.tlbARToolbox.Name = "tlbARToolbox"
        Me.tlbARToolbox.ShowToolTips = True
        Me.tlbARToolbox.Size = New System.Drawing.Size(120, 268)
        Me.tlbARToolbox.TabIndex = 1
        Me.tlbARToolbox.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'tbbPointer
        '
        Me.tbbPointer.ImageIndex = 0
        Me.tbbPointer.Name = "tbbPointer"
        Me.tbbPointer.Tag = "Pointer"
        Me.tbbPointer.Text = "Zeiger"
        Me.tbbPointer.ToolTipText = "Zeiger"
        '
        'tbbLabel
        '
        Me.tbbLabel.ImageIndex = 1
        Me.tbbLabel.Name = "tbbLabel"
        Me.tbbLabel.Tag = "Label"
        Me.tbbLabel.Text = "Bezeichnung"
        Me.tbbLabel.ToolTipText = "Bezeichnung"
        '
        'tbbTextBox
        '
        Me.tbbTextBox.ImageIndex = 2
        Me.tbbTextBox.Name = "tbbTextBox"
        Me.tbbTextBox.Tag = "TextBox"
        Me.tbbTextBox.Text = "Text"
        Me.tbbTextBox.ToolTipText = "Text"
        '
        'tbbCheckBox
        '
        Me.tbbCheckBox.ImageIndex = 3
        Me.tbbCheckBox.Name = "tbbCheckBox"
        Me.tbbCheckBox.Tag = "CheckBox"
        Me.tbbCheckBox.Text = "Kontrollkästchen"
        Me.tbbCheckBox.ToolTipText = "Kontrollkästchen"
        '
        'tbbPicture
        '
        Me.tbbPicture.ImageIndex = 4
        Me.tbbPicture.Name = "tbbPicture"
        Me.tbbPicture.Tag = "Picture"
        Me.tbbPicture.Text = "Bild"
        Me.tbbPicture.ToolTipText = "Bild"
        '
        'tbbShape
        '
        Me.tbbShape.ImageIndex = 5
        Me.tbbShape.Name = "tbbShape"
        Me.tbbShape.Tag = "Shape"
        Me.tbbShape.Text = "Umrandung"
        Me.tbbShape.ToolTipText = "Umrandung"
        '
        'tbbLine
        '
        Me.tbbLine.ImageIndex = 6
        Me.tbbLine.Name = "tbbLine"
        Me.tbbLine.Tag = "Line"
        Me.tbbLine.Text = "Linie"
        Me.tbbLine.ToolTipText = "Linie"
        '
        'tbbRichTextBox
        '
        Me.tbbRichTextBox.ImageIndex = 7
        Me.tbbRichTextBox.Name = "tbbRichTextBox"
        Me.tbbRichTextBox.Tag = "RichText"
        Me.tbbRichTextBox.Text = "Grafischer Text"
        Me.tbbRichTextBox.ToolTipText = "Grafischer Text"
        '
        'tbbSubreport
        '
        Me.tbbSubreport.ImageIndex = 8
        Me.tbbSubreport.Name = "tbbSubreport"
        Me.tbbSubreport.Tag = "Subreport"
        Me.tbbSubreport.Text = "Unterbericht"
        Me.tbbSubreport.ToolTipText = "Unterbericht"
        '
        'tbbPageBreak
        '
        Me.tbbPageBreak.ImageIndex = 9
        Me.tbbPageBreak.Name = "tbbPageBreak"
        Me.tbbPageBreak.Tag = "PageBreak"
        Me.tbbPageBreak.Text = "Seitenwechsel"
        Me.tbbPageBreak.ToolTipText = "Seitenwechsel"
        '
        'tbbBarcode
        '
        Me.tbbBarcode.ImageIndex = 10
        Me.tbbBarcode.Name = "tbbBarcode"
        Me.tbbBarcode.Tag = "Barcode"
        Me.tbbBarcode.Text = "Barcode"
        Me.tbbBarcode.ToolTipText = "Barcode"
        '
        'tbbChart
        '
        Me.tbbChart.ImageIndex = 11
        Me.tbbChart.Name = "tbbChart"
        Me.tbbChart.Tag = "Chart"
        Me.tbbChart.Text = "Grafik"
        Me.tbbChart.ToolTipText = "Grafik"
        '
        'imgToolbox
        '
        Me.imgToolbox.ImageStream = CType(resources.GetObject("imgToolbox.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgToolbox.TransparentColor = System.Drawing.Color.Transparent
        Me.imgToolbox.Images.SetKeyName(0, "")
        Me.imgToolbox.Images.SetKeyName(1, "")
        Me.imgToolbox.Images.SetKeyName(2, "")
        Me.imgToolbox.Images.SetKeyName(3, "")
        Me.imgToolbox.Images.SetKeyName(4, "")
        Me.imgToolbox.Images.SetKeyName(5, "")
        Me.imgToolbox.Images.SetKeyName(6, "")
        Me.imgToolbox.Images.SetKeyName(7, "")
        Me.imgToolbox.Images.SetKeyName(8, "")
        Me.imgToolbox.Images.SetKeyName(9, "")
        Me.imgToolbox.Images.SetKeyName(10, "")
        Me.imgToolbox.Images.SetKeyName(11, "")
        '
        'lblActiveReports
        '
        Me.lblActiveReports.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblActiveReports.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblActiveReports.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblActiveReports.Location = New System.Drawing.Point(0, 0)
        Me.lblActiveReports.Name = "lblActiveReports"
        Me.lblActiveReports.Size = New System.Drawing.Size(120, 20)
        Me.lblActiveReports.TabIndex = 0
        Me.lblActiveReports.Text = " Werkzeuge"
        Me.lblActiveReports.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlPropertiesMain
        '
        Me.pnlPropertiesMain.Controls.Add(Me.pnlProperties)
        Me.pnlPropertiesMain.Controls.Add(Me.sptProperties)
        Me.pnlPropertiesMain.Controls.Add(Me.pnlReportContents)
        Me.pnlPropertiesMain.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlPropertiesMain.Location = New System.Drawing.Point(752, 102)
        Me.pnlPropertiesMain.Name = "pnlPropertiesMain"
        Me.pnlPropertiesMain.Size = New System.Drawing.Size(168, 483)
        Me.pnlPropertiesMain.TabIndex = 2
        '
        'pnlProperties
        '
        Me.pnlProperties.Controls.Add(Me.ardReportExplorer)
        Me.pnlProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProperties.Location = New System.Drawing.Point(0, 0)
        Me.pnlProperties.Name = "pnlProperties"
        Me.pnlProperties.Size = New System.Drawing.Size(168, 280)
        Me.pnlProperties.TabIndex = 2
        '
        'ardReportExplorer
        '
        Me.ardReportExplorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ardReportExplorer.Location = New System.Drawing.Point(0, 0)
        Me.ardReportExplorer.Name = "ardReportExplorer"
        Me.ardReportExplorer.ReportDesigner = Me.ardMain
        Me.ardReportExplorer.Size = New System.Drawing.Size(168, 280)
        Me.ardReportExplorer.TabIndex = 0
        '
        'ardMain
        '
        Me.ardMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ardMain.IsDirty = False
        Me.ardMain.Location = New System.Drawing.Point(120, 102)
        Me.ardMain.LockControls = False
        Me.ardMain.Name = "ardMain"
        Me.ardMain.PropertyGrid = Nothing
        Me.ardMain.ReportTabsVisible = True
        Me.ardMain.ShowDataSourceIcon = True
        Me.ardMain.Size = New System.Drawing.Size(629, 483)
        Me.ardMain.TabIndex = 2
        Me.ardMain.Toolbox = Nothing
        Me.ardMain.ToolBoxItem = Nothing
        '
        'sptProperties
        '
        Me.sptProperties.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.sptProperties.Location = New System.Drawing.Point(0, 280)
        Me.sptProperties.Name = "sptProperties"
        Me.sptProperties.Size = New System.Drawing.Size(168, 3)
        Me.sptProperties.TabIndex = 0
        Me.sptProperties.TabStop = False
        '
        'pnlReportContents
        '
        Me.pnlReportContents.Controls.Add(Me.pgMain)
        Me.pnlReportContents.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlReportContents.Location = New System.Drawing.Point(0, 283)
        Me.pnlReportContents.Name = "pnlReportContents"
        Me.pnlReportContents.Size = New System.Drawing.Size(168, 200)
        Me.pnlReportContents.TabIndex = 0
        '
        'pgMain
        '
        Me.pgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgMain.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.pgMain.Location = New System.Drawing.Point(0, 0)
        Me.pgMain.Name = "pgMain"
        Me.pgMain.Size = New System.Drawing.Size(168, 200)
        Me.pgMain.TabIndex = 0
        '
        'sptDesigner
        '
        Me.sptDesigner.Dock = System.Windows.Forms.DockStyle.Right
        Me.sptDesigner.Location = New System.Drawing.Point(749, 102)
        Me.sptDesigner.Name = "sptDesigner"
        Me.sptDesigner.Size = New System.Drawing.Size(3, 483)
        Me.sptDesigner.TabIndex = 3
        Me.sptDesigner.TabStop = False
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_REPORT"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateDatum)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKommentar)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBereich)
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
        'dbpUpdateText
        '
        Me.dbpUpdateText.BinaryText = True
        Me.dbpUpdateText.ParameterName = "@text"
        '
        'dbpUpdateDatum
        '
        Me.dbpUpdateDatum.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateDatum.ParameterName = "@datum"
        '
        'dbpUpdateKommentar
        '
        Me.dbpUpdateKommentar.ParameterName = "@kommentar"
        '
        'dbpUpdateBereich
        '
        Me.dbpUpdateBereich.ParameterName = "@bereich"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_REPORT"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertName)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertDatum)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKommentar)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBereich)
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
        'dbpInsertText
        '
        Me.dbpInsertText.BinaryText = True
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbpInsertDatum
        '
        Me.dbpInsertDatum.DbType = System.Data.DbType.DateTime
        Me.dbpInsertDatum.ParameterName = "@datum"
        '
        'dbpInsertKommentar
        '
        Me.dbpInsertKommentar.ParameterName = "@kommentar"
        '
        'dbpInsertBereich
        '
        Me.dbpInsertBereich.ParameterName = "@bereich"
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "PRC_GET_REPORT"
        Me.dbcLoad.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLoad.HasResult = False
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadBenKurz)
        Me.dbcLoad.Parameters.Add(Me.dbpLoadAnmZeit)
        Me.dbcLoad.Parameters.Add(Me.dbpLoadName)
        Me.dbcLoad.PrimaryKey = "REP_ID"
        Me.dbcLoad.TableName = "ST_REPORT"
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadBenKurz
        '
        Me.dbpLoadBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpLoadAnmZeit
        '
        Me.dbpLoadAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLoadAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpLoadName
        '
        Me.dbpLoadName.ParameterName = "@name"
        '
        'setTerminzettel
        '
        Me.setTerminzettel.DefaultValue = "terminzettel_a6.rpx"
        Me.setTerminzettel.Group = "Global"
        Me.setTerminzettel.SettingName = "Terminzettel"
        '
        'setTerminzettelPage
        '
        Me.setTerminzettelPage.DefaultValue = ""
        Me.setTerminzettelPage.Group = "PageSettings"
        Me.setTerminzettelPage.SettingName = "Terminzettel"
        '
        'setTerminzettelStandard
        '
        Me.setTerminzettelStandard.DefaultValue = "True"
        Me.setTerminzettelStandard.Group = "Terminzettel"
        Me.setTerminzettelStandard.SettingName = "Standard"
        '
        'ReportDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 585)
        Me.Controls.Add(Me.ardMain)
        Me.Controls.Add(Me.sptDesigner)
        Me.Controls.Add(Me.pnlPropertiesMain)
        Me.Controls.Add(Me.pnlTools)
        Me.Controls.Add(Me.pnlKommentar)
        Me.Controls.Add(Me.pnlDesigner)
        Me.Controls.Add(Me.barCommand)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuMain
        Me.Name = "ReportDesigner"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Neue Druckvorlage"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlKommentar.ResumeLayout(False)
        Me.pnlDesigner.ResumeLayout(False)
        Me.pnlDesigner.PerformLayout()
        Me.pnlTools.ResumeLayout(False)
        Me.pnlPropertiesMain.ResumeLayout(False)
        Me.pnlProperties.ResumeLayout(False)
        Me.pnlReportContents.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents barCommand As DotNetWidgets.DotNetToolbar
	Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
	Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateName As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
	Friend WithEvents dbpUpdateDatum As Priderex.Common.DbParameter
	Friend WithEvents dbcInsert As Priderex.Common.DbCommand
	Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertName As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertText As Priderex.Common.DbParameter
	Friend WithEvents dbpInsertDatum As Priderex.Common.DbParameter
	Friend WithEvents dbcLoad As Priderex.Common.DbCommand
	Friend WithEvents dbpLoadBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpLoadAnmZeit As Priderex.Common.DbParameter
	Friend WithEvents dbpLoadName As Priderex.Common.DbParameter
	Friend WithEvents imlCommand As System.Windows.Forms.ImageList
	Friend WithEvents btnSave As DotNetWidgets.DotNetToolbarButtonItem
	Friend WithEvents btnSaveAs As DotNetWidgets.DotNetToolbarButtonItem
	Friend WithEvents btnLoad As DotNetWidgets.DotNetToolbarButtonItem
	Friend WithEvents btnSettings As DotNetWidgets.DotNetToolbarButtonItem
	Friend WithEvents btnPreview As DotNetWidgets.DotNetToolbarButtonItem
	Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateKommentar As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKommentar As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBereich As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertBereich As Priderex.Common.DbParameter
	Friend WithEvents lblKommentar As System.Windows.Forms.Label
	Friend WithEvents txtKommentar As Janus.Windows.GridEX.EditControls.EditBox
	Friend WithEvents setTerminzettel As Database.DbSetting
	Friend WithEvents setTerminzettelPage As Database.DbSetting
    Friend WithEvents setTerminzettelStandard As Database.DbSetting
	Private WithEvents tlbLayout As System.Windows.Forms.ToolBar
	Private WithEvents tlbARToolbox As System.Windows.Forms.ToolBar
	Private WithEvents cmbClassName As System.Windows.Forms.ComboBox
	Private WithEvents cmbFonts As System.Windows.Forms.ComboBox
	Private WithEvents cmbFontSize As System.Windows.Forms.ComboBox
	Private WithEvents tlbReport As System.Windows.Forms.ToolBar
	Private tbbPointer As System.Windows.Forms.ToolBarButton
	Private tbbLabel As System.Windows.Forms.ToolBarButton
	Private tbbTextBox As System.Windows.Forms.ToolBarButton
	Private tbbCheckBox As System.Windows.Forms.ToolBarButton
	Private tbbPicture As System.Windows.Forms.ToolBarButton
	Private tbbShape As System.Windows.Forms.ToolBarButton
	Private tbbLine As System.Windows.Forms.ToolBarButton
	Private tbbSubreport As System.Windows.Forms.ToolBarButton
	Private tbbPageBreak As System.Windows.Forms.ToolBarButton
	Private tbbBarcode As System.Windows.Forms.ToolBarButton
	Private tbbAlignToGrid As System.Windows.Forms.ToolBarButton
	Private tbbAlignLefts As System.Windows.Forms.ToolBarButton
	Private tbbAlignCenters As System.Windows.Forms.ToolBarButton
	Private tbbAlignRights As System.Windows.Forms.ToolBarButton
	Private tbbLine2 As System.Windows.Forms.ToolBarButton
	Private tbbAlignTops As System.Windows.Forms.ToolBarButton
	Private tbbAlignMiddles As System.Windows.Forms.ToolBarButton
	Private tbbAlignBottoms As System.Windows.Forms.ToolBarButton
	Private tbbLine3 As System.Windows.Forms.ToolBarButton
	Private tbbMakeSameWidth As System.Windows.Forms.ToolBarButton
	Private tbbSizeToGrid As System.Windows.Forms.ToolBarButton
	Private tbbMakeSameHeight As System.Windows.Forms.ToolBarButton
	Private tbbMakeSameSize As System.Windows.Forms.ToolBarButton
	Private tbbLine4 As System.Windows.Forms.ToolBarButton
	Private tbbMakeHorizSpaceEqual As System.Windows.Forms.ToolBarButton
	Private tbbIncreaseHorizSpace As System.Windows.Forms.ToolBarButton
	Private tbbDecreaseHorizSpace As System.Windows.Forms.ToolBarButton
	Private tbbRemoveHorizSpace As System.Windows.Forms.ToolBarButton
	Private tbbLine5 As System.Windows.Forms.ToolBarButton
	Private tbbMakeVertSpaceEqual As System.Windows.Forms.ToolBarButton
	Private tbbIncreaseVertSpace As System.Windows.Forms.ToolBarButton
	Private tbbDecreaseVertSpace As System.Windows.Forms.ToolBarButton
	Private tbbRemoveVertSpace As System.Windows.Forms.ToolBarButton
	Private tbbLine6 As System.Windows.Forms.ToolBarButton
	Private tbbCenterHoriz As System.Windows.Forms.ToolBarButton
	Private tbbCenterVert As System.Windows.Forms.ToolBarButton
	Private tbbLine7 As System.Windows.Forms.ToolBarButton
	Private tbbBringToFront As System.Windows.Forms.ToolBarButton
	Private tbbSendToBack As System.Windows.Forms.ToolBarButton
	Private tbbLine8 As System.Windows.Forms.ToolBarButton
	Private tbbViewGrid As System.Windows.Forms.ToolBarButton
	Private tbbReorderGroups As System.Windows.Forms.ToolBarButton
	Private tbbEditScript As System.Windows.Forms.ToolBarButton
	Private tbbLine9 As System.Windows.Forms.ToolBarButton
	Private tbbBold As System.Windows.Forms.ToolBarButton
	Private tbbItalic As System.Windows.Forms.ToolBarButton
	Private tbbUnderline As System.Windows.Forms.ToolBarButton
	Private tbbLine10 As System.Windows.Forms.ToolBarButton
	Private tbbAlignLeft As System.Windows.Forms.ToolBarButton
	Private tbbCenter As System.Windows.Forms.ToolBarButton
	Private tbbAlignRight As System.Windows.Forms.ToolBarButton
	Private tbbJustify As System.Windows.Forms.ToolBarButton
	Private tbbLine11 As System.Windows.Forms.ToolBarButton
	Private tbbBullets As System.Windows.Forms.ToolBarButton
	Private tbbDecreaseIndent As System.Windows.Forms.ToolBarButton
	Private tbbIncreaseIndent As System.Windows.Forms.ToolBarButton
    Private tbbRichTextBox As System.Windows.Forms.ToolBarButton
	Private mnuMain As System.Windows.Forms.MainMenu
	Private imgReport As System.Windows.Forms.ImageList
	Private imgLayout As System.Windows.Forms.ImageList
	Private pnlTools As System.Windows.Forms.Panel
	Private imgToolbox As System.Windows.Forms.ImageList
	Private lblActiveReports As System.Windows.Forms.Label
	Private ardReportExplorer As DataDynamics.ActiveReports.Design.ReportExplorer
	Private WithEvents ardMain As DataDynamics.ActiveReports.Design.Designer
	Private pgMain As System.Windows.Forms.PropertyGrid
	Private tbbLine1 As System.Windows.Forms.ToolBarButton
	Private pnlKommentar As System.Windows.Forms.Panel
	Private pnlDesigner As System.Windows.Forms.Panel
	Private pnlPropertiesMain As System.Windows.Forms.Panel
	Private pnlProperties As System.Windows.Forms.Panel
	Private sptProperties As System.Windows.Forms.Splitter
	Private pnlReportContents As System.Windows.Forms.Panel
	Private sptDesigner As System.Windows.Forms.Splitter
    Friend WithEvents tbbChart As System.Windows.Forms.ToolBarButton
End Class
