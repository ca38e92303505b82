Imports Priderex.Common
Imports Priderex.Control

Partial Class TarifDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TarifDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.chkPrivat = New Priderex.Control.CheckBoxBase()
        Me.txtText = New Priderex.Control.TextBoxBase()
        Me.txtKurzname = New Priderex.Control.TextBoxBase()
        Me.panLeft = New System.Windows.Forms.Panel()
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
        Me.dtsTarif = New Priderex.Common.DbDataSet()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateName = New Priderex.Common.DbParameter()
        Me.dbpUpdatePrivat = New Priderex.Common.DbParameter()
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
        Me.dbpInsertIK = New Priderex.Common.DbParameter()
        Me.dbpInsertKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertName = New Priderex.Common.DbParameter()
        Me.dbpInsertPrivat = New Priderex.Common.DbParameter()
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.dbcCheck = New Priderex.Common.DbCommand()
        Me.dbpCheckBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCheckAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCheckId = New Priderex.Common.DbParameter()
        Me.panRight.SuspendLayout()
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
        Me.barCommand.Size = New System.Drawing.Size(440, 26)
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
        Me.panRight.Controls.Add(Me.chkPrivat)
        Me.panRight.Controls.Add(Me.txtText)
        Me.panRight.Controls.Add(Me.txtKurzname)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(320, 92)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "AllgemeinRight"
        '
        'chkPrivat
        '
        Me.chkPrivat.Location = New System.Drawing.Point(136, 9)
        Me.chkPrivat.Name = "chkPrivat"
        Me.chkPrivat.Size = New System.Drawing.Size(56, 16)
        Me.chkPrivat.TabIndex = 1
        Me.chkPrivat.Text = "Privat"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(10, 36)
        Me.txtText.MaxLength = 1000
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(300, 46)
        Me.txtText.TabIndex = 2
        Me.txtText.ValidateName = "Text"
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
        Me.txtKurzname.ValidateName = "Name"
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblText)
        Me.panLeft.Controls.Add(Me.lblKurzname)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 92)
        Me.panLeft.TabIndex = 0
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
        Me.panData.Size = New System.Drawing.Size(440, 122)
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
        Me.panTop.Size = New System.Drawing.Size(440, 92)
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
        Me.panMandant.Size = New System.Drawing.Size(440, 30)
        Me.panMandant.TabIndex = 2
        Me.panMandant.ValidateName = "Mandant"
        '
        'panMandantRight
        '
        Me.panMandantRight.Controls.Add(Me.cboMandant)
        Me.panMandantRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMandantRight.Location = New System.Drawing.Point(120, 0)
        Me.panMandantRight.Name = "panMandantRight"
        Me.panMandantRight.Size = New System.Drawing.Size(320, 30)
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
        Me.dbcLoad.CommandText = "select * from ST_TARIF left join ST_MANDANT on MAN_ID = TAR_MAN_ID where TAR_ID = " & _
            "?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.[Int32]
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dtsTarif
        '
        Me.dtsTarif.IndexValue = Nothing
        Me.dtsTarif.Name = "dtsTarif"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_TARIF"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdatePrivat)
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
        'dbpUpdatePrivat
        '
        Me.dbpUpdatePrivat.DbType = System.Data.DbType.[Boolean]
        Me.dbpUpdatePrivat.ParameterName = "@privat"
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
        Me.dbpDeleteTableName.Value = "ST_TARIF"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "TAR"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.[Int32]
        Me.dbpDeleteId.ParameterName = "@id"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_TARIF"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertIK)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertName)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertPrivat)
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
        'dbpInsertIK
        '
        Me.dbpInsertIK.ParameterName = "@ik"
        '
        'dbpInsertKurz
        '
        Me.dbpInsertKurz.ParameterName = "@kurz"
        '
        'dbpInsertName
        '
        Me.dbpInsertName.ParameterName = "@name"
        '
        'dbpInsertPrivat
        '
        Me.dbpInsertPrivat.DbType = System.Data.DbType.[Boolean]
        Me.dbpInsertPrivat.ParameterName = "@privat"
        '
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbcCheck
        '
        Me.dbcCheck.CommandText = "PRC_CHECK_TARIF"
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
        Me.dbpCheckId.DbType = System.Data.DbType.[Int32]
        Me.dbpCheckId.ParameterName = "@id"
        '
        'TarifDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 148)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(448, 182)
        Me.Name = "TarifDialog"
        Me.Text = "Tarif"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panRight.ResumeLayout(False)
        Me.panRight.PerformLayout()
        Me.panLeft.ResumeLayout(False)
        Me.panData.ResumeLayout(False)
        Me.panTop.ResumeLayout(False)
        Me.panMandant.ResumeLayout(False)
        Me.panMandantRight.ResumeLayout(False)
        Me.panMandantLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents lblKurzname As System.Windows.Forms.Label
    Friend WithEvents txtKurzname As Priderex.Control.TextBoxBase
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dtsTarif As Priderex.Common.DbDataSet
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
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As Priderex.Control.TextBoxBase
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents panMandant As Priderex.Control.PanelBase
    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents dbcCheck As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckId As Priderex.Common.DbParameter
    Friend WithEvents chkPrivat As Priderex.Control.CheckBoxBase
    Friend WithEvents dbpInsertPrivat As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdatePrivat As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertIK As Priderex.Common.DbParameter
    Friend WithEvents panMandantLeft As Priderex.Control.PanelBase
    Friend WithEvents panMandantRight As Priderex.Control.PanelBase
    Friend WithEvents lblMandant As System.Windows.Forms.Label
    Friend WithEvents cboMandant As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcMandant As Priderex.Common.DbCommand
    Friend WithEvents dbpMandantDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpMandantInactive As Priderex.Common.DbParameter
End Class
