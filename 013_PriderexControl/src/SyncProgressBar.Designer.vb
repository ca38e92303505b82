<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SyncProgressBar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSyncStep = New System.Windows.Forms.Label()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.lblTERMINHELD = New System.Windows.Forms.Label()
        Me.lblSyncPreparation = New System.Windows.Forms.Label()
        Me.barProgress = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'lblSyncStep
        '
        Me.lblSyncStep.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyncStep.Enabled = True
        Me.lblSyncStep.Location = New System.Drawing.Point(97, 0)
        Me.lblSyncStep.Name = "lblSyncStep"
        Me.lblSyncStep.Size = New System.Drawing.Size(158, 15)
        Me.lblSyncStep.TabIndex = 0
        Me.lblSyncStep.Text = "SyncStep"
        Me.lblSyncStep.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSyncStep.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.BackColor = System.Drawing.SystemColors.Control
        Me.lblProgress.Enabled = True
        Me.lblProgress.Location = New System.Drawing.Point(261, 0)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(132, 15)
        Me.lblProgress.TabIndex = 3
        Me.lblProgress.Text = "Progress"
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblProgress.Visible = False
        '
        'lblTERMINHELD
        '
        Me.lblTERMINHELD.BackColor = System.Drawing.SystemColors.Control
        Me.lblTERMINHELD.Enabled = True
        Me.lblTERMINHELD.Location = New System.Drawing.Point(-1, 0)
        Me.lblTERMINHELD.Name = "lblTERMINHELD"
        Me.lblTERMINHELD.Size = New System.Drawing.Size(78, 15)
        Me.lblTERMINHELD.TabIndex = 4
        Me.lblTERMINHELD.Text = "TERMINHELD"
        Me.lblTERMINHELD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTERMINHELD.Visible = False
        '
        'lblSyncPreparation
        '
        Me.lblSyncPreparation.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyncPreparation.Enabled = True
        Me.lblSyncPreparation.Location = New System.Drawing.Point(0, 3)
        Me.lblSyncPreparation.Name = "lblSyncPreparation"
        Me.lblSyncPreparation.Size = New System.Drawing.Size(380, 20)
        Me.lblSyncPreparation.TabIndex = 5
        Me.lblSyncPreparation.Text = "Die Synchronisation mit TERMINHELD wird vorbereitet..."
        Me.lblSyncPreparation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSyncPreparation.Visible = False
        '
        'barProgress
        '
        Me.barProgress.Enabled = True
        Me.barProgress.Location = New System.Drawing.Point(0, 17)
        Me.barProgress.Margin = New System.Windows.Forms.Padding(0)
        Me.barProgress.Name = "progressBar"
        Me.barProgress.Size = New System.Drawing.Size(393, 7)
        Me.barProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.barProgress.TabIndex = 6
        Me.barProgress.Visible = False
        '
        'SyncProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.barProgress)
        Me.Controls.Add(Me.lblTERMINHELD)
        Me.Controls.Add(Me.lblSyncStep)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.lblSyncPreparation)
        Me.Name = "SyncProgress"
        Me.Size = New System.Drawing.Size(393, 26)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSyncStep As System.Windows.Forms.Label
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents lblTERMINHELD As System.Windows.Forms.Label
    Friend WithEvents lblSyncPreparation As System.Windows.Forms.Label
    Friend WithEvents barProgress As System.Windows.Forms.ProgressBar

End Class
