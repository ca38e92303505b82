Partial Class ExceptionDialog
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents lblException As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents txtFehler As System.Windows.Forms.TextBox
    Friend WithEvents btnReport As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnContinue As Janus.Windows.EditControls.UIButton
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnTerminate As Janus.Windows.EditControls.UIButton
    Public Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ExceptionDialog))
        Me.lblException = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.picIcon = New System.Windows.Forms.PictureBox()
        Me.txtFehler = New System.Windows.Forms.TextBox()
        Me.btnReport = New Janus.Windows.EditControls.UIButton()
        Me.btnContinue = New Janus.Windows.EditControls.UIButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnTerminate = New Janus.Windows.EditControls.UIButton()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblException
        '
        Me.lblException.Location = New System.Drawing.Point(32, 434)
        Me.lblException.Name = "lblException"
        Me.lblException.Size = New System.Drawing.Size(152, 13)
        Me.lblException.TabIndex = 5
        Me.lblException.Text = "Weitere Detail-Informationen:"
        Me.lblException.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblCaption)
        Me.Panel1.Controls.Add(Me.picIcon)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(420, 58)
        Me.Panel1.TabIndex = 0
        '
        'lblCaption
        '
        Me.lblCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption.Location = New System.Drawing.Point(10, 12)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(342, 32)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "Die Anwendung hat einen Fehler verursacht."
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picIcon
        '
        Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
        Me.picIcon.Location = New System.Drawing.Point(364, 12)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(36, 36)
        Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picIcon.TabIndex = 0
        Me.picIcon.TabStop = False
        '
        'txtFehler
        '
        Me.txtFehler.BackColor = System.Drawing.Color.White
        Me.txtFehler.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFehler.Location = New System.Drawing.Point(10, 122)
        Me.txtFehler.Multiline = True
        Me.txtFehler.Name = "txtFehler"
        Me.txtFehler.ReadOnly = True
        Me.txtFehler.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFehler.Size = New System.Drawing.Size(400, 118)
        Me.txtFehler.TabIndex = 4
        Me.txtFehler.Text = ""
        '
        'btnReport
        '
        Me.btnReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReport.Location = New System.Drawing.Point(56, 248)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(106, 23)
        Me.btnReport.TabIndex = 5
        Me.btnReport.Text = "Bericht senden"
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.Location = New System.Drawing.Point(290, 248)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(120, 23)
        Me.btnContinue.TabIndex = 7
        Me.btnContinue.Text = "Programm fortsetzen"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(394, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Bei der Ausführung des Programms ist ein Fehler aufgetreten."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(394, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Bitte setzen Sie sich mit unserer Hotline unter 01234/56789-000 in Verbindung,"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(394, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "damit wir den Fehler beheben können."
        '
        'btnTerminate
        '
        Me.btnTerminate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTerminate.Location = New System.Drawing.Point(170, 248)
        Me.btnTerminate.Name = "btnTerminate"
        Me.btnTerminate.Size = New System.Drawing.Size(112, 23)
        Me.btnTerminate.TabIndex = 6
        Me.btnTerminate.Text = "Programm beenden"
        '
        'ExceptionDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(420, 278)
        Me.Controls.Add(Me.btnTerminate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnReport)
        Me.Controls.Add(Me.txtFehler)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblException)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExceptionDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fehler"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
