Partial Class TerminConfirmUpdateDialog
    Inherits Priderex.Control.DialogBase

    Friend WithEvents panHistorieLeft As Priderex.Control.PanelBase
    Friend WithEvents panHistorieRight As Priderex.Control.PanelBase

    Friend WithEvents lblKategorie As System.Windows.Forms.Label
    Friend WithEvents lblBemerkung As System.Windows.Forms.Label
    Friend WithEvents txtBemerkung As Priderex.Control.TextBoxBase
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbcUpdateTerminId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateKategorieId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBemerkung As Priderex.Common.DbParameter
    Friend WithEvents dtsKategorie As Priderex.Common.DbDataSet
    Friend WithEvents dbpFillKategorieBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpFillKategorieAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpFillKategorieDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpFillKategorieIK As Priderex.Common.DbParameter
    Friend WithEvents cboKategorie As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcKategorie As Priderex.Common.DbCommand

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TerminConfirmUpdateDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panHistorieLeft = New Priderex.Control.PanelBase()
        Me.lblBemerkung = New System.Windows.Forms.Label()
        Me.lblKategorie = New System.Windows.Forms.Label()
        Me.panHistorieRight = New Priderex.Control.PanelBase()
        Me.cboKategorie = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcKategorie = New Priderex.Common.DbCommand()
        Me.dbpFillKategorieBenKurz = New Priderex.Common.DbParameter()
        Me.dbpFillKategorieAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpFillKategorieDeleted = New Priderex.Common.DbParameter()
        Me.dbpFillKategorieIK = New Priderex.Common.DbParameter()
        Me.txtBemerkung = New Priderex.Control.TextBoxBase()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbcUpdateTerminId = New Priderex.Common.DbParameter()
        Me.dbpUpdateKategorieId = New Priderex.Common.DbParameter()
        Me.dbpUpdateBemerkung = New Priderex.Common.DbParameter()
        Me.dtsKategorie = New Priderex.Common.DbDataSet()
        Me.panHistorieLeft.SuspendLayout()
        Me.panHistorieRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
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
        '
        'panHistorieLeft
        '
        Me.panHistorieLeft.Controls.Add(Me.lblBemerkung)
        Me.panHistorieLeft.Controls.Add(Me.lblKategorie)
        Me.panHistorieLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panHistorieLeft.Location = New System.Drawing.Point(0, 26)
        Me.panHistorieLeft.Name = "panHistorieLeft"
        Me.panHistorieLeft.Size = New System.Drawing.Size(120, 127)
        Me.panHistorieLeft.TabIndex = 1
        Me.panHistorieLeft.ValidateName = "HistorieLeft"
        '
        'lblBemerkung
        '
        Me.lblBemerkung.Location = New System.Drawing.Point(10, 33)
        Me.lblBemerkung.Name = "lblBemerkung"
        Me.lblBemerkung.Size = New System.Drawing.Size(100, 13)
        Me.lblBemerkung.TabIndex = 1
        Me.lblBemerkung.Text = "Bemerkung"
        '
        'lblKategorie
        '
        Me.lblKategorie.Location = New System.Drawing.Point(10, 10)
        Me.lblKategorie.Name = "lblKategorie"
        Me.lblKategorie.Size = New System.Drawing.Size(100, 13)
        Me.lblKategorie.TabIndex = 0
        Me.lblKategorie.Text = "Kategorie"
        '
        'panHistorieRight
        '
        Me.panHistorieRight.Controls.Add(Me.cboKategorie)
        Me.panHistorieRight.Controls.Add(Me.txtBemerkung)
        Me.panHistorieRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panHistorieRight.Location = New System.Drawing.Point(120, 26)
        Me.panHistorieRight.Name = "panHistorieRight"
        Me.panHistorieRight.Size = New System.Drawing.Size(372, 127)
        Me.panHistorieRight.TabIndex = 2
        Me.panHistorieRight.ValidateName = "HistorieRight"
        '
        'cboKategorie
        '
        Me.cboKategorie.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboKategorie.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboKategorie.BackColor = System.Drawing.SystemColors.Info
        Me.cboKategorie.Command = Me.dbcKategorie
        Me.cboKategorie.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboKategorie.DataMember = "ST_KATEGORIE"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.cboKategorie.DesignTimeLayout = GridEXLayout1
        Me.cboKategorie.DisplayMember = "KAT_NAME"
        Me.cboKategorie.DisplayMember1 = "KAT_NAME"
        Me.cboKategorie.Location = New System.Drawing.Point(10, 6)
        Me.cboKategorie.Name = "cboKategorie"
        Me.cboKategorie.Nullable = True
        Me.cboKategorie.Required = True
        Me.cboKategorie.SelectedItem = Nothing
        Me.cboKategorie.Size = New System.Drawing.Size(200, 21)
        Me.cboKategorie.TabIndex = 0
        Me.cboKategorie.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboKategorie.ValidateName = "Kategorie"
        Me.cboKategorie.ValueMember = "KAT_ID"
        Me.cboKategorie.ValueMember1 = "KAT_ID"
        '
        'dbcKategorie
        '
        Me.dbcKategorie.CommandText = "PRC_FILL_KATEGORIE"
        Me.dbcKategorie.CommandTimeout = 0
        Me.dbcKategorie.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcKategorie.HasResult = False
        Me.dbcKategorie.Name = "dbcKategorie"
        Me.dbcKategorie.Parameters.Add(Me.dbpFillKategorieBenKurz)
        Me.dbcKategorie.Parameters.Add(Me.dbpFillKategorieAnmZeit)
        Me.dbcKategorie.Parameters.Add(Me.dbpFillKategorieDeleted)
        Me.dbcKategorie.Parameters.Add(Me.dbpFillKategorieIK)
        Me.dbcKategorie.PrimaryKey = "KAT_ID"
        Me.dbcKategorie.TableName = "ST_KATEGORIE"
        Me.dbcKategorie.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpFillKategorieBenKurz
        '
        Me.dbpFillKategorieBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpFillKategorieAnmZeit
        '
        Me.dbpFillKategorieAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpFillKategorieAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpFillKategorieDeleted
        '
        Me.dbpFillKategorieDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpFillKategorieDeleted.ParameterName = "@deleted"
        '
        'dbpFillKategorieIK
        '
        Me.dbpFillKategorieIK.ParameterName = "@ik"
        '
        'txtBemerkung
        '
        Me.txtBemerkung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBemerkung.Location = New System.Drawing.Point(10, 33)
        Me.txtBemerkung.Multiline = True
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.Size = New System.Drawing.Size(350, 79)
        Me.txtBemerkung.TabIndex = 1
        Me.txtBemerkung.ValidateName = "Bemerkung"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_INSERT_TERMIN_HISTORIE"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbcUpdateTerminId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKategorieId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBemerkung)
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
        'dbcUpdateTerminId
        '
        Me.dbcUpdateTerminId.DbType = System.Data.DbType.Int32
        Me.dbcUpdateTerminId.ParameterName = "@ter_id"
        '
        'dbpUpdateKategorieId
        '
        Me.dbpUpdateKategorieId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateKategorieId.ParameterName = "@kat_id"
        '
        'dbpUpdateBemerkung
        '
        Me.dbpUpdateBemerkung.ParameterName = "@bemerkung"
        '
        'dtsKategorie
        '
        Me.dtsKategorie.IndexValue = Nothing
        Me.dtsKategorie.Name = "dtsKategorie"
        '
        'TerminConfirmUpdateDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 153)
        Me.Controls.Add(Me.panHistorieRight)
        Me.Controls.Add(Me.panHistorieLeft)
        Me.Dirty = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TerminConfirmUpdateDialog"
        Me.Text = "Terminänderung bestätigen"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panHistorieLeft, 0)
        Me.Controls.SetChildIndex(Me.panHistorieRight, 0)
        Me.panHistorieLeft.ResumeLayout(False)
        Me.panHistorieRight.ResumeLayout(False)
        Me.panHistorieRight.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
