Partial Class KategorieDialog
    Inherits Control.DialogBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            DisposeImage()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents panData As Control.PanelBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Control.PanelBase
    Friend WithEvents lblKurzname As System.Windows.Forms.Label
    Friend WithEvents dbcLoad As Common.DbCommand
    Friend WithEvents dbpLoadId As Common.DbParameter
    Friend WithEvents dtsKategorie As Common.DbDataSet
    Friend WithEvents dbcUpdate As Common.DbCommand
    Friend WithEvents dbpUpdateName As Common.DbParameter
    Friend WithEvents dbpUpdateText As Common.DbParameter
    Friend WithEvents dbcDelete As Common.DbCommand
    Friend WithEvents dbpDeleteTableName As Common.DbParameter
    Friend WithEvents dbpDeletePrefix As Common.DbParameter
    Friend WithEvents dbpDeleteId As Common.DbParameter
    Friend WithEvents dbcInsert As Common.DbCommand
    Friend WithEvents dbpInsertName As Common.DbParameter
    Friend WithEvents dbpInsertText As Common.DbParameter
    Friend WithEvents dbpUpdateId As Common.DbParameter
    Friend WithEvents dbpUpdateBenKurz As Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Common.DbParameter
    Friend WithEvents dbpDeleteBenKurz As Common.DbParameter
    Friend WithEvents dbpDeleteAnmZeit As Common.DbParameter
    Friend WithEvents dbpInsertBenKurz As Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Common.DbParameter
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As Control.TextBoxBase
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents panMandant As Control.PanelBase
    Friend WithEvents panTop As Control.PanelBase
    Friend WithEvents dbcCheck As Common.DbCommand
    Friend WithEvents dbpCheckBenKurz As Common.DbParameter
    Friend WithEvents dbpCheckAnmZeit As Common.DbParameter
    Friend WithEvents dbpCheckId As Common.DbParameter
    Friend WithEvents dbpInsertIK As Common.DbParameter
    Friend WithEvents panMandantLeft As Control.PanelBase
    Friend WithEvents panMandantRight As Control.PanelBase
    Friend WithEvents lblMandant As System.Windows.Forms.Label
    Friend WithEvents cboMandant As Control.DbMultiColumnCombo
    Friend WithEvents dbcMandant As Common.DbCommand
    Friend WithEvents dbpMandantDeleted As Common.DbParameter
    Friend WithEvents dbpMandantInactive As Common.DbParameter
    Friend WithEvents txtName As Control.TextBoxBase
    Friend WithEvents dbpUpdateIcon As Common.DbParameter
    Friend WithEvents dbpInsertIcon As Common.DbParameter
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents boxIcon As System.Windows.Forms.PictureBox
    Friend WithEvents btnSelectIcon As System.Windows.Forms.Button
    Friend WithEvents btnRemoveIcon As System.Windows.Forms.Button
    Friend WithEvents dbpUpdateUpdateIcon As Common.DbParameter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KategorieDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.btnRemoveIcon = New System.Windows.Forms.Button()
        Me.btnSelectIcon = New System.Windows.Forms.Button()
        Me.boxIcon = New System.Windows.Forms.PictureBox()
        Me.txtText = New Priderex.Control.TextBoxBase()
        Me.txtName = New Priderex.Control.TextBoxBase()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.lblIcon = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblKurzname = New System.Windows.Forms.Label()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.panData = New Priderex.Control.PanelBase()
        Me.panTop = New Priderex.Control.PanelBase()
        Me.panMandant = New Priderex.Control.PanelBase()
        Me.panMandantRight = New Priderex.Control.PanelBase()
        Me.cboMandant = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcMandant = New Priderex.Common.DbCommand()
        Me.dbpMandantDeleted = New Priderex.Common.DbParameter()
        Me.dbpMandantInactive = New Priderex.Common.DbParameter()
        Me.panMandantLeft = New Priderex.Control.PanelBase()
        Me.lblMandant = New System.Windows.Forms.Label()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dtsKategorie = New Priderex.Common.DbDataSet()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateName = New Priderex.Common.DbParameter()
        Me.dbpUpdateText = New Priderex.Common.DbParameter()
        Me.dbpUpdateUpdateIcon = New Priderex.Common.DbParameter()
        Me.dbpUpdateIcon = New Priderex.Common.DbParameter()
        Me.dbcDelete = New Priderex.Common.DbCommand()
        Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteTableName = New Priderex.Common.DbParameter()
        Me.dbpDeletePrefix = New Priderex.Common.DbParameter()
        Me.dbpDeleteId = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertName = New Priderex.Common.DbParameter()
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.dbpInsertIcon = New Priderex.Common.DbParameter()
        Me.dbpInsertIK = New Priderex.Common.DbParameter()
        Me.dbcCheck = New Priderex.Common.DbCommand()
        Me.dbpCheckBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCheckAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCheckId = New Priderex.Common.DbParameter()
        Me.panRight.SuspendLayout()
        CType(Me.boxIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLeft.SuspendLayout()
        Me.panData.SuspendLayout()
        Me.panTop.SuspendLayout()
        Me.panMandant.SuspendLayout()
        Me.panMandantRight.SuspendLayout()
        Me.panMandantLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(436, 26)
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
        Me.panRight.Controls.Add(Me.btnRemoveIcon)
        Me.panRight.Controls.Add(Me.btnSelectIcon)
        Me.panRight.Controls.Add(Me.boxIcon)
        Me.panRight.Controls.Add(Me.txtText)
        Me.panRight.Controls.Add(Me.txtName)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(316, 122)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "AllgemeinRight"
        '
        'btnRemoveIcon
        '
        Me.btnRemoveIcon.Location = New System.Drawing.Point(148, 90)
        Me.btnRemoveIcon.Name = "btnRemoveIcon"
        Me.btnRemoveIcon.Size = New System.Drawing.Size(66, 20)
        Me.btnRemoveIcon.TabIndex = 3
        Me.btnRemoveIcon.Text = "Entfernen"
        '
        'btnSelectIcon
        '
        Me.btnSelectIcon.Location = New System.Drawing.Point(52, 90)
        Me.btnSelectIcon.Name = "btnSelectIcon"
        Me.btnSelectIcon.Size = New System.Drawing.Size(90, 20)
        Me.btnSelectIcon.TabIndex = 2
        Me.btnSelectIcon.Text = "Durchsuchen..."
        '
        'boxIcon
        '
        Me.boxIcon.Image = CType(resources.GetObject("boxIcon.Image"), System.Drawing.Image)
        Me.boxIcon.Location = New System.Drawing.Point(10, 92)
        Me.boxIcon.Name = "boxIcon"
        Me.boxIcon.Size = New System.Drawing.Size(16, 16)
        Me.boxIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.boxIcon.TabIndex = 3
        Me.boxIcon.TabStop = False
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
        Me.txtName.MaxLength = 20
        Me.txtName.Name = "txtName"
        Me.txtName.Required = True
        Me.txtName.Size = New System.Drawing.Size(100, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.ValidateName = "Name"
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblIcon)
        Me.panLeft.Controls.Add(Me.lblText)
        Me.panLeft.Controls.Add(Me.lblKurzname)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 122)
        Me.panLeft.TabIndex = 0
        '
        'lblIcon
        '
        Me.lblIcon.Location = New System.Drawing.Point(10, 94)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(100, 13)
        Me.lblIcon.TabIndex = 2
        Me.lblIcon.Text = "Symbol"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(10, 40)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(100, 13)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "Text"
        '
        'lblKurzname
        '
        Me.lblKurzname.Location = New System.Drawing.Point(10, 10)
        Me.lblKurzname.Name = "lblKurzname"
        Me.lblKurzname.Size = New System.Drawing.Size(100, 13)
        Me.lblKurzname.TabIndex = 0
        Me.lblKurzname.Text = "Name"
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
        Me.panData.Controls.Add(Me.panMandant)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(436, 152)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.panRight)
        Me.panTop.Controls.Add(Me.panLeft)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 30)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(436, 122)
        Me.panTop.TabIndex = 2
        Me.panTop.ValidateName = "Top"
        '
        'panMandant
        '
        Me.panMandant.Controls.Add(Me.panMandantRight)
        Me.panMandant.Controls.Add(Me.panMandantLeft)
        Me.panMandant.Dock = System.Windows.Forms.DockStyle.Top
        Me.panMandant.Location = New System.Drawing.Point(0, 0)
        Me.panMandant.Name = "panMandant"
        Me.panMandant.Size = New System.Drawing.Size(436, 30)
        Me.panMandant.TabIndex = 2
        Me.panMandant.ValidateName = "Mandant"
        '
        'panMandantRight
        '
        Me.panMandantRight.Controls.Add(Me.cboMandant)
        Me.panMandantRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMandantRight.Location = New System.Drawing.Point(120, 0)
        Me.panMandantRight.Name = "panMandantRight"
        Me.panMandantRight.Size = New System.Drawing.Size(316, 30)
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
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.cboMandant.DesignTimeLayout = GridEXLayout1
        Me.cboMandant.DisplayMember = "DisplayMember"
        Me.cboMandant.DisplayMember1 = "DisplayMember"
        Me.cboMandant.EmptyText = "Kein Mandant vorhanden"
        Me.cboMandant.Location = New System.Drawing.Point(10, 6)
        Me.cboMandant.Name = "cboMandant"
        Me.cboMandant.Nullable = True
        Me.cboMandant.NullText = "Bitte wählen Sie einen Mandanten aus"
        Me.cboMandant.Required = True
        Me.cboMandant.SelectedItem = Nothing
        Me.cboMandant.Size = New System.Drawing.Size(300, 21)
        Me.cboMandant.TabIndex = 2
        Me.cboMandant.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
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
        Me.dbpMandantDeleted.DbType = System.Data.DbType.[Boolean]
        Me.dbpMandantDeleted.ParameterName = "@deleted"
        Me.dbpMandantDeleted.Value = "False"
        '
        'dbpMandantInactive
        '
        Me.dbpMandantInactive.DbType = System.Data.DbType.[Boolean]
        Me.dbpMandantInactive.ParameterName = "@inactive"
        Me.dbpMandantInactive.Value = "False"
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
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_KATEGORIE left join ST_MANDANT on MAN_ID = KAT_MAN_ID where KAT_I" & _
            "D = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dtsKategorie
        '
        Me.dtsKategorie.IndexValue = Nothing
        Me.dtsKategorie.Name = "dtsKategorie"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_KATEGORIE"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateUpdateIcon)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateIcon)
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
        Me.dbpUpdateText.ParameterName = "@text"
        '
        'dbpUpdateUpdateIcon
        '
        Me.dbpUpdateUpdateIcon.DbType = System.Data.DbType.[Boolean]
        Me.dbpUpdateUpdateIcon.ParameterName = "@updateicon"
        Me.dbpUpdateUpdateIcon.Value = "True"
        '
        'dbpUpdateIcon
        '
        Me.dbpUpdateIcon.BinaryText = True
        Me.dbpUpdateIcon.DbType = System.Data.DbType.Binary
        Me.dbpUpdateIcon.ParameterName = "@icon"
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
        Me.dbpDeleteTableName.Value = "ST_KATEGORIE"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "KAT"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteId.ParameterName = "@id"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_KATEGORIE"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertName)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertIcon)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertIK)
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
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbpInsertIcon
        '
        Me.dbpInsertIcon.BinaryText = True
        Me.dbpInsertIcon.DbType = System.Data.DbType.Binary
        Me.dbpInsertIcon.ParameterName = "@icon"
        '
        'dbpInsertIK
        '
        Me.dbpInsertIK.ParameterName = "@ik"
        '
        'dbcCheck
        '
        Me.dbcCheck.CommandText = "PRC_CHECK_KATEGORIE"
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
        'KategorieDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 178)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(452, 214)
        Me.Name = "KategorieDialog"
        Me.Text = "Kategorie"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panRight.ResumeLayout(False)
        Me.panRight.PerformLayout()
        CType(Me.boxIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLeft.ResumeLayout(False)
        Me.panData.ResumeLayout(False)
        Me.panTop.ResumeLayout(False)
        Me.panMandant.ResumeLayout(False)
        Me.panMandantRight.ResumeLayout(False)
        Me.panMandantLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
