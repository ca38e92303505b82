<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KalenderDialog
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

    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dtsKalender As Priderex.Common.DbDataSet
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateName As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
    Friend WithEvents dbcDelete As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteTableName As Priderex.Common.DbParameter
    Friend WithEvents dbpDeletePrefix As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertName As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertText As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As Priderex.Control.TextBoxBase
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As Priderex.Control.TextBoxBase
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents dbpInsertMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTyp As Priderex.Common.DbParameter
    Friend WithEvents dbcSpalte As Priderex.Common.DbCommand
    Friend WithEvents dbpSpalteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSpalteAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpSpalteKalId As Priderex.Common.DbParameter
    Friend WithEvents grdSpalte As Priderex.Control.GridExBase
    Friend WithEvents dtsSpalte As Priderex.Common.DbDataSet
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents menContext As System.Windows.Forms.ContextMenu
    Friend WithEvents menAdd As System.Windows.Forms.MenuItem
    Friend WithEvents menRemove As System.Windows.Forms.MenuItem
    Friend WithEvents menBreak As System.Windows.Forms.MenuItem
    Friend WithEvents menAddWeek As System.Windows.Forms.MenuItem
    Friend WithEvents btnAddWeek As System.Windows.Forms.Button
    Friend WithEvents dbcClear As Priderex.Common.DbCommand
    Friend WithEvents dbpClearBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpClearAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpClearId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertSpalte As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertSpalteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteWochentag As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteFolge As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSpalteKalId As Priderex.Common.DbParameter
    Friend WithEvents lblSpalte As System.Windows.Forms.Label
    Friend WithEvents chkAusblenden As Priderex.Control.CheckBoxBase
    Friend WithEvents dbpUpdateTyp As Priderex.Common.DbParameter
    Friend WithEvents lblOrdner As Label
    Friend WithEvents cboOrdner As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents dbpInsertOrdner As Common.DbParameter
    Friend WithEvents dbpInsertSpalteLeiId As Common.DbParameter
    Friend WithEvents dbpUpdateOrdner As Common.DbParameter
    Friend WithEvents setStandardleistung As Database.DbSetting

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KalenderDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.cboOrdner = New Janus.Windows.EditControls.UIComboBox()
        Me.chkAusblenden = New Priderex.Control.CheckBoxBase()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.grdSpalte = New Priderex.Control.GridExBase()
        Me.menContext = New System.Windows.Forms.ContextMenu()
        Me.menAdd = New System.Windows.Forms.MenuItem()
        Me.menAddWeek = New System.Windows.Forms.MenuItem()
        Me.menBreak = New System.Windows.Forms.MenuItem()
        Me.menRemove = New System.Windows.Forms.MenuItem()
        Me.txtText = New Priderex.Control.TextBoxBase()
        Me.txtName = New Priderex.Control.TextBoxBase()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.lblOrdner = New System.Windows.Forms.Label()
        Me.lblSpalte = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.panData = New Priderex.Control.PanelBase()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnAddWeek = New System.Windows.Forms.Button()
        Me.panTop = New Priderex.Control.PanelBase()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dtsKalender = New Priderex.Common.DbDataSet()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTyp = New Priderex.Common.DbParameter()
        Me.dbpUpdateName = New Priderex.Common.DbParameter()
        Me.dbpUpdateText = New Priderex.Common.DbParameter()
        Me.dbpUpdateOrdner = New Priderex.Common.DbParameter()
        Me.dbcDelete = New Priderex.Common.DbCommand()
        Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteTableName = New Priderex.Common.DbParameter()
        Me.dbpDeletePrefix = New Priderex.Common.DbParameter()
        Me.dbpDeleteId = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertTyp = New Priderex.Common.DbParameter()
        Me.dbpInsertName = New Priderex.Common.DbParameter()
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.dbpInsertOrdner = New Priderex.Common.DbParameter()
        Me.dbpInsertMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertGerId = New Priderex.Common.DbParameter()
        Me.dbcSpalte = New Priderex.Common.DbCommand()
        Me.dbpSpalteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSpalteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSpalteKalId = New Priderex.Common.DbParameter()
        Me.dtsSpalte = New Priderex.Common.DbDataSet()
        Me.dbcClear = New Priderex.Common.DbCommand()
        Me.dbpClearBenKurz = New Priderex.Common.DbParameter()
        Me.dbpClearAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpClearId = New Priderex.Common.DbParameter()
        Me.dbcInsertSpalte = New Priderex.Common.DbCommand()
        Me.dbpInsertSpalteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteKalId = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteWochentag = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteFolge = New Priderex.Common.DbParameter()
        Me.dbpInsertSpalteLeiId = New Priderex.Common.DbParameter()
        Me.setStandardleistung = New Priderex.TelteVex.Database.DbSetting()
        Me.panRight.SuspendLayout()
        CType(Me.grdSpalte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLeft.SuspendLayout()
        Me.panData.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.panTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(698, 26)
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
        Me.panRight.Controls.Add(Me.cboOrdner)
        Me.panRight.Controls.Add(Me.chkAusblenden)
        Me.panRight.Controls.Add(Me.btnDown)
        Me.panRight.Controls.Add(Me.btnUp)
        Me.panRight.Controls.Add(Me.grdSpalte)
        Me.panRight.Controls.Add(Me.txtText)
        Me.panRight.Controls.Add(Me.txtName)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(578, 307)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "AllgemeinRight"
        '
        'cboOrdner
        '
        Me.cboOrdner.Location = New System.Drawing.Point(10, 94)
        Me.cboOrdner.Name = "cboOrdner"
        Me.cboOrdner.Size = New System.Drawing.Size(300, 20)
        Me.cboOrdner.Sorted = True
        Me.cboOrdner.TabIndex = 2
        '
        'chkAusblenden
        '
        Me.chkAusblenden.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAusblenden.Checked = True
        Me.chkAusblenden.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAusblenden.Location = New System.Drawing.Point(10, 283)
        Me.chkAusblenden.Name = "chkAusblenden"
        Me.chkAusblenden.Size = New System.Drawing.Size(300, 16)
        Me.chkAusblenden.TabIndex = 6
        Me.chkAusblenden.Text = "Tage ohne Arbeits- bzw. Verfügbarkeitszeit ausblenden"
        '
        'btnDown
        '
        Me.btnDown.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDown.ImageIndex = 4
        Me.btnDown.ImageList = Me.imlCommand
        Me.btnDown.Location = New System.Drawing.Point(548, 204)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(22, 22)
        Me.btnDown.TabIndex = 5
        '
        'btnUp
        '
        Me.btnUp.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUp.ImageIndex = 3
        Me.btnUp.ImageList = Me.imlCommand
        Me.btnUp.Location = New System.Drawing.Point(548, 174)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(22, 22)
        Me.btnUp.TabIndex = 4
        '
        'grdSpalte
        '
        Me.grdSpalte.AcceptsEscape = False
        Me.grdSpalte.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdSpalte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSpalte.AutoSizeColumns = False
        Me.grdSpalte.BuiltInTextsData = resources.GetString("grdSpalte.BuiltInTextsData")
        Me.grdSpalte.CollapseCheckEnabled = False
        Me.grdSpalte.ContextMenu = Me.menContext
        Me.grdSpalte.DataMember = "ST_KALENDERSPALTE"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdSpalte.DesignTimeLayout = GridEXLayout1
        Me.grdSpalte.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdSpalte.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdSpalte.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdSpalte.FocusStyle = Janus.Windows.GridEX.FocusStyle.ItemText
        Me.grdSpalte.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdSpalte.GroupByBoxVisible = False
        Me.grdSpalte.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdSpalte.IndexMember = "KSP_FOLGE"
        Me.grdSpalte.Location = New System.Drawing.Point(10, 122)
        Me.grdSpalte.Name = "grdSpalte"
        Me.grdSpalte.RecordNavigator = True
        Me.grdSpalte.Size = New System.Drawing.Size(532, 150)
        Me.grdSpalte.TabIndex = 3
        Me.grdSpalte.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdSpalte.TextMember = ""
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menAdd, Me.menAddWeek, Me.menBreak, Me.menRemove})
        '
        'menAdd
        '
        Me.menAdd.Index = 0
        Me.menAdd.Text = "&Hinzufügen"
        '
        'menAddWeek
        '
        Me.menAddWeek.Index = 1
        Me.menAddWeek.Text = "&Woche hinzufügen"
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
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(10, 36)
        Me.txtText.MaxLength = 1000
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(300, 46)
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
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblOrdner)
        Me.panLeft.Controls.Add(Me.lblSpalte)
        Me.panLeft.Controls.Add(Me.lblText)
        Me.panLeft.Controls.Add(Me.lblName)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 307)
        Me.panLeft.TabIndex = 0
        '
        'lblOrdner
        '
        Me.lblOrdner.Location = New System.Drawing.Point(10, 96)
        Me.lblOrdner.Name = "lblOrdner"
        Me.lblOrdner.Size = New System.Drawing.Size(100, 13)
        Me.lblOrdner.TabIndex = 2
        Me.lblOrdner.Text = "Ordner"
        '
        'lblSpalte
        '
        Me.lblSpalte.Location = New System.Drawing.Point(10, 126)
        Me.lblSpalte.Name = "lblSpalte"
        Me.lblSpalte.Size = New System.Drawing.Size(100, 13)
        Me.lblSpalte.TabIndex = 3
        Me.lblSpalte.Text = "Spalten"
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
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(582, 4)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(80, 24)
        Me.btnRemove.TabIndex = 2
        Me.btnRemove.Text = "&Entfernen"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(496, 4)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(80, 24)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "&Hinzufügen"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.panBottom)
        Me.panData.Controls.Add(Me.panTop)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Padding = New System.Windows.Forms.Padding(0, 26, 0, 0)
        Me.panData.Size = New System.Drawing.Size(698, 369)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnAddWeek)
        Me.panBottom.Controls.Add(Me.btnRemove)
        Me.panBottom.Controls.Add(Me.btnAdd)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 333)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(698, 36)
        Me.panBottom.TabIndex = 0
        '
        'btnAddWeek
        '
        Me.btnAddWeek.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddWeek.Location = New System.Drawing.Point(344, 4)
        Me.btnAddWeek.Name = "btnAddWeek"
        Me.btnAddWeek.Size = New System.Drawing.Size(146, 24)
        Me.btnAddWeek.TabIndex = 0
        Me.btnAddWeek.Text = "&Arbeitswoche hinzufügen"
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.panRight)
        Me.panTop.Controls.Add(Me.panLeft)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 26)
        Me.panTop.Name = "panTop"
        Me.panTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 36)
        Me.panTop.Size = New System.Drawing.Size(698, 343)
        Me.panTop.TabIndex = 2
        Me.panTop.ValidateName = "Topx"
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_KALENDER where KAL_ID = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dtsKalender
        '
        Me.dtsKalender.IndexValue = Nothing
        Me.dtsKalender.Name = "dtsKalender"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_KALENDER"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTyp)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateOrdner)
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
        'dbpUpdateName
        '
        Me.dbpUpdateName.ParameterName = "@name"
        '
        'dbpUpdateText
        '
        Me.dbpUpdateText.ParameterName = "@text"
        '
        'dbpUpdateOrdner
        '
        Me.dbpUpdateOrdner.ParameterName = "@ordner"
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
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_KALENDER"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTyp)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertName)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertOrdner)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertMitId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertRauId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGerId)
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
        'dbpInsertTyp
        '
        Me.dbpInsertTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertTyp.ParameterName = "@typ"
        '
        'dbpInsertName
        '
        Me.dbpInsertName.ParameterName = "@name"
        '
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbpInsertOrdner
        '
        Me.dbpInsertOrdner.ParameterName = "@ordner"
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
        'dbcSpalte
        '
        Me.dbcSpalte.CommandText = "PRC_FILL_KALENDERSPALTE"
        Me.dbcSpalte.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSpalte.HasResult = False
        Me.dbcSpalte.Name = "dbcSpalte"
        Me.dbcSpalte.Parameters.Add(Me.dbpSpalteBenKurz)
        Me.dbcSpalte.Parameters.Add(Me.dbpSpalteAnmZeit)
        Me.dbcSpalte.Parameters.Add(Me.dbpSpalteKalId)
        Me.dbcSpalte.PrimaryKey = "KSP_FOLGE"
        Me.dbcSpalte.TableName = "ST_KALENDERSPALTE"
        Me.dbcSpalte.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'dtsSpalte
        '
        Me.dtsSpalte.IndexMember = "KSP_FOLGE"
        Me.dtsSpalte.IndexValue = Nothing
        Me.dtsSpalte.Name = "dtsSpalte"
        Me.dtsSpalte.OrderMember = "KSP_FOLGE"
        '
        'dbcClear
        '
        Me.dbcClear.CommandText = "PRC_CLEAR_KALENDER"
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
        'dbcInsertSpalte
        '
        Me.dbcInsertSpalte.CommandText = "PRC_INSERT_KALENDERSPALTE"
        Me.dbcInsertSpalte.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertSpalte.HasResult = False
        Me.dbcInsertSpalte.Name = "dbcInsertSpalte"
        Me.dbcInsertSpalte.Parameters.Add(Me.dbpInsertSpalteBenKurz)
        Me.dbcInsertSpalte.Parameters.Add(Me.dbpInsertSpalteAnmZeit)
        Me.dbcInsertSpalte.Parameters.Add(Me.dbpInsertSpalteKalId)
        Me.dbcInsertSpalte.Parameters.Add(Me.dbpInsertSpalteMitId)
        Me.dbcInsertSpalte.Parameters.Add(Me.dbpInsertSpalteRauId)
        Me.dbcInsertSpalte.Parameters.Add(Me.dbpInsertSpalteGerId)
        Me.dbcInsertSpalte.Parameters.Add(Me.dbpInsertSpalteWochentag)
        Me.dbcInsertSpalte.Parameters.Add(Me.dbpInsertSpalteFolge)
        Me.dbcInsertSpalte.Parameters.Add(Me.dbpInsertSpalteLeiId)
        Me.dbcInsertSpalte.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'dbpInsertSpalteLeiId
        '
        Me.dbpInsertSpalteLeiId.DbType = System.Data.DbType.Int32
        Me.dbpInsertSpalteLeiId.ParameterName = "@lei_id"
        '
        'setStandardleistung
        '
        Me.setStandardleistung.DefaultValue = "False"
        Me.setStandardleistung.Group = "Kalender"
        Me.setStandardleistung.SettingName = "Standardleistung"
        '
        'KalenderDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(698, 369)
        Me.Controls.Add(Me.panData)
        Me.Dirty = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(714, 407)
        Me.Name = "KalenderDialog"
        Me.Text = "Kalender"
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.panRight.ResumeLayout(False)
        Me.panRight.PerformLayout()
        CType(Me.grdSpalte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLeft.ResumeLayout(False)
        Me.panData.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.panTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
