<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TerminRessourceDialog
    Inherits Priderex.Control.FormBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
    Friend WithEvents cboMitarbeiter As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcMitarbeiter As Priderex.Common.DbCommand
    Friend WithEvents dbpMitarbeiterBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterBerId As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterQuaId As Priderex.Common.DbParameter
    Friend WithEvents lblRaum As System.Windows.Forms.Label
    Friend WithEvents lblGeraet As System.Windows.Forms.Label
    Friend WithEvents cboRaum As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents cboGeraet As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcRaum As Priderex.Common.DbCommand
    Friend WithEvents dbpRaumBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumRgrId As Priderex.Common.DbParameter
    Friend WithEvents dbcGeraet As Priderex.Common.DbCommand
    Friend WithEvents dbpGeraetBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetGgrId As Priderex.Common.DbParameter
    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TerminRessourceDialog))
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panTop = New Priderex.Control.PanelBase()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.cboGeraet = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcGeraet = New Priderex.Common.DbCommand()
        Me.dbpGeraetBenKurz = New Priderex.Common.DbParameter()
        Me.dbpGeraetAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpGeraetDeleted = New Priderex.Common.DbParameter()
        Me.dbpGeraetGgrId = New Priderex.Common.DbParameter()
        Me.cboMitarbeiter = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbpMitarbeiterBenKurz = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterDeleted = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterBerId = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterQuaId = New Priderex.Common.DbParameter()
        Me.cboRaum = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcRaum = New Priderex.Common.DbCommand()
        Me.dbpRaumBenKurz = New Priderex.Common.DbParameter()
        Me.dbpRaumAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpRaumDeleted = New Priderex.Common.DbParameter()
        Me.dbpRaumRgrId = New Priderex.Common.DbParameter()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.lblGeraet = New System.Windows.Forms.Label()
        Me.lblRaum = New System.Windows.Forms.Label()
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.panTop.SuspendLayout()
        Me.panRight.SuspendLayout()
        Me.panLeft.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.panRight)
        Me.panTop.Controls.Add(Me.panLeft)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 36)
        Me.panTop.Size = New System.Drawing.Size(410, 130)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.cboGeraet)
        Me.panRight.Controls.Add(Me.cboMitarbeiter)
        Me.panRight.Controls.Add(Me.cboRaum)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(290, 94)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "Right"
        '
        'cboGeraet
        '
        Me.cboGeraet.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboGeraet.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboGeraet.BackColor = System.Drawing.SystemColors.Info
        Me.cboGeraet.Command = Me.dbcGeraet
        Me.cboGeraet.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboGeraet.DataMember = "ST_GERAET"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.cboGeraet.DesignTimeLayout = GridEXLayout1
        Me.cboGeraet.DisplayMember = "DisplayMember"
        Me.cboGeraet.DisplayMember1 = "DisplayMember"
        Me.cboGeraet.EmptyText = "Kein Gerät vorhanden"
        Me.cboGeraet.Location = New System.Drawing.Point(10, 66)
        Me.cboGeraet.Name = "cboGeraet"
        Me.cboGeraet.Nullable = True
        Me.cboGeraet.NullText = "Bitte wählen Sie ein Gerät aus"
        Me.cboGeraet.Required = True
        Me.cboGeraet.SelectedItem = Nothing
        Me.cboGeraet.Size = New System.Drawing.Size(270, 21)
        Me.cboGeraet.TabIndex = 3
        Me.cboGeraet.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboGeraet.ValidateName = "Gerät"
        Me.cboGeraet.ValueMember = "GER_ID"
        Me.cboGeraet.ValueMember1 = "GER_ID"
        '
        'dbcGeraet
        '
        Me.dbcGeraet.CommandText = "PRC_FILL_GERAET"
        Me.dbcGeraet.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGeraet.HasResult = False
        Me.dbcGeraet.Name = "dbcGeraet"
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetBenKurz)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetAnmZeit)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetDeleted)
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
        Me.dbpGeraetAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpGeraetAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGeraetDeleted
        '
        Me.dbpGeraetDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpGeraetDeleted.ParameterName = "@deleted"
        Me.dbpGeraetDeleted.Value = "False"
        '
        'dbpGeraetGgrId
        '
        Me.dbpGeraetGgrId.DbType = System.Data.DbType.Int32
        Me.dbpGeraetGgrId.ParameterName = "@ggr_id"
        '
        'cboMitarbeiter
        '
        Me.cboMitarbeiter.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboMitarbeiter.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboMitarbeiter.BackColor = System.Drawing.SystemColors.Info
        Me.cboMitarbeiter.Command = Me.dbcMitarbeiter
        Me.cboMitarbeiter.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboMitarbeiter.DataMember = "ST_MITARBEITER"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.cboMitarbeiter.DesignTimeLayout = GridEXLayout2
        Me.cboMitarbeiter.DisplayMember = "DisplayMember"
        Me.cboMitarbeiter.DisplayMember1 = "DisplayMember"
        Me.cboMitarbeiter.EmptyText = "Kein Mitarbeiter vorhanden"
        Me.cboMitarbeiter.Location = New System.Drawing.Point(10, 6)
        Me.cboMitarbeiter.Name = "cboMitarbeiter"
        Me.cboMitarbeiter.Nullable = True
        Me.cboMitarbeiter.NullText = "Bitte wählen Sie einen Mitarbeiter aus"
        Me.cboMitarbeiter.Required = True
        Me.cboMitarbeiter.SelectedItem = Nothing
        Me.cboMitarbeiter.Size = New System.Drawing.Size(270, 21)
        Me.cboMitarbeiter.TabIndex = 1
        Me.cboMitarbeiter.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboMitarbeiter.ValidateName = "Mitarbeiter"
        Me.cboMitarbeiter.ValueMember = "MIT_ID"
        Me.cboMitarbeiter.ValueMember1 = "MIT_ID"
        '
        'dbcMitarbeiter
        '
        Me.dbcMitarbeiter.CommandText = "PRC_FILL_MITARBEITER"
        Me.dbcMitarbeiter.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcMitarbeiter.HasResult = False
        Me.dbcMitarbeiter.Name = "dbcMitarbeiter"
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterBenKurz)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterAnmZeit)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterDeleted)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterBerId)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterQuaId)
        Me.dbcMitarbeiter.PrimaryKey = "MIT_ID"
        Me.dbcMitarbeiter.TableName = "ST_MITARBEITER"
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
        'dbpMitarbeiterDeleted
        '
        Me.dbpMitarbeiterDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpMitarbeiterDeleted.ParameterName = "@deleted"
        '
        'dbpMitarbeiterBerId
        '
        Me.dbpMitarbeiterBerId.DbType = System.Data.DbType.Int32
        Me.dbpMitarbeiterBerId.ParameterName = "@ber_id"
        '
        'dbpMitarbeiterQuaId
        '
        Me.dbpMitarbeiterQuaId.DbType = System.Data.DbType.Int32
        Me.dbpMitarbeiterQuaId.ParameterName = "@qua_id"
        '
        'cboRaum
        '
        Me.cboRaum.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboRaum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboRaum.BackColor = System.Drawing.SystemColors.Info
        Me.cboRaum.Command = Me.dbcRaum
        Me.cboRaum.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboRaum.DataMember = "ST_RAUM"
        GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
        Me.cboRaum.DesignTimeLayout = GridEXLayout3
        Me.cboRaum.DisplayMember = "DisplayMember"
        Me.cboRaum.DisplayMember1 = "DisplayMember"
        Me.cboRaum.EmptyText = "Kein Raum vorhanden"
        Me.cboRaum.Location = New System.Drawing.Point(10, 36)
        Me.cboRaum.Name = "cboRaum"
        Me.cboRaum.Nullable = True
        Me.cboRaum.NullText = "Bitte wählen Sie einen Raum aus"
        Me.cboRaum.Required = True
        Me.cboRaum.SelectedItem = Nothing
        Me.cboRaum.Size = New System.Drawing.Size(270, 21)
        Me.cboRaum.TabIndex = 2
        Me.cboRaum.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboRaum.ValidateName = "Raum"
        Me.cboRaum.ValueMember = "RAU_ID"
        Me.cboRaum.ValueMember1 = "RAU_ID"
        '
        'dbcRaum
        '
        Me.dbcRaum.CommandText = "PRC_FILL_RAUM"
        Me.dbcRaum.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcRaum.HasResult = False
        Me.dbcRaum.Name = "dbcRaum"
        Me.dbcRaum.Parameters.Add(Me.dbpRaumBenKurz)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumAnmZeit)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumDeleted)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumRgrId)
        Me.dbcRaum.PrimaryKey = "RAU_ID"
        Me.dbcRaum.TableName = "ST_RAUM"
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
        'dbpRaumDeleted
        '
        Me.dbpRaumDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpRaumDeleted.ParameterName = "@deleted"
        Me.dbpRaumDeleted.Value = "False"
        '
        'dbpRaumRgrId
        '
        Me.dbpRaumRgrId.DbType = System.Data.DbType.Int32
        Me.dbpRaumRgrId.ParameterName = "@rgr_id"
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblGeraet)
        Me.panLeft.Controls.Add(Me.lblRaum)
        Me.panLeft.Controls.Add(Me.lblMitarbeiter)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 94)
        Me.panLeft.TabIndex = 0
        '
        'lblGeraet
        '
        Me.lblGeraet.Location = New System.Drawing.Point(10, 70)
        Me.lblGeraet.Name = "lblGeraet"
        Me.lblGeraet.Size = New System.Drawing.Size(100, 13)
        Me.lblGeraet.TabIndex = 3
        Me.lblGeraet.Text = "Gerät"
        '
        'lblRaum
        '
        Me.lblRaum.Location = New System.Drawing.Point(10, 40)
        Me.lblRaum.Name = "lblRaum"
        Me.lblRaum.Size = New System.Drawing.Size(100, 13)
        Me.lblRaum.TabIndex = 2
        Me.lblRaum.Text = "Raum"
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.Location = New System.Drawing.Point(10, 10)
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        Me.lblMitarbeiter.Size = New System.Drawing.Size(100, 13)
        Me.lblMitarbeiter.TabIndex = 1
        Me.lblMitarbeiter.Text = "Mitarbeiter"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 94)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(410, 36)
        Me.panBottom.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(208, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnOK.Location = New System.Drawing.Point(122, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'TerminRessourceDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(410, 130)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(418, 164)
        Me.Name = "TerminRessourceDialog"
        Me.Text = "Besprechungsteilnehmer hinzufügen"
        Me.panTop.ResumeLayout(False)
        Me.panRight.ResumeLayout(False)
        Me.panLeft.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
