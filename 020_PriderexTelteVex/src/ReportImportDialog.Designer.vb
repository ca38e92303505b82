<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportImportDialog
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

    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblBereich As System.Windows.Forms.Label
    Friend WithEvents txtDatei As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnDatei As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblDatei As System.Windows.Forms.Label
    Friend WithEvents chkTerminliste As System.Windows.Forms.CheckBox
    Friend WithEvents lblBeschreibung As System.Windows.Forms.Label
    Friend WithEvents txtBeschreibung As Priderex.Control.TextBoxBase
    Friend WithEvents chkKalender As System.Windows.Forms.CheckBox
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportImportDialog))
        Me.panTop = New Priderex.Control.PanelBase()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.txtBeschreibung = New Priderex.Control.TextBoxBase()
        Me.chkTerminliste = New System.Windows.Forms.CheckBox()
        Me.chkKalender = New System.Windows.Forms.CheckBox()
        Me.txtDatei = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnDatei = New Janus.Windows.EditControls.UIButton()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.lblBeschreibung = New System.Windows.Forms.Label()
        Me.lblDatei = New System.Windows.Forms.Label()
        Me.lblBereich = New System.Windows.Forms.Label()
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
        Me.panTop.Size = New System.Drawing.Size(423, 146)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.txtBeschreibung)
        Me.panRight.Controls.Add(Me.chkTerminliste)
        Me.panRight.Controls.Add(Me.chkKalender)
        Me.panRight.Controls.Add(Me.txtDatei)
        Me.panRight.Controls.Add(Me.btnDatei)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(303, 110)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "Right"
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.BackColor = System.Drawing.SystemColors.Info
        Me.txtBeschreibung.Location = New System.Drawing.Point(10, 40)
        Me.txtBeschreibung.MaxLength = 50
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.Required = True
        Me.txtBeschreibung.Size = New System.Drawing.Size(284, 20)
        Me.txtBeschreibung.TabIndex = 2
        Me.txtBeschreibung.ValidateName = "Beschreibung"
        '
        'chkTerminliste
        '
        Me.chkTerminliste.AutoSize = True
        Me.chkTerminliste.Location = New System.Drawing.Point(84, 73)
        Me.chkTerminliste.Name = "chkTerminliste"
        Me.chkTerminliste.Size = New System.Drawing.Size(76, 17)
        Me.chkTerminliste.TabIndex = 4
        Me.chkTerminliste.Text = "Terminliste"
        Me.chkTerminliste.UseVisualStyleBackColor = True
        '
        'chkKalender
        '
        Me.chkKalender.AutoSize = True
        Me.chkKalender.Location = New System.Drawing.Point(10, 73)
        Me.chkKalender.Name = "chkKalender"
        Me.chkKalender.Size = New System.Drawing.Size(68, 17)
        Me.chkKalender.TabIndex = 3
        Me.chkKalender.Text = "Kalender"
        Me.chkKalender.UseVisualStyleBackColor = True
        '
        'txtDatei
        '
        Me.txtDatei.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatei.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDatei.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDatei.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtDatei.Location = New System.Drawing.Point(10, 10)
        Me.txtDatei.Name = "txtDatei"
        Me.txtDatei.ReadOnly = True
        Me.txtDatei.Size = New System.Drawing.Size(198, 20)
        Me.txtDatei.TabIndex = 0
        Me.txtDatei.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'btnDatei
        '
        Me.btnDatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDatei.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btnDatei.Location = New System.Drawing.Point(214, 10)
        Me.btnDatei.Name = "btnDatei"
        Me.btnDatei.Size = New System.Drawing.Size(80, 20)
        Me.btnDatei.TabIndex = 1
        Me.btnDatei.Text = "Auswählen..."
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblBeschreibung)
        Me.panLeft.Controls.Add(Me.lblDatei)
        Me.panLeft.Controls.Add(Me.lblBereich)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 110)
        Me.panLeft.TabIndex = 0
        '
        'lblBeschreibung
        '
        Me.lblBeschreibung.Location = New System.Drawing.Point(10, 44)
        Me.lblBeschreibung.Name = "lblBeschreibung"
        Me.lblBeschreibung.Size = New System.Drawing.Size(100, 13)
        Me.lblBeschreibung.TabIndex = 1
        Me.lblBeschreibung.Text = "Beschreibung"
        '
        'lblDatei
        '
        Me.lblDatei.Location = New System.Drawing.Point(10, 14)
        Me.lblDatei.Name = "lblDatei"
        Me.lblDatei.Size = New System.Drawing.Size(100, 13)
        Me.lblDatei.TabIndex = 0
        Me.lblDatei.Text = "Datei"
        '
        'lblBereich
        '
        Me.lblBereich.Location = New System.Drawing.Point(10, 74)
        Me.lblBereich.Name = "lblBereich"
        Me.lblBereich.Size = New System.Drawing.Size(100, 13)
        Me.lblBereich.TabIndex = 2
        Me.lblBereich.Text = "Bereich"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 110)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(423, 36)
        Me.panBottom.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(214, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnOK.Location = New System.Drawing.Point(128, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'ReportImportDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(423, 146)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(418, 184)
        Me.Name = "ReportImportDialog"
        Me.Text = "Druckvorlage importieren"
        Me.panTop.ResumeLayout(False)
        Me.panRight.ResumeLayout(False)
        Me.panRight.PerformLayout()
        Me.panLeft.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
