<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfoDialog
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

    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblTelefon As System.Windows.Forms.Label
    Friend WithEvents lblStrasse As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents panStatus As System.Windows.Forms.Panel
    Friend WithEvents btnPowershell As System.Windows.Forms.Button
    Friend WithEvents btnSSMS As System.Windows.Forms.Button
    Friend WithEvents btnConnectIni As System.Windows.Forms.Button
    Friend WithEvents btnSpIni As System.Windows.Forms.Button
    Friend WithEvents txtInterface As Control.TextBoxBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Sie kann mit dem Windows Form-Designer geändert werden.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.lblTelefon = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblStrasse = New System.Windows.Forms.Label()
        Me.panData = New System.Windows.Forms.Panel()
        Me.panStatus = New System.Windows.Forms.Panel()
        Me.txtInterface = New Priderex.Control.TextBoxBase()
        Me.btnPowershell = New System.Windows.Forms.Button()
        Me.btnSSMS = New System.Windows.Forms.Button()
        Me.btnConnectIni = New System.Windows.Forms.Button()
        Me.btnSpIni = New System.Windows.Forms.Button()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.panStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(578, 416)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(163, 15)
        Me.lblVersion.TabIndex = 7
        Me.lblVersion.Text = "Version: 2.00 (Build 1)"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picLogo
        '
        Me.picLogo.Image = Global.Priderex.TelteVex.My.Resources.Resources.Startscreen_Nacht
        Me.picLogo.Location = New System.Drawing.Point(0, 0)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(800, 450)
        Me.picLogo.TabIndex = 1
        Me.picLogo.TabStop = False
        '
        'lblTelefon
        '
        Me.lblTelefon.AutoSize = True
        Me.lblTelefon.Location = New System.Drawing.Point(663, 43)
        Me.lblTelefon.Name = "lblTelefon"
        Me.lblTelefon.Size = New System.Drawing.Size(129, 13)
        Me.lblTelefon.TabIndex = 4
        Me.lblTelefon.Text = "Telefon: 0123/45678-900"
        Me.lblTelefon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(550, 43)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(107, 13)
        Me.lblEmail.TabIndex = 6
        Me.lblEmail.Text = "support@firma.example"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCopyright
        '
        Me.lblCopyright.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopyright.Location = New System.Drawing.Point(586, 4)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(206, 13)
        Me.lblCopyright.TabIndex = 3
        Me.lblCopyright.Text = "(c) 2004-2020 Beispielhaus AG"
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStrasse
        '
        Me.lblStrasse.Location = New System.Drawing.Point(606, 21)
        Me.lblStrasse.Name = "lblStrasse"
        Me.lblStrasse.Size = New System.Drawing.Size(186, 13)
        Me.lblStrasse.TabIndex = 2
        Me.lblStrasse.Text = "Musterweg 1, 12345 Musterstadt"
        Me.lblStrasse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panData
        '
        Me.panData.BackColor = System.Drawing.Color.Gainsboro
        Me.panData.Controls.Add(Me.panStatus)
        Me.panData.Controls.Add(Me.btnPowershell)
        Me.panData.Controls.Add(Me.btnSSMS)
        Me.panData.Controls.Add(Me.btnConnectIni)
        Me.panData.Controls.Add(Me.btnSpIni)
        Me.panData.Controls.Add(Me.lblVersion)
        Me.panData.Controls.Add(Me.picLogo)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Padding = New System.Windows.Forms.Padding(0, 26, 0, 0)
        Me.panData.Size = New System.Drawing.Size(800, 513)
        Me.panData.TabIndex = 8
        '
        'panStatus
        '
        Me.panStatus.BackColor = System.Drawing.Color.WhiteSmoke
        Me.panStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panStatus.Controls.Add(Me.lblTelefon)
        Me.panStatus.Controls.Add(Me.txtInterface)
        Me.panStatus.Controls.Add(Me.lblEmail)
        Me.panStatus.Controls.Add(Me.lblCopyright)
        Me.panStatus.Controls.Add(Me.lblStrasse)
        Me.panStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panStatus.Location = New System.Drawing.Point(0, 449)
        Me.panStatus.Name = "panStatus"
        Me.panStatus.Size = New System.Drawing.Size(800, 64)
        Me.panStatus.TabIndex = 8
        '
        'txtInterface
        '
        Me.txtInterface.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtInterface.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtInterface.Location = New System.Drawing.Point(6, 4)
        Me.txtInterface.Multiline = True
        Me.txtInterface.Name = "txtInterface"
        Me.txtInterface.ReadOnly = True
        Me.txtInterface.Size = New System.Drawing.Size(410, 52)
        Me.txtInterface.TabIndex = 0
        Me.txtInterface.Text = "Keine Schnittstelle aktiv"
        Me.txtInterface.ValidateName = "Interface"
        '
        'btnPowershell
        '
        Me.btnPowershell.Location = New System.Drawing.Point(647, 212)
        Me.btnPowershell.Name = "btnPowershell"
        Me.btnPowershell.Size = New System.Drawing.Size(75, 23)
        Me.btnPowershell.TabIndex = 4
        Me.btnPowershell.Text = "Powershell"
        Me.btnPowershell.UseVisualStyleBackColor = True
        Me.btnPowershell.Visible = False
        '
        'btnSSMS
        '
        Me.btnSSMS.Location = New System.Drawing.Point(566, 212)
        Me.btnSSMS.Name = "btnSSMS"
        Me.btnSSMS.Size = New System.Drawing.Size(75, 23)
        Me.btnSSMS.TabIndex = 3
        Me.btnSSMS.Text = "SSMS"
        Me.btnSSMS.UseVisualStyleBackColor = True
        Me.btnSSMS.Visible = False
        '
        'btnConnectIni
        '
        Me.btnConnectIni.Location = New System.Drawing.Point(485, 212)
        Me.btnConnectIni.Name = "btnConnectIni"
        Me.btnConnectIni.Size = New System.Drawing.Size(75, 23)
        Me.btnConnectIni.TabIndex = 2
        Me.btnConnectIni.Text = "connect.ini"
        Me.btnConnectIni.UseVisualStyleBackColor = True
        Me.btnConnectIni.Visible = False
        '
        'btnSpIni
        '
        Me.btnSpIni.Location = New System.Drawing.Point(404, 212)
        Me.btnSpIni.Name = "btnSpIni"
        Me.btnSpIni.Size = New System.Drawing.Size(75, 23)
        Me.btnSpIni.TabIndex = 1
        Me.btnSpIni.Text = "sp.ini"
        Me.btnSpIni.UseVisualStyleBackColor = True
        Me.btnSpIni.Visible = False
        '
        'InfoDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 513)
        Me.Controls.Add(Me.panData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "InfoDialog"
        Me.Text = "Info"
        Me.TopMost = True
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.panStatus.ResumeLayout(False)
        Me.panStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
