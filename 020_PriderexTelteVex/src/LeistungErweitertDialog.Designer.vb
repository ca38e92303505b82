<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LeistungErweitertDialog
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LeistungErweitertDialog))
        Me.panTop = New Priderex.Control.PanelBase()
        Me.chkGeraetManuell = New Priderex.Control.CheckBoxBase()
        Me.chkRaumManuell = New Priderex.Control.CheckBoxBase()
        Me.chkMitarbeiterManuell = New Priderex.Control.CheckBoxBase()
        Me.numParallel = New Priderex.Control.IntegerUpDownBase()
        Me.lblParallel = New System.Windows.Forms.Label()
        Me.lblInfo2 = New System.Windows.Forms.Label()
        Me.numGeraet = New Priderex.Control.IntegerUpDownBase()
        Me.lblGeraet = New System.Windows.Forms.Label()
        Me.numRaum = New Priderex.Control.IntegerUpDownBase()
        Me.lblRaum = New System.Windows.Forms.Label()
        Me.numMitarbeiter = New Priderex.Control.IntegerUpDownBase()
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.panTop.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.chkGeraetManuell)
        Me.panTop.Controls.Add(Me.chkRaumManuell)
        Me.panTop.Controls.Add(Me.chkMitarbeiterManuell)
        Me.panTop.Controls.Add(Me.numParallel)
        Me.panTop.Controls.Add(Me.lblParallel)
        Me.panTop.Controls.Add(Me.lblInfo2)
        Me.panTop.Controls.Add(Me.numGeraet)
        Me.panTop.Controls.Add(Me.lblGeraet)
        Me.panTop.Controls.Add(Me.numRaum)
        Me.panTop.Controls.Add(Me.lblRaum)
        Me.panTop.Controls.Add(Me.numMitarbeiter)
        Me.panTop.Controls.Add(Me.lblMitarbeiter)
        Me.panTop.Controls.Add(Me.lblInfo)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(404, 222)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'chkGeraetManuell
        '
        Me.chkGeraetManuell.Location = New System.Drawing.Point(205, 96)
        Me.chkGeraetManuell.Name = "chkGeraetManuell"
        Me.chkGeraetManuell.Size = New System.Drawing.Size(167, 22)
        Me.chkGeraetManuell.TabIndex = 9
        Me.chkGeraetManuell.Text = "nicht automatisch zuordnen"
        '
        'chkRaumManuell
        '
        Me.chkRaumManuell.Location = New System.Drawing.Point(205, 66)
        Me.chkRaumManuell.Name = "chkRaumManuell"
        Me.chkRaumManuell.Size = New System.Drawing.Size(167, 22)
        Me.chkRaumManuell.TabIndex = 6
        Me.chkRaumManuell.Text = "nicht automatisch zuordnen"
        '
        'chkMitarbeiterManuell
        '
        Me.chkMitarbeiterManuell.Location = New System.Drawing.Point(205, 36)
        Me.chkMitarbeiterManuell.Name = "chkMitarbeiterManuell"
        Me.chkMitarbeiterManuell.Size = New System.Drawing.Size(167, 22)
        Me.chkMitarbeiterManuell.TabIndex = 3
        Me.chkMitarbeiterManuell.Text = "nicht automatisch zuordnen"
        '
        'numParallel
        '
        Me.numParallel.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numParallel.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numParallel.Location = New System.Drawing.Point(130, 156)
        Me.numParallel.Maximum = 99
        Me.numParallel.Minimum = 1
        Me.numParallel.Name = "numParallel"
        Me.numParallel.Size = New System.Drawing.Size(60, 20)
        Me.numParallel.TabIndex = 12
        Me.numParallel.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numParallel.ValidateName = "Parallel"
        Me.numParallel.Value = 1
        '
        'lblParallel
        '
        Me.lblParallel.Location = New System.Drawing.Point(12, 160)
        Me.lblParallel.Name = "lblParallel"
        Me.lblParallel.Size = New System.Drawing.Size(100, 13)
        Me.lblParallel.TabIndex = 11
        Me.lblParallel.Text = "Anzahl"
        '
        'lblInfo2
        '
        Me.lblInfo2.Location = New System.Drawing.Point(12, 130)
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(392, 13)
        Me.lblInfo2.TabIndex = 10
        Me.lblInfo2.Text = "Geben Sie die Anzahl der möglichen gleichzeitigen Termine der Leistung an."
        '
        'numGeraet
        '
        Me.numGeraet.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numGeraet.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numGeraet.Location = New System.Drawing.Point(130, 96)
        Me.numGeraet.Maximum = 99
        Me.numGeraet.Minimum = 1
        Me.numGeraet.Name = "numGeraet"
        Me.numGeraet.Size = New System.Drawing.Size(60, 20)
        Me.numGeraet.TabIndex = 8
        Me.numGeraet.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numGeraet.ValidateName = "Geräte"
        Me.numGeraet.Value = 1
        '
        'lblGeraet
        '
        Me.lblGeraet.Location = New System.Drawing.Point(10, 100)
        Me.lblGeraet.Name = "lblGeraet"
        Me.lblGeraet.Size = New System.Drawing.Size(100, 13)
        Me.lblGeraet.TabIndex = 7
        Me.lblGeraet.Text = "Geräte"
        '
        'numRaum
        '
        Me.numRaum.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numRaum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numRaum.Location = New System.Drawing.Point(130, 66)
        Me.numRaum.Maximum = 99
        Me.numRaum.Minimum = 1
        Me.numRaum.Name = "numRaum"
        Me.numRaum.Size = New System.Drawing.Size(60, 20)
        Me.numRaum.TabIndex = 5
        Me.numRaum.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numRaum.ValidateName = "Räume"
        Me.numRaum.Value = 1
        '
        'lblRaum
        '
        Me.lblRaum.Location = New System.Drawing.Point(10, 70)
        Me.lblRaum.Name = "lblRaum"
        Me.lblRaum.Size = New System.Drawing.Size(100, 13)
        Me.lblRaum.TabIndex = 4
        Me.lblRaum.Text = "Räume"
        '
        'numMitarbeiter
        '
        Me.numMitarbeiter.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numMitarbeiter.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numMitarbeiter.Location = New System.Drawing.Point(130, 36)
        Me.numMitarbeiter.Maximum = 99
        Me.numMitarbeiter.Minimum = 1
        Me.numMitarbeiter.Name = "numMitarbeiter"
        Me.numMitarbeiter.Size = New System.Drawing.Size(60, 20)
        Me.numMitarbeiter.TabIndex = 2
        Me.numMitarbeiter.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numMitarbeiter.ValidateName = "Mitarbeiter"
        Me.numMitarbeiter.Value = 1
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.Location = New System.Drawing.Point(10, 40)
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        Me.lblMitarbeiter.Size = New System.Drawing.Size(100, 13)
        Me.lblMitarbeiter.TabIndex = 1
        Me.lblMitarbeiter.Text = "Mitarbeiter"
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(10, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(392, 13)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Geben Sie hier ein, wie viele der ausgewählten Ressourcen erforderlich sind."
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 182)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(404, 40)
        Me.panBottom.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(316, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(230, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'LeistungErweitertDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(404, 222)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(420, 260)
        Me.Name = "LeistungErweitertDialog"
        Me.Text = "Leistung"
        Me.panTop.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
    Friend WithEvents numMitarbeiter As Priderex.Control.IntegerUpDownBase
    Friend WithEvents numRaum As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblRaum As System.Windows.Forms.Label
    Friend WithEvents numGeraet As Priderex.Control.IntegerUpDownBase
    Friend WithEvents numParallel As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblParallel As System.Windows.Forms.Label
    Friend WithEvents lblInfo2 As System.Windows.Forms.Label
    Friend WithEvents chkGeraetManuell As Priderex.Control.CheckBoxBase
    Friend WithEvents chkRaumManuell As Priderex.Control.CheckBoxBase
    Friend WithEvents chkMitarbeiterManuell As Priderex.Control.CheckBoxBase
    Friend WithEvents lblGeraet As System.Windows.Forms.Label
End Class
