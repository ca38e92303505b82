Partial Class GeraetegruppeDialog
    Inherits Priderex.Control.DialogBase

    'Dialog überschreibt den Löschvorgang zum Bereinigen der Komponentenliste.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur wird vom Windows Form-Designer benötigt.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GeraetegruppeDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.txtText = New Priderex.Control.TextBoxBase()
        Me.txtName = New Priderex.Control.TextBoxBase()
        Me.txtKurzname = New Priderex.Control.TextBoxBase()
        Me.grdGeraet = New Priderex.Control.GridExBase()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.lblGeraet = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblKurzname = New System.Windows.Forms.Label()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.panData = New Priderex.Control.PanelBase()
        Me.panTop = New Priderex.Control.PanelBase()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dtsGeraetegruppe = New Priderex.Common.DbDataSet()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateName = New Priderex.Common.DbParameter()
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
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.dbcCheck = New Priderex.Common.DbCommand()
        Me.dbpCheckBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCheckAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCheckId = New Priderex.Common.DbParameter()
        Me.dbcGeraet = New Priderex.Common.DbCommand()
        Me.dbpGeraetBenKurz = New Priderex.Common.DbParameter()
        Me.dbpGeraetAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpGeraetGgrId = New Priderex.Common.DbParameter()
        Me.dtsGeraet = New Priderex.Common.DbDataSet()
        Me.dbcClear = New Priderex.Common.DbCommand()
        Me.dbpClearBenKurz = New Priderex.Common.DbParameter()
        Me.dbpClearAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpClearGgrId = New Priderex.Common.DbParameter()
        Me.dbcInsertGeraet = New Priderex.Common.DbCommand()
        Me.dbpInsertGeraetBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertGeraetAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertGeraetGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertGeraetGgrId = New Priderex.Common.DbParameter()
        Me.dbpCheckLeistungGeraetAnmId = New Priderex.Common.DbParameter()
        Me.dbcCheckLeistung = New Priderex.Common.DbCommand()
        Me.dbpCheckLeistungGeraetLeiId = New Priderex.Common.DbParameter()
        Me.dbpCheckLeistungGeraetCreate = New Priderex.Common.DbParameter()
        Me.panRight.SuspendLayout()
        CType(Me.grdGeraet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLeft.SuspendLayout()
        Me.panData.SuspendLayout()
        Me.panTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(464, 26)
        Me.barCommand.TabIndex = 0
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
        Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
        Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.txtText)
        Me.panRight.Controls.Add(Me.txtName)
        Me.panRight.Controls.Add(Me.txtKurzname)
        Me.panRight.Controls.Add(Me.grdGeraet)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(344, 300)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "AllgemeinRight"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(10, 66)
        Me.txtText.MaxLength = 1000
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(322, 34)
        Me.txtText.TabIndex = 2
        Me.txtText.ValidateName = "Text"
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.SystemColors.Info
        Me.txtName.Location = New System.Drawing.Point(10, 36)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Required = True
        Me.txtName.Size = New System.Drawing.Size(322, 20)
        Me.txtName.TabIndex = 1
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
        'grdGeraet
        '
        Me.grdGeraet.AcceptsEscape = False
        Me.grdGeraet.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdGeraet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdGeraet.AutoSizeColumns = False
        Me.grdGeraet.BuiltInTextsData = resources.GetString("grdGeraet.BuiltInTextsData")
        Me.grdGeraet.CollapseCheckEnabled = False
        Me.grdGeraet.DataMember = "ST_GERAET"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdGeraet.DesignTimeLayout = GridEXLayout1
        Me.grdGeraet.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ControlEnter
        Me.grdGeraet.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdGeraet.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdGeraet.FocusStyle = Janus.Windows.GridEX.FocusStyle.Line
        Me.grdGeraet.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdGeraet.GroupByBoxVisible = False
        Me.grdGeraet.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdGeraet.IndexMember = "GER_ID"
        Me.grdGeraet.Location = New System.Drawing.Point(10, 110)
        Me.grdGeraet.Name = "grdGeraet"
        Me.grdGeraet.RecordNavigator = True
        Me.grdGeraet.Size = New System.Drawing.Size(322, 182)
        Me.grdGeraet.TabIndex = 3
        Me.grdGeraet.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdGeraet.TextMember = "GER_KURZ"
        Me.grdGeraet.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblGeraet)
        Me.panLeft.Controls.Add(Me.lblText)
        Me.panLeft.Controls.Add(Me.lblName)
        Me.panLeft.Controls.Add(Me.lblKurzname)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 300)
        Me.panLeft.TabIndex = 0
        '
        'lblGeraet
        '
        Me.lblGeraet.Location = New System.Drawing.Point(10, 114)
        Me.lblGeraet.Name = "lblGeraet"
        Me.lblGeraet.Size = New System.Drawing.Size(100, 13)
        Me.lblGeraet.TabIndex = 3
        Me.lblGeraet.Text = "Geräte"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(10, 70)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(100, 13)
        Me.lblText.TabIndex = 2
        Me.lblText.Text = "Text"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(10, 40)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 13)
        Me.lblName.TabIndex = 1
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
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(532, 4)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(80, 24)
        Me.btnRemove.TabIndex = 1
        Me.btnRemove.Text = "&Entfernen"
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
        Me.panData.Controls.Add(Me.panTop)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(464, 300)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.panRight)
        Me.panTop.Controls.Add(Me.panLeft)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(464, 300)
        Me.panTop.TabIndex = 2
        Me.panTop.ValidateName = "Topx"
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_GERAETEGRUPPE where GGR_ID = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.[Int32]
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dtsGeraetegruppe
        '
        Me.dtsGeraetegruppe.IndexValue = Nothing
        Me.dtsGeraetegruppe.Name = "dtsGeraetegruppe"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_GERAETEGRUPPE"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
        Me.dbcUpdate.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateBenKurz
        '
        Me.dbpUpdateBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateAnmZeit
        '
        Me.dbpUpdateAnmZeit.DbType = System.Data.DbType.[DateTime]
        Me.dbpUpdateAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateId
        '
        Me.dbpUpdateId.DbType = System.Data.DbType.[Int32]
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
        Me.dbpDeleteAnmZeit.DbType = System.Data.DbType.[DateTime]
        Me.dbpDeleteAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpDeleteTableName
        '
        Me.dbpDeleteTableName.ParameterName = "@tablename"
        Me.dbpDeleteTableName.Value = "ST_GERAETEGRUPPE"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "GGR"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.[Int32]
        Me.dbpDeleteId.ParameterName = "@id"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_GERAETEGRUPPE"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertName)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
        Me.dbcInsert.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertBenKurz
        '
        Me.dbpInsertBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertAnmZeit
        '
        Me.dbpInsertAnmZeit.DbType = System.Data.DbType.[DateTime]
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
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbcCheck
        '
        Me.dbcCheck.CommandText = "PRC_CHECK_GERAETEGRUPPE"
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
        Me.dbpCheckAnmZeit.DbType = System.Data.DbType.[DateTime]
        Me.dbpCheckAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCheckId
        '
        Me.dbpCheckId.DbType = System.Data.DbType.[Int32]
        Me.dbpCheckId.ParameterName = "@id"
        '
        'dbcGeraet
        '
        Me.dbcGeraet.CommandText = "PRC_FILL_GERAET_GERAETEGRUPPE"
        Me.dbcGeraet.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGeraet.HasResult = False
        Me.dbcGeraet.Name = "dbcGeraet"
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetBenKurz)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetAnmZeit)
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
        Me.dbpGeraetAnmZeit.DbType = System.Data.DbType.[DateTime]
        Me.dbpGeraetAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGeraetGgrId
        '
        Me.dbpGeraetGgrId.DbType = System.Data.DbType.[Int32]
        Me.dbpGeraetGgrId.ParameterName = "@ggr_id"
        '
        'dtsGeraet
        '
        Me.dtsGeraet.IndexMember = "GER_ID"
        Me.dtsGeraet.IndexValue = Nothing
        Me.dtsGeraet.Name = "dtsGeraet"
        '
        'dbcClear
        '
        Me.dbcClear.CommandText = "PRC_CLEAR_GERAETEGRUPPE"
        Me.dbcClear.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcClear.HasResult = False
        Me.dbcClear.Name = "dbcClear"
        Me.dbcClear.Parameters.Add(Me.dbpClearBenKurz)
        Me.dbcClear.Parameters.Add(Me.dbpClearAnmZeit)
        Me.dbcClear.Parameters.Add(Me.dbpClearGgrId)
        Me.dbcClear.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpClearBenKurz
        '
        Me.dbpClearBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpClearAnmZeit
        '
        Me.dbpClearAnmZeit.DbType = System.Data.DbType.[DateTime]
        Me.dbpClearAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpClearGgrId
        '
        Me.dbpClearGgrId.ParameterName = "@id"
        '
        'dbcInsertGeraet
        '
        Me.dbcInsertGeraet.CommandText = "PRC_INSERT_GERAET_GERAETEGRUPPE"
        Me.dbcInsertGeraet.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertGeraet.HasResult = False
        Me.dbcInsertGeraet.Name = "dbcInsertGeraet"
        Me.dbcInsertGeraet.Parameters.Add(Me.dbpInsertGeraetBenKurz)
        Me.dbcInsertGeraet.Parameters.Add(Me.dbpInsertGeraetAnmZeit)
        Me.dbcInsertGeraet.Parameters.Add(Me.dbpInsertGeraetGerId)
        Me.dbcInsertGeraet.Parameters.Add(Me.dbpInsertGeraetGgrId)
        Me.dbcInsertGeraet.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertGeraetBenKurz
        '
        Me.dbpInsertGeraetBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertGeraetAnmZeit
        '
        Me.dbpInsertGeraetAnmZeit.DbType = System.Data.DbType.[DateTime]
        Me.dbpInsertGeraetAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertGeraetGerId
        '
        Me.dbpInsertGeraetGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertGeraetGerId.ParameterName = "@ger_id"
        '
        'dbpInsertGeraetGgrId
        '
        Me.dbpInsertGeraetGgrId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertGeraetGgrId.ParameterName = "@ggr_id"
        '
        'dbpCheckLeistungGeraetAnmId
        '
        Me.dbpCheckLeistungGeraetAnmId.DbType = System.Data.DbType.[Int32]
        Me.dbpCheckLeistungGeraetAnmId.ParameterName = "@anm_id"
        '
        'dbcCheckLeistung
        '
        Me.dbcCheckLeistung.CommandText = "PRC_CHECK_LEISTUNG_GERAET"
        Me.dbcCheckLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheckLeistung.HasResult = False
        Me.dbcCheckLeistung.Name = "dbcCheckLeistung"
        Me.dbcCheckLeistung.Parameters.Add(Me.dbpCheckLeistungGeraetAnmId)
        Me.dbcCheckLeistung.Parameters.Add(Me.dbpCheckLeistungGeraetLeiId)
        Me.dbcCheckLeistung.Parameters.Add(Me.dbpCheckLeistungGeraetCreate)
        Me.dbcCheckLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckLeistungGeraetLeiId
        '
        Me.dbpCheckLeistungGeraetLeiId.DbType = System.Data.DbType.[Int32]
        Me.dbpCheckLeistungGeraetLeiId.ParameterName = "@lei_id"
        '
        'dbpCheckLeistungGeraetCreate
        '
        Me.dbpCheckLeistungGeraetCreate.DbType = System.Data.DbType.[Boolean]
        Me.dbpCheckLeistungGeraetCreate.ParameterName = "@create"
        Me.dbpCheckLeistungGeraetCreate.Value = "True"
        '
        'GeraetegruppeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 326)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(472, 360)
        Me.Name = "GeraetegruppeDialog"
        Me.Text = "Gerätegruppe"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panRight.ResumeLayout(False)
        Me.panRight.PerformLayout()
        CType(Me.grdGeraet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLeft.ResumeLayout(False)
        Me.panData.ResumeLayout(False)
        Me.panTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents lblKurzname As System.Windows.Forms.Label
    Friend WithEvents txtKurzname As Priderex.Control.TextBoxBase
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dtsGeraetegruppe As Priderex.Common.DbDataSet
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateName As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
    Friend WithEvents dbcDelete As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteTableName As Priderex.Common.DbParameter
    Friend WithEvents dbpDeletePrefix As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertKurz As Priderex.Common.DbParameter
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
    Friend WithEvents dbcCheck As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckId As Priderex.Common.DbParameter
    Friend WithEvents lblGeraet As System.Windows.Forms.Label
    Friend WithEvents grdGeraet As Priderex.Control.GridExBase
    Friend WithEvents dbcGeraet As Priderex.Common.DbCommand
    Friend WithEvents dtsGeraet As Priderex.Common.DbDataSet
    Friend WithEvents dbpGeraetBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetGgrId As Priderex.Common.DbParameter
    Friend WithEvents dbcClear As Priderex.Common.DbCommand
    Friend WithEvents dbpClearBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpClearAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpClearGgrId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertGeraet As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertGeraetBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGeraetAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGeraetGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckLeistungGeraetAnmId As Priderex.Common.DbParameter
    Friend WithEvents dbcCheckLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckLeistungGeraetLeiId As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckLeistungGeraetCreate As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGeraetGgrId As Priderex.Common.DbParameter
End Class
