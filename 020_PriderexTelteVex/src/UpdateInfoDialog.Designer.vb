<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateInfoDialog
    Inherits Priderex.Control.FormBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    Me.btnOk = New System.Windows.Forms.Button()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.linkUpdate = New System.Windows.Forms.LinkLabel()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.lblCaption = New System.Windows.Forms.Label()
    Me.btnDownload = New System.Windows.Forms.Button()
    Me.progressBar = New System.Windows.Forms.ProgressBar()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'btnOk
    '
    Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnOk.Location = New System.Drawing.Point(356, 199)
    Me.btnOk.Name = "btnOk"
    Me.btnOk.Size = New System.Drawing.Size(75, 23)
    Me.btnOk.TabIndex = 0
    Me.btnOk.Text = "OK"
    Me.btnOk.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(12, 48)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(419, 39)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "Es steht eine neue TelteVex Version für Sie  bereit. Unter folgendem Link f" &
    "inden Sie alle Informationen zu diesem Update:"
    '
    'linkUpdate
    '
    Me.linkUpdate.Location = New System.Drawing.Point(12, 87)
    Me.linkUpdate.Name = "linkUpdate"
    Me.linkUpdate.Size = New System.Drawing.Size(374, 13)
    Me.linkUpdate.TabIndex = 2
    Me.linkUpdate.TabStop = True
    Me.linkUpdate.Text = "Alle Informationen zu diesem Update"
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(12, 117)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(419, 36)
    Me.Label2.TabIndex = 3
    Me.Label2.Text = "Bitte beachten Sie, dass dieses Update auf allen Arbeitsplätzen installiert werde" &
    "n muss."
    '
    'lblCaption
    '
    Me.lblCaption.AutoSize = True
    Me.lblCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCaption.Location = New System.Drawing.Point(12, 18)
    Me.lblCaption.Name = "lblCaption"
    Me.lblCaption.Size = New System.Drawing.Size(212, 16)
    Me.lblCaption.TabIndex = 4
    Me.lblCaption.Text = "Neue TelteVex Version"
    '
    'btnDownload
    '
    Me.btnDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnDownload.Location = New System.Drawing.Point(15, 199)
    Me.btnDownload.Name = "btnDownload"
    Me.btnDownload.Size = New System.Drawing.Size(209, 23)
    Me.btnDownload.TabIndex = 5
    Me.btnDownload.Text = "Update herunterladen und installieren"
    Me.btnDownload.UseVisualStyleBackColor = True
    '
    'progressBar
    '
    Me.progressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.progressBar.Location = New System.Drawing.Point(15, 156)
    Me.progressBar.Name = "progressBar"
    Me.progressBar.Size = New System.Drawing.Size(416, 23)
    Me.progressBar.TabIndex = 6
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.Location = New System.Drawing.Point(230, 199)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(75, 23)
    Me.btnCancel.TabIndex = 7
    Me.btnCancel.Text = "Abbrechen"
    Me.btnCancel.UseVisualStyleBackColor = True
    Me.btnCancel.Visible = False
    '
    'UpdateInfoDialog
    '
    Me.AcceptButton = Me.btnOk
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnOk
    Me.ClientSize = New System.Drawing.Size(443, 234)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.progressBar)
    Me.Controls.Add(Me.btnDownload)
    Me.Controls.Add(Me.lblCaption)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.linkUpdate)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.btnOk)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Name = "UpdateInfoDialog"
    Me.Text = "Update verfügbar"
    Me.TopMost = True
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnOk As System.Windows.Forms.Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents linkUpdate As System.Windows.Forms.LinkLabel
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents lblCaption As System.Windows.Forms.Label
  Friend WithEvents btnDownload As System.Windows.Forms.Button
  Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
  Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
