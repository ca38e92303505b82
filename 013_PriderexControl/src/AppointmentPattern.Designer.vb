Partial Class AppointmentPattern
#Region " Windows Form Designer generated code "

    'Das Control überschreibt Dispose, um die Komponentenliste zu bereinigen
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Sie kann mit dem Windows Form-Designer modifiziert werden.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpTermin = New System.Windows.Forms.GroupBox
        Me.lblBeginn = New System.Windows.Forms.Label
        Me.dtpBeginn = New System.Windows.Forms.DateTimePicker
        Me.lblEnde = New System.Windows.Forms.Label
        Me.dtpEnde = New System.Windows.Forms.DateTimePicker
        Me.lblDauer = New System.Windows.Forms.Label
        Me.numDauer = New Priderex.Control.NumericUpDownBase
        Me.lblMinuten = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.cboStatus = New Priderex.Control.DbComboBox
        Me.chkGanztaegig = New System.Windows.Forms.CheckBox
        Me.chkHausbesuch = New System.Windows.Forms.CheckBox
        Me.btnFarbe = New System.Windows.Forms.Button
        Me.grpMuster = New System.Windows.Forms.GroupBox
        Me.radTaeglich = New System.Windows.Forms.RadioButton
        Me.radWoechentlich = New System.Windows.Forms.RadioButton
        Me.radMonatlich = New System.Windows.Forms.RadioButton
        Me.lblJede = New System.Windows.Forms.Label
        Me.numIntervall = New Priderex.Control.NumericUpDownBase
        Me.lblIntervall = New System.Windows.Forms.Label
        Me.chkMontag = New System.Windows.Forms.CheckBox
        Me.chkDienstag = New System.Windows.Forms.CheckBox
        Me.chkMittwoch = New System.Windows.Forms.CheckBox
        Me.chkDonnerstag = New System.Windows.Forms.CheckBox
        Me.chkFreitag = New System.Windows.Forms.CheckBox
        Me.chkSamstag = New System.Windows.Forms.CheckBox
        Me.chkSonntag = New System.Windows.Forms.CheckBox
        Me.lblTag = New System.Windows.Forms.Label
        Me.numTag = New Priderex.Control.NumericUpDownBase
        Me.grpDauer = New System.Windows.Forms.GroupBox
        Me.lblStart = New System.Windows.Forms.Label
        Me.dtpStart = New System.Windows.Forms.DateTimePicker
        Me.radKeinEnde = New System.Windows.Forms.RadioButton
        Me.radEndCount = New System.Windows.Forms.RadioButton
        Me.numEndCount = New Priderex.Control.NumericUpDownBase
        Me.lblTermine = New System.Windows.Forms.Label
        Me.radEndDate = New System.Windows.Forms.RadioButton
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker
        Me.grpTermin.SuspendLayout()
        CType(Me.numDauer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMuster.SuspendLayout()
        CType(Me.numIntervall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDauer.SuspendLayout()
        CType(Me.numEndCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpTermin
        '
        Me.grpTermin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTermin.Controls.Add(Me.lblBeginn)
        Me.grpTermin.Controls.Add(Me.dtpBeginn)
        Me.grpTermin.Controls.Add(Me.lblEnde)
        Me.grpTermin.Controls.Add(Me.dtpEnde)
        Me.grpTermin.Controls.Add(Me.lblDauer)
        Me.grpTermin.Controls.Add(Me.numDauer)
        Me.grpTermin.Controls.Add(Me.lblMinuten)
        Me.grpTermin.Controls.Add(Me.lblStatus)
        Me.grpTermin.Controls.Add(Me.cboStatus)
        Me.grpTermin.Controls.Add(Me.chkGanztaegig)
        Me.grpTermin.Controls.Add(Me.chkHausbesuch)
        Me.grpTermin.Controls.Add(Me.btnFarbe)
        Me.grpTermin.Location = New System.Drawing.Point(0, 0)
        Me.grpTermin.Name = "grpTermin"
        Me.grpTermin.Size = New System.Drawing.Size(492, 80)
        Me.grpTermin.TabIndex = 0
        Me.grpTermin.TabStop = False
        Me.grpTermin.Text = "Termin"
        '
        'lblBeginn
        '
        Me.lblBeginn.Location = New System.Drawing.Point(8, 22)
        Me.lblBeginn.Name = "lblBeginn"
        Me.lblBeginn.Size = New System.Drawing.Size(56, 20)
        Me.lblBeginn.TabIndex = 0
        Me.lblBeginn.Text = "Beginn:"
        Me.lblBeginn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpBeginn
        '
        Me.dtpBeginn.CustomFormat = "HH:mm"
        Me.dtpBeginn.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBeginn.Location = New System.Drawing.Point(64, 22)
        Me.dtpBeginn.Name = "dtpBeginn"
        Me.dtpBeginn.ShowUpDown = True
        Me.dtpBeginn.Size = New System.Drawing.Size(72, 20)
        Me.dtpBeginn.TabIndex = 1
        '
        'lblEnde
        '
        Me.lblEnde.Location = New System.Drawing.Point(8, 50)
        Me.lblEnde.Name = "lblEnde"
        Me.lblEnde.Size = New System.Drawing.Size(56, 20)
        Me.lblEnde.TabIndex = 2
        Me.lblEnde.Text = "Ende:"
        Me.lblEnde.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpEnde
        '
        Me.dtpEnde.CustomFormat = "HH:mm"
        Me.dtpEnde.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnde.Location = New System.Drawing.Point(64, 50)
        Me.dtpEnde.Name = "dtpEnde"
        Me.dtpEnde.ShowUpDown = True
        Me.dtpEnde.Size = New System.Drawing.Size(72, 20)
        Me.dtpEnde.TabIndex = 3
        '
        'lblDauer
        '
        Me.lblDauer.Location = New System.Drawing.Point(152, 22)
        Me.lblDauer.Name = "lblDauer"
        Me.lblDauer.Size = New System.Drawing.Size(48, 20)
        Me.lblDauer.TabIndex = 4
        Me.lblDauer.Text = "Dauer:"
        Me.lblDauer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numDauer
        '
        Me.numDauer.Location = New System.Drawing.Point(200, 22)
        Me.numDauer.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.numDauer.Name = "numDauer"
        Me.numDauer.Size = New System.Drawing.Size(56, 20)
        Me.numDauer.TabIndex = 5
        '
        'lblMinuten
        '
        Me.lblMinuten.Location = New System.Drawing.Point(260, 22)
        Me.lblMinuten.Name = "lblMinuten"
        Me.lblMinuten.Size = New System.Drawing.Size(56, 20)
        Me.lblMinuten.TabIndex = 6
        Me.lblMinuten.Text = "Minuten"
        Me.lblMinuten.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(152, 50)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(48, 20)
        Me.lblStatus.TabIndex = 7
        Me.lblStatus.Text = "Status:"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboStatus
        '
        Me.cboStatus.DisableWhenNull = False
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.Location = New System.Drawing.Point(200, 50)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(160, 21)
        Me.cboStatus.TabIndex = 8
        '
        'chkGanztaegig
        '
        Me.chkGanztaegig.Location = New System.Drawing.Point(376, 22)
        Me.chkGanztaegig.Name = "chkGanztaegig"
        Me.chkGanztaegig.Size = New System.Drawing.Size(104, 20)
        Me.chkGanztaegig.TabIndex = 9
        Me.chkGanztaegig.Text = "Ganztägig"
        Me.chkGanztaegig.Visible = False
        '
        'chkHausbesuch
        '
        Me.chkHausbesuch.Location = New System.Drawing.Point(376, 22)
        Me.chkHausbesuch.Name = "chkHausbesuch"
        Me.chkHausbesuch.Size = New System.Drawing.Size(104, 20)
        Me.chkHausbesuch.TabIndex = 10
        Me.chkHausbesuch.Text = "Hausbesuch"
        Me.chkHausbesuch.Visible = False
        '
        'btnFarbe
        '
        Me.btnFarbe.Location = New System.Drawing.Point(376, 49)
        Me.btnFarbe.Name = "btnFarbe"
        Me.btnFarbe.Size = New System.Drawing.Size(104, 22)
        Me.btnFarbe.TabIndex = 11
        Me.btnFarbe.Text = "Farbe"
        '
        'grpMuster
        '
        Me.grpMuster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMuster.Controls.Add(Me.radTaeglich)
        Me.grpMuster.Controls.Add(Me.radWoechentlich)
        Me.grpMuster.Controls.Add(Me.radMonatlich)
        Me.grpMuster.Controls.Add(Me.lblJede)
        Me.grpMuster.Controls.Add(Me.numIntervall)
        Me.grpMuster.Controls.Add(Me.lblIntervall)
        Me.grpMuster.Controls.Add(Me.chkMontag)
        Me.grpMuster.Controls.Add(Me.chkDienstag)
        Me.grpMuster.Controls.Add(Me.chkMittwoch)
        Me.grpMuster.Controls.Add(Me.chkDonnerstag)
        Me.grpMuster.Controls.Add(Me.chkFreitag)
        Me.grpMuster.Controls.Add(Me.chkSamstag)
        Me.grpMuster.Controls.Add(Me.chkSonntag)
        Me.grpMuster.Controls.Add(Me.lblTag)
        Me.grpMuster.Controls.Add(Me.numTag)
        Me.grpMuster.Location = New System.Drawing.Point(0, 84)
        Me.grpMuster.Name = "grpMuster"
        Me.grpMuster.Size = New System.Drawing.Size(492, 124)
        Me.grpMuster.TabIndex = 1
        Me.grpMuster.TabStop = False
        Me.grpMuster.Text = "Serienmuster"
        '
        'radTaeglich
        '
        Me.radTaeglich.Location = New System.Drawing.Point(8, 20)
        Me.radTaeglich.Name = "radTaeglich"
        Me.radTaeglich.Size = New System.Drawing.Size(104, 20)
        Me.radTaeglich.TabIndex = 0
        Me.radTaeglich.Text = "Täglich"
        '
        'radWoechentlich
        '
        Me.radWoechentlich.Checked = True
        Me.radWoechentlich.Location = New System.Drawing.Point(8, 44)
        Me.radWoechentlich.Name = "radWoechentlich"
        Me.radWoechentlich.Size = New System.Drawing.Size(104, 20)
        Me.radWoechentlich.TabIndex = 1
        Me.radWoechentlich.TabStop = True
        Me.radWoechentlich.Text = "Wöchentlich"
        '
        'radMonatlich
        '
        Me.radMonatlich.Location = New System.Drawing.Point(8, 68)
        Me.radMonatlich.Name = "radMonatlich"
        Me.radMonatlich.Size = New System.Drawing.Size(104, 20)
        Me.radMonatlich.TabIndex = 2
        Me.radMonatlich.Text = "Monatlich"
        '
        'lblJede
        '
        Me.lblJede.Location = New System.Drawing.Point(128, 20)
        Me.lblJede.Name = "lblJede"
        Me.lblJede.Size = New System.Drawing.Size(48, 20)
        Me.lblJede.TabIndex = 3
        Me.lblJede.Text = "Jede(n)"
        Me.lblJede.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numIntervall
        '
        Me.numIntervall.Location = New System.Drawing.Point(176, 20)
        Me.numIntervall.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numIntervall.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numIntervall.Name = "numIntervall"
        Me.numIntervall.Size = New System.Drawing.Size(48, 20)
        Me.numIntervall.TabIndex = 4
        Me.numIntervall.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblIntervall
        '
        Me.lblIntervall.Location = New System.Drawing.Point(228, 20)
        Me.lblIntervall.Name = "lblIntervall"
        Me.lblIntervall.Size = New System.Drawing.Size(120, 20)
        Me.lblIntervall.TabIndex = 5
        Me.lblIntervall.Text = "Woche(n) am:"
        Me.lblIntervall.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkMontag
        '
        Me.chkMontag.Location = New System.Drawing.Point(128, 48)
        Me.chkMontag.Name = "chkMontag"
        Me.chkMontag.Size = New System.Drawing.Size(48, 20)
        Me.chkMontag.TabIndex = 6
        Me.chkMontag.Text = "Mo"
        '
        'chkDienstag
        '
        Me.chkDienstag.Location = New System.Drawing.Point(178, 48)
        Me.chkDienstag.Name = "chkDienstag"
        Me.chkDienstag.Size = New System.Drawing.Size(48, 20)
        Me.chkDienstag.TabIndex = 7
        Me.chkDienstag.Text = "Di"
        '
        'chkMittwoch
        '
        Me.chkMittwoch.Location = New System.Drawing.Point(228, 48)
        Me.chkMittwoch.Name = "chkMittwoch"
        Me.chkMittwoch.Size = New System.Drawing.Size(48, 20)
        Me.chkMittwoch.TabIndex = 8
        Me.chkMittwoch.Text = "Mi"
        '
        'chkDonnerstag
        '
        Me.chkDonnerstag.Location = New System.Drawing.Point(278, 48)
        Me.chkDonnerstag.Name = "chkDonnerstag"
        Me.chkDonnerstag.Size = New System.Drawing.Size(48, 20)
        Me.chkDonnerstag.TabIndex = 9
        Me.chkDonnerstag.Text = "Do"
        '
        'chkFreitag
        '
        Me.chkFreitag.Location = New System.Drawing.Point(328, 48)
        Me.chkFreitag.Name = "chkFreitag"
        Me.chkFreitag.Size = New System.Drawing.Size(48, 20)
        Me.chkFreitag.TabIndex = 10
        Me.chkFreitag.Text = "Fr"
        '
        'chkSamstag
        '
        Me.chkSamstag.Location = New System.Drawing.Point(378, 48)
        Me.chkSamstag.Name = "chkSamstag"
        Me.chkSamstag.Size = New System.Drawing.Size(48, 20)
        Me.chkSamstag.TabIndex = 11
        Me.chkSamstag.Text = "Sa"
        '
        'chkSonntag
        '
        Me.chkSonntag.Location = New System.Drawing.Point(428, 48)
        Me.chkSonntag.Name = "chkSonntag"
        Me.chkSonntag.Size = New System.Drawing.Size(48, 20)
        Me.chkSonntag.TabIndex = 12
        Me.chkSonntag.Text = "So"
        '
        'lblTag
        '
        Me.lblTag.Location = New System.Drawing.Point(128, 80)
        Me.lblTag.Name = "lblTag"
        Me.lblTag.Size = New System.Drawing.Size(48, 20)
        Me.lblTag.TabIndex = 13
        Me.lblTag.Text = "am Tag"
        Me.lblTag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numTag
        '
        Me.numTag.Location = New System.Drawing.Point(176, 80)
        Me.numTag.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.numTag.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numTag.Name = "numTag"
        Me.numTag.Size = New System.Drawing.Size(48, 20)
        Me.numTag.TabIndex = 14
        Me.numTag.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'grpDauer
        '
        Me.grpDauer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDauer.Controls.Add(Me.lblStart)
        Me.grpDauer.Controls.Add(Me.dtpStart)
        Me.grpDauer.Controls.Add(Me.radKeinEnde)
        Me.grpDauer.Controls.Add(Me.radEndCount)
        Me.grpDauer.Controls.Add(Me.numEndCount)
        Me.grpDauer.Controls.Add(Me.lblTermine)
        Me.grpDauer.Controls.Add(Me.radEndDate)
        Me.grpDauer.Controls.Add(Me.dtpEndDate)
        Me.grpDauer.Location = New System.Drawing.Point(0, 212)
        Me.grpDauer.Name = "grpDauer"
        Me.grpDauer.Size = New System.Drawing.Size(492, 100)
        Me.grpDauer.TabIndex = 2
        Me.grpDauer.TabStop = False
        Me.grpDauer.Text = "Seriendauer"
        '
        'lblStart
        '
        Me.lblStart.Location = New System.Drawing.Point(8, 20)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(56, 20)
        Me.lblStart.TabIndex = 0
        Me.lblStart.Text = "Beginn:"
        Me.lblStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpStart
        '
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpStart.Location = New System.Drawing.Point(64, 20)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(96, 20)
        Me.dtpStart.TabIndex = 1
        '
        'radKeinEnde
        '
        Me.radKeinEnde.Location = New System.Drawing.Point(200, 20)
        Me.radKeinEnde.Name = "radKeinEnde"
        Me.radKeinEnde.Size = New System.Drawing.Size(120, 20)
        Me.radKeinEnde.TabIndex = 2
        Me.radKeinEnde.Text = "Kein Enddatum"
        '
        'radEndCount
        '
        Me.radEndCount.Checked = True
        Me.radEndCount.Location = New System.Drawing.Point(200, 44)
        Me.radEndCount.Name = "radEndCount"
        Me.radEndCount.Size = New System.Drawing.Size(96, 20)
        Me.radEndCount.TabIndex = 3
        Me.radEndCount.TabStop = True
        Me.radEndCount.Text = "Endet nach:"
        '
        'numEndCount
        '
        Me.numEndCount.Location = New System.Drawing.Point(300, 44)
        Me.numEndCount.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numEndCount.Name = "numEndCount"
        Me.numEndCount.Size = New System.Drawing.Size(56, 20)
        Me.numEndCount.TabIndex = 4
        '
        'lblTermine
        '
        Me.lblTermine.Location = New System.Drawing.Point(360, 44)
        Me.lblTermine.Name = "lblTermine"
        Me.lblTermine.Size = New System.Drawing.Size(64, 20)
        Me.lblTermine.TabIndex = 5
        Me.lblTermine.Text = "Terminen"
        Me.lblTermine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'radEndDate
        '
        Me.radEndDate.Location = New System.Drawing.Point(200, 68)
        Me.radEndDate.Name = "radEndDate"
        Me.radEndDate.Size = New System.Drawing.Size(96, 20)
        Me.radEndDate.TabIndex = 6
        Me.radEndDate.Text = "Endet am:"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpEndDate.Location = New System.Drawing.Point(300, 68)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpEndDate.TabIndex = 7
        '
        'AppointmentPattern
        '
        Me.Controls.Add(Me.grpTermin)
        Me.Controls.Add(Me.grpMuster)
        Me.Controls.Add(Me.grpDauer)
        Me.Name = "AppointmentPattern"
        Me.Size = New System.Drawing.Size(492, 312)
        Me.grpTermin.ResumeLayout(False)
        CType(Me.numDauer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMuster.ResumeLayout(False)
        CType(Me.numIntervall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDauer.ResumeLayout(False)
        CType(Me.numEndCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents grpTermin As System.Windows.Forms.GroupBox
    Friend WithEvents lblBeginn As System.Windows.Forms.Label
    Friend WithEvents dtpBeginn As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEnde As System.Windows.Forms.Label
    Friend WithEvents dtpEnde As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDauer As System.Windows.Forms.Label
    Friend WithEvents numDauer As Priderex.Control.NumericUpDownBase
    Friend WithEvents lblMinuten As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents cboStatus As Priderex.Control.DbComboBox
    Friend WithEvents chkGanztaegig As System.Windows.Forms.CheckBox
    Friend WithEvents chkHausbesuch As System.Windows.Forms.CheckBox
    Friend WithEvents btnFarbe As System.Windows.Forms.Button
    Friend WithEvents grpMuster As System.Windows.Forms.GroupBox
    Friend WithEvents radTaeglich As System.Windows.Forms.RadioButton
    Friend WithEvents radWoechentlich As System.Windows.Forms.RadioButton
    Friend WithEvents radMonatlich As System.Windows.Forms.RadioButton
    Friend WithEvents lblJede As System.Windows.Forms.Label
    Friend WithEvents numIntervall As Priderex.Control.NumericUpDownBase
    Friend WithEvents lblIntervall As System.Windows.Forms.Label
    Friend WithEvents chkMontag As System.Windows.Forms.CheckBox
    Friend WithEvents chkDienstag As System.Windows.Forms.CheckBox
    Friend WithEvents chkMittwoch As System.Windows.Forms.CheckBox
    Friend WithEvents chkDonnerstag As System.Windows.Forms.CheckBox
    Friend WithEvents chkFreitag As System.Windows.Forms.CheckBox
    Friend WithEvents chkSamstag As System.Windows.Forms.CheckBox
    Friend WithEvents chkSonntag As System.Windows.Forms.CheckBox
    Friend WithEvents lblTag As System.Windows.Forms.Label
    Friend WithEvents numTag As Priderex.Control.NumericUpDownBase
    Friend WithEvents grpDauer As System.Windows.Forms.GroupBox
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents radKeinEnde As System.Windows.Forms.RadioButton
    Friend WithEvents radEndCount As System.Windows.Forms.RadioButton
    Friend WithEvents numEndCount As Priderex.Control.NumericUpDownBase
    Friend WithEvents lblTermine As System.Windows.Forms.Label
    Friend WithEvents radEndDate As System.Windows.Forms.RadioButton
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
End Class
