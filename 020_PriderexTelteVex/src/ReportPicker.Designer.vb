Partial Class ReportPicker
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblReport As System.Windows.Forms.Label
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cboReport As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectBereich As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportPicker))
        Me.lblReport = New System.Windows.Forms.Label()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboReport = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectBereich = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.SuspendLayout()
        '
        'lblReport
        '
        Me.lblReport.Location = New System.Drawing.Point(10, 20)
        Me.lblReport.Name = "lblReport"
        Me.lblReport.Size = New System.Drawing.Size(50, 13)
        Me.lblReport.TabIndex = 0
        Me.lblReport.Text = "Name"
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(80, 46)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(80, 24)
        Me.btnSelect.TabIndex = 2
        Me.btnSelect.Text = "Aus&wählen"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(166, 46)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Abbrechen"
        '
        'cboReport
        '
        Me.cboReport.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboReport.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboReport.BackColor = System.Drawing.SystemColors.Info
        Me.cboReport.Command = Me.dbcSelect
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.cboReport.DesignTimeLayout = GridEXLayout1
        Me.cboReport.DisplayMember = "REP_NAME"
        Me.cboReport.DisplayMember1 = "REP_NAME"
        Me.cboReport.EmptyText = "Keine Druckvorlage vorhanden"
        Me.cboReport.Location = New System.Drawing.Point(80, 16)
        Me.cboReport.Name = "cboReport"
        Me.cboReport.Nullable = True
        Me.cboReport.NullText = "Bitte wählen Sie eine Druckvorlage"
        Me.cboReport.Required = True
        Me.cboReport.SelectedItem = Nothing
        Me.cboReport.Size = New System.Drawing.Size(300, 20)
        Me.cboReport.TabIndex = 1
        Me.cboReport.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboReport.ValidateName = "Name"
        Me.cboReport.ValueMember = "REP_ID"
        Me.cboReport.ValueMember1 = "REP_ID"
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_REPORT"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBereich)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.PrimaryKey = "REP_ID"
        Me.dbcSelect.TableName = "ST_REPORT"
        Me.dbcSelect.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSelectBenKurz
        '
        Me.dbpSelectBenKurz.ParameterName = "@ben_kurz"

        '
        'dbpSelectAnmZeit
        '
        Me.dbpSelectAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSelectAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpSelectBereich
        '
        Me.dbpSelectBereich.ParameterName = "@bereich"
        '
        'dbpSelectDeleted
        '
        Me.dbpSelectDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpSelectDeleted.ParameterName = "@deleted"
        Me.dbpSelectDeleted.Value = "False"
        '
        'ReportPicker
        '
        Me.AcceptButton = Me.btnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(388, 80)
        Me.Controls.Add(Me.cboReport)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.lblReport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(396, 114)
        Me.Name = "ReportPicker"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Druckvorlage auswählen"
        Me.ResumeLayout(False)

    End Sub

End Class
