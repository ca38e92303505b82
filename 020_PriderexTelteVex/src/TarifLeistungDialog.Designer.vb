Partial Class TarifLeistungDialog
    Inherits Priderex.Control.FormBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TarifLeistungDialog))
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panData = New Priderex.Control.PanelBase()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.panTop = New Priderex.Control.PanelBase()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.txtNummer = New Priderex.Control.TextBoxBase()
        Me.cboTarif = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcTarif = New Priderex.Common.DbCommand()
        Me.dbpTarifBenKurz = New Priderex.Common.DbParameter()
        Me.dbpTarifAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpTarifDeleted = New Priderex.Common.DbParameter()
        Me.dbpTarifIK = New Priderex.Common.DbParameter()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.numPreis = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.lblPreis = New System.Windows.Forms.Label()
        Me.lblNummer = New System.Windows.Forms.Label()
        Me.lblTarif = New System.Windows.Forms.Label()
        Me.panMandant = New Priderex.Control.PanelBase()
        Me.panMandantRight = New Priderex.Control.PanelBase()
        Me.cboMandant = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcMandant = New Priderex.Common.DbCommand()
        Me.dbpMandantDeleted = New Priderex.Common.DbParameter()
        Me.dbpMandantInactive = New Priderex.Common.DbParameter()
        Me.panMandantLeft = New Priderex.Control.PanelBase()
        Me.lblMandant = New System.Windows.Forms.Label()
        Me.panData.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.panTop.SuspendLayout()
        Me.panRight.SuspendLayout()
        Me.panLeft.SuspendLayout()
        Me.panMandant.SuspendLayout()
        Me.panMandantRight.SuspendLayout()
        Me.panMandantLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.panBottom)
        Me.panData.Controls.Add(Me.panTop)
        Me.panData.Controls.Add(Me.panMandant)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(390, 130)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 94)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(390, 36)
        Me.panBottom.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(198, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnOK.Location = New System.Drawing.Point(112, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.panRight)
        Me.panTop.Controls.Add(Me.panLeft)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 30)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(390, 100)
        Me.panTop.TabIndex = 1
        Me.panTop.ValidateName = "Top"
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.txtNummer)
        Me.panRight.Controls.Add(Me.cboTarif)
        Me.panRight.Controls.Add(Me.lblCurrency)
        Me.panRight.Controls.Add(Me.numPreis)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(270, 100)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "Right"
        '
        'txtNummer
        '
        Me.txtNummer.BackColor = System.Drawing.SystemColors.Info
        Me.txtNummer.Location = New System.Drawing.Point(10, 36)
        Me.txtNummer.MaxLength = 20
        Me.txtNummer.Name = "txtNummer"
        Me.txtNummer.Required = True
        Me.txtNummer.Size = New System.Drawing.Size(100, 20)
        Me.txtNummer.TabIndex = 1
        Me.txtNummer.ValidateName = "Nummer"
        '
        'cboTarif
        '
        Me.cboTarif.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboTarif.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboTarif.BackColor = System.Drawing.SystemColors.Info
        Me.cboTarif.Command = Me.dbcTarif
        Me.cboTarif.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboTarif.DataMember = "ST_TARIF"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.cboTarif.DesignTimeLayout = GridEXLayout1
        Me.cboTarif.DisplayMember = "DisplayMember"
        Me.cboTarif.DisplayMember1 = "DisplayMember"
        Me.cboTarif.EmptyText = "Kein Tarif vorhanden"
        Me.cboTarif.Location = New System.Drawing.Point(10, 6)
        Me.cboTarif.Name = "cboTarif"
        Me.cboTarif.Nullable = True
        Me.cboTarif.NullText = "Bitte wählen Sie einen Tarif aus"
        Me.cboTarif.Required = True
        Me.cboTarif.SelectedItem = Nothing
        Me.cboTarif.Size = New System.Drawing.Size(250, 21)
        Me.cboTarif.TabIndex = 0
        Me.cboTarif.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboTarif.ValidateName = "Tarif"
        Me.cboTarif.ValueMember = "TAR_ID"
        Me.cboTarif.ValueMember1 = "TAR_ID"
        '
        'dbcTarif
        '
        Me.dbcTarif.CommandText = "PRC_FILL_TARIF"
        Me.dbcTarif.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcTarif.HasResult = False
        Me.dbcTarif.Name = "dbcTarif"
        Me.dbcTarif.Parameters.Add(Me.dbpTarifBenKurz)
        Me.dbcTarif.Parameters.Add(Me.dbpTarifAnmZeit)
        Me.dbcTarif.Parameters.Add(Me.dbpTarifDeleted)
        Me.dbcTarif.Parameters.Add(Me.dbpTarifIK)
        Me.dbcTarif.PrimaryKey = "TAR_ID"
        Me.dbcTarif.TableName = "ST_TARIF"
        Me.dbcTarif.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTarifBenKurz
        '
        Me.dbpTarifBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpTarifAnmZeit
        '
        Me.dbpTarifAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpTarifAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpTarifDeleted
        '
        Me.dbpTarifDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpTarifDeleted.ParameterName = "@deleted"
        '
        'dbpTarifIK
        '
        Me.dbpTarifIK.ParameterName = "@ik"
        '
        'lblCurrency
        '
        Me.lblCurrency.Location = New System.Drawing.Point(66, 70)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(40, 13)
        Me.lblCurrency.TabIndex = 3
        Me.lblCurrency.Text = "€"
        Me.lblCurrency.Visible = False
        '
        'numPreis
        '
        Me.numPreis.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numPreis.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numPreis.DecimalDigits = 2
        Me.numPreis.Location = New System.Drawing.Point(10, 66)
        Me.numPreis.Name = "numPreis"
        Me.numPreis.Size = New System.Drawing.Size(50, 20)
        Me.numPreis.TabIndex = 2
        Me.numPreis.Text = "0,00"
        Me.numPreis.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numPreis.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        Me.numPreis.Visible = False
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblPreis)
        Me.panLeft.Controls.Add(Me.lblNummer)
        Me.panLeft.Controls.Add(Me.lblTarif)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 100)
        Me.panLeft.TabIndex = 0
        '
        'lblPreis
        '
        Me.lblPreis.Location = New System.Drawing.Point(10, 70)
        Me.lblPreis.Name = "lblPreis"
        Me.lblPreis.Size = New System.Drawing.Size(100, 13)
        Me.lblPreis.TabIndex = 2
        Me.lblPreis.Text = "Preis"
        Me.lblPreis.Visible = False
        '
        'lblNummer
        '
        Me.lblNummer.Location = New System.Drawing.Point(10, 40)
        Me.lblNummer.Name = "lblNummer"
        Me.lblNummer.Size = New System.Drawing.Size(100, 13)
        Me.lblNummer.TabIndex = 1
        Me.lblNummer.Text = "Nummer"
        '
        'lblTarif
        '
        Me.lblTarif.Location = New System.Drawing.Point(10, 10)
        Me.lblTarif.Name = "lblTarif"
        Me.lblTarif.Size = New System.Drawing.Size(100, 13)
        Me.lblTarif.TabIndex = 0
        Me.lblTarif.Text = "Tarif"
        '
        'panMandant
        '
        Me.panMandant.Controls.Add(Me.panMandantRight)
        Me.panMandant.Controls.Add(Me.panMandantLeft)
        Me.panMandant.Dock = System.Windows.Forms.DockStyle.Top
        Me.panMandant.Location = New System.Drawing.Point(0, 0)
        Me.panMandant.Name = "panMandant"
        Me.panMandant.Size = New System.Drawing.Size(390, 30)
        Me.panMandant.TabIndex = 0
        Me.panMandant.ValidateName = "Mandant"
        '
        'panMandantRight
        '
        Me.panMandantRight.Controls.Add(Me.cboMandant)
        Me.panMandantRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMandantRight.Location = New System.Drawing.Point(120, 0)
        Me.panMandantRight.Name = "panMandantRight"
        Me.panMandantRight.Size = New System.Drawing.Size(270, 30)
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
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.cboMandant.DesignTimeLayout = GridEXLayout2
        Me.cboMandant.DisplayMember = "DisplayMember"
        Me.cboMandant.DisplayMember1 = "DisplayMember"
        Me.cboMandant.EmptyText = "Kein Mandant vorhanden"
        Me.cboMandant.Location = New System.Drawing.Point(10, 6)
        Me.cboMandant.Name = "cboMandant"
        Me.cboMandant.Nullable = True
        Me.cboMandant.NullText = "Bitte wählen Sie einen Mandanten aus"
        Me.cboMandant.Required = True
        Me.cboMandant.SelectedItem = Nothing
        Me.cboMandant.Size = New System.Drawing.Size(250, 21)
        Me.cboMandant.TabIndex = 0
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
        Me.dbpMandantDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpMandantDeleted.ParameterName = "@deleted"
        Me.dbpMandantDeleted.Value = "False"
        '
        'dbpMandantInactive
        '
        Me.dbpMandantInactive.DbType = System.Data.DbType.Boolean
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
        'TarifLeistungDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(390, 130)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(398, 168)
        Me.Name = "TarifLeistungDialog"
        Me.Text = "Abrechnungsposition hinzufügen"
        Me.panData.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.panTop.ResumeLayout(False)
        Me.panRight.ResumeLayout(False)
        Me.panRight.PerformLayout()
        Me.panLeft.ResumeLayout(False)
        Me.panMandant.ResumeLayout(False)
        Me.panMandantRight.ResumeLayout(False)
        Me.panMandantLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents panMandant As Priderex.Control.PanelBase
    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblTarif As System.Windows.Forms.Label
    Friend WithEvents cboTarif As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcTarif As Priderex.Common.DbCommand
    Friend WithEvents lblNummer As System.Windows.Forms.Label
    Friend WithEvents txtNummer As Priderex.Control.TextBoxBase
    Friend WithEvents dbpTarifBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpTarifAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpTarifDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpTarifIK As Priderex.Common.DbParameter
    Friend WithEvents lblMandant As System.Windows.Forms.Label
    Friend WithEvents panMandantLeft As Priderex.Control.PanelBase
    Friend WithEvents panMandantRight As Priderex.Control.PanelBase
    Friend WithEvents cboMandant As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcMandant As Priderex.Common.DbCommand
    Friend WithEvents dbpMandantDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpMandantInactive As Priderex.Common.DbParameter
    Friend WithEvents lblPreis As System.Windows.Forms.Label
    Friend WithEvents lblCurrency As System.Windows.Forms.Label
    Friend WithEvents numPreis As Janus.Windows.GridEX.EditControls.NumericEditBox
End Class
