Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.CalendarCombo
Imports Priderex.Common
Partial Class CalendarPrinterDialog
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

    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblBeginn As System.Windows.Forms.Label
    Friend WithEvents grpOptionen As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblStunden As System.Windows.Forms.Label
    Friend WithEvents numStunden As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents lblSpalten As System.Windows.Forms.Label
    Friend WithEvents numSpalten As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents lblEnde As System.Windows.Forms.Label
    Friend WithEvents grpSchriftarten As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents numBeginn As Janus.Windows.GridEX.EditControls.ValueListUpDown
    Friend WithEvents numEnde As Janus.Windows.GridEX.EditControls.ValueListUpDown
    Friend WithEvents btnHeaderFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtHeaderFont As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblHeaderFont As System.Windows.Forms.Label
    Friend WithEvents btnItemFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtItemFont As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblItemFont As System.Windows.Forms.Label
    Friend WithEvents btnLabelFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtLabelFont As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblLabelFont As System.Windows.Forms.Label
    Friend WithEvents grpTermin As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkNachname As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkVorname As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkLeistung As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents btnPageSettings As Janus.Windows.EditControls.UIButton
    Friend WithEvents grpKalender As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkName As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkDatum As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkLegende As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkFarbe As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkUhrzeit As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblVorbereitung As System.Windows.Forms.Label
    Friend WithEvents txtVorbereitung As System.Windows.Forms.TextBox
    Friend WithEvents lblHausbesuch As System.Windows.Forms.Label
    Friend WithEvents txtHausbesuch As System.Windows.Forms.TextBox
    Friend WithEvents chkRessourcen As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkText As UICheckBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpTermin = New Janus.Windows.EditControls.UIGroupBox()
        Me.chkRessourcen = New Janus.Windows.EditControls.UICheckBox()
        Me.lblVorbereitung = New System.Windows.Forms.Label()
        Me.txtVorbereitung = New System.Windows.Forms.TextBox()
        Me.lblHausbesuch = New System.Windows.Forms.Label()
        Me.txtHausbesuch = New System.Windows.Forms.TextBox()
        Me.chkUhrzeit = New Janus.Windows.EditControls.UICheckBox()
        Me.chkFarbe = New Janus.Windows.EditControls.UICheckBox()
        Me.chkLeistung = New Janus.Windows.EditControls.UICheckBox()
        Me.chkVorname = New Janus.Windows.EditControls.UICheckBox()
        Me.chkNachname = New Janus.Windows.EditControls.UICheckBox()
        Me.grpSchriftarten = New Janus.Windows.EditControls.UIGroupBox()
        Me.btnItemFont = New Janus.Windows.EditControls.UIButton()
        Me.txtItemFont = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblItemFont = New System.Windows.Forms.Label()
        Me.btnLabelFont = New Janus.Windows.EditControls.UIButton()
        Me.txtLabelFont = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblLabelFont = New System.Windows.Forms.Label()
        Me.btnHeaderFont = New Janus.Windows.EditControls.UIButton()
        Me.txtHeaderFont = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblHeaderFont = New System.Windows.Forms.Label()
        Me.grpOptionen = New Janus.Windows.EditControls.UIGroupBox()
        Me.chkLegende = New Janus.Windows.EditControls.UICheckBox()
        Me.numEnde = New Janus.Windows.GridEX.EditControls.ValueListUpDown()
        Me.numBeginn = New Janus.Windows.GridEX.EditControls.ValueListUpDown()
        Me.lblEnde = New System.Windows.Forms.Label()
        Me.numSpalten = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.lblSpalten = New System.Windows.Forms.Label()
        Me.numStunden = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.lblStunden = New System.Windows.Forms.Label()
        Me.lblBeginn = New System.Windows.Forms.Label()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.btnPageSettings = New Janus.Windows.EditControls.UIButton()
        Me.grpKalender = New Janus.Windows.EditControls.UIGroupBox()
        Me.chkDatum = New Janus.Windows.EditControls.UICheckBox()
        Me.chkName = New Janus.Windows.EditControls.UICheckBox()
        Me.chkText = New Janus.Windows.EditControls.UICheckBox()
        CType(Me.grpTermin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTermin.SuspendLayout()
        CType(Me.grpSchriftarten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSchriftarten.SuspendLayout()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptionen.SuspendLayout()
        CType(Me.grpKalender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKalender.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpTermin
        '
        Me.grpTermin.BackColor = System.Drawing.Color.Transparent
        Me.grpTermin.Controls.Add(Me.chkText)
        Me.grpTermin.Controls.Add(Me.chkRessourcen)
        Me.grpTermin.Controls.Add(Me.lblVorbereitung)
        Me.grpTermin.Controls.Add(Me.txtVorbereitung)
        Me.grpTermin.Controls.Add(Me.lblHausbesuch)
        Me.grpTermin.Controls.Add(Me.txtHausbesuch)
        Me.grpTermin.Controls.Add(Me.chkUhrzeit)
        Me.grpTermin.Controls.Add(Me.chkFarbe)
        Me.grpTermin.Controls.Add(Me.chkLeistung)
        Me.grpTermin.Controls.Add(Me.chkVorname)
        Me.grpTermin.Controls.Add(Me.chkNachname)
        Me.grpTermin.Location = New System.Drawing.Point(6, 164)
        Me.grpTermin.Name = "grpTermin"
        Me.grpTermin.Size = New System.Drawing.Size(366, 116)
        Me.grpTermin.TabIndex = 2
        Me.grpTermin.Text = "Termin"
        '
        'chkRessourcen
        '
        Me.chkRessourcen.Location = New System.Drawing.Point(272, 24)
        Me.chkRessourcen.Name = "chkRessourcen"
        Me.chkRessourcen.Size = New System.Drawing.Size(82, 16)
        Me.chkRessourcen.TabIndex = 2
        Me.chkRessourcen.Text = "Ressourcen"
        '
        'lblVorbereitung
        '
        Me.lblVorbereitung.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVorbereitung.Location = New System.Drawing.Point(192, 88)
        Me.lblVorbereitung.Name = "lblVorbereitung"
        Me.lblVorbereitung.Size = New System.Drawing.Size(74, 13)
        Me.lblVorbereitung.TabIndex = 8
        Me.lblVorbereitung.Text = "Vorbereitung "
        '
        'txtVorbereitung
        '
        Me.txtVorbereitung.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtVorbereitung.Location = New System.Drawing.Point(272, 84)
        Me.txtVorbereitung.MaxLength = 10
        Me.txtVorbereitung.Name = "txtVorbereitung"
        Me.txtVorbereitung.Size = New System.Drawing.Size(60, 20)
        Me.txtVorbereitung.TabIndex = 9
        Me.txtVorbereitung.Text = ""
        '
        'lblHausbesuch
        '
        Me.lblHausbesuch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHausbesuch.Location = New System.Drawing.Point(10, 88)
        Me.lblHausbesuch.Name = "lblHausbesuch"
        Me.lblHausbesuch.Size = New System.Drawing.Size(100, 13)
        Me.lblHausbesuch.TabIndex = 6
        Me.lblHausbesuch.Text = "Hausbesuch"
        '
        'txtHausbesuch
        '
        Me.txtHausbesuch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtHausbesuch.Location = New System.Drawing.Point(116, 84)
        Me.txtHausbesuch.MaxLength = 10
        Me.txtHausbesuch.Name = "txtHausbesuch"
        Me.txtHausbesuch.Size = New System.Drawing.Size(60, 20)
        Me.txtHausbesuch.TabIndex = 7
        Me.txtHausbesuch.Text = ""
        '
        'chkUhrzeit
        '
        Me.chkUhrzeit.Location = New System.Drawing.Point(10, 44)
        Me.chkUhrzeit.Name = "chkUhrzeit"
        Me.chkUhrzeit.Size = New System.Drawing.Size(76, 16)
        Me.chkUhrzeit.TabIndex = 3
        Me.chkUhrzeit.Text = "Uhrzeit"
        '
        'chkFarbe
        '
        Me.chkFarbe.Location = New System.Drawing.Point(272, 44)
        Me.chkFarbe.Name = "chkFarbe"
        Me.chkFarbe.Size = New System.Drawing.Size(58, 16)
        Me.chkFarbe.TabIndex = 5
        Me.chkFarbe.Text = "Farben"
        '
        'chkLeistung
        '
        Me.chkLeistung.Location = New System.Drawing.Point(116, 44)
        Me.chkLeistung.Name = "chkLeistung"
        Me.chkLeistung.Size = New System.Drawing.Size(68, 16)
        Me.chkLeistung.TabIndex = 4
        Me.chkLeistung.Text = "Leistung"
        '
        'chkVorname
        '
        Me.chkVorname.Location = New System.Drawing.Point(116, 24)
        Me.chkVorname.Name = "chkVorname"
        Me.chkVorname.Size = New System.Drawing.Size(70, 16)
        Me.chkVorname.TabIndex = 1
        Me.chkVorname.Text = "Vorname"
        '
        'chkNachname
        '
        Me.chkNachname.Checked = True
        Me.chkNachname.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNachname.Location = New System.Drawing.Point(10, 24)
        Me.chkNachname.Name = "chkNachname"
        Me.chkNachname.Size = New System.Drawing.Size(76, 16)
        Me.chkNachname.TabIndex = 0
        Me.chkNachname.Text = "Nachname"
        '
        'grpSchriftarten
        '
        Me.grpSchriftarten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpSchriftarten.BackColor = System.Drawing.Color.Transparent
        Me.grpSchriftarten.Controls.Add(Me.btnItemFont)
        Me.grpSchriftarten.Controls.Add(Me.txtItemFont)
        Me.grpSchriftarten.Controls.Add(Me.lblItemFont)
        Me.grpSchriftarten.Controls.Add(Me.btnLabelFont)
        Me.grpSchriftarten.Controls.Add(Me.txtLabelFont)
        Me.grpSchriftarten.Controls.Add(Me.lblLabelFont)
        Me.grpSchriftarten.Controls.Add(Me.btnHeaderFont)
        Me.grpSchriftarten.Controls.Add(Me.txtHeaderFont)
        Me.grpSchriftarten.Controls.Add(Me.lblHeaderFont)
        Me.grpSchriftarten.Location = New System.Drawing.Point(6, 286)
        Me.grpSchriftarten.Name = "grpSchriftarten"
        Me.grpSchriftarten.Size = New System.Drawing.Size(366, 104)
        Me.grpSchriftarten.TabIndex = 3
        Me.grpSchriftarten.Text = "Schriftarten"
        '
        'btnItemFont
        '
        Me.btnItemFont.Location = New System.Drawing.Point(282, 72)
        Me.btnItemFont.Name = "btnItemFont"
        Me.btnItemFont.Size = New System.Drawing.Size(75, 22)
        Me.btnItemFont.TabIndex = 8
        Me.btnItemFont.Text = "Schriftart..."
        '
        'txtItemFont
        '
        Me.txtItemFont.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtItemFont.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtItemFont.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtItemFont.Location = New System.Drawing.Point(116, 73)
        Me.txtItemFont.Name = "txtItemFont"
        Me.txtItemFont.ReadOnly = True
        Me.txtItemFont.Size = New System.Drawing.Size(160, 20)
        Me.txtItemFont.TabIndex = 7
        Me.txtItemFont.Text = "8 pt Tahoma"
        Me.txtItemFont.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'lblItemFont
        '
        Me.lblItemFont.Location = New System.Drawing.Point(8, 76)
        Me.lblItemFont.Name = "lblItemFont"
        Me.lblItemFont.Size = New System.Drawing.Size(110, 13)
        Me.lblItemFont.TabIndex = 6
        Me.lblItemFont.Text = "Termin"
        '
        'btnLabelFont
        '
        Me.btnLabelFont.Location = New System.Drawing.Point(282, 44)
        Me.btnLabelFont.Name = "btnLabelFont"
        Me.btnLabelFont.Size = New System.Drawing.Size(75, 22)
        Me.btnLabelFont.TabIndex = 5
        Me.btnLabelFont.Text = "Schriftart..."
        '
        'txtLabelFont
        '
        Me.txtLabelFont.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLabelFont.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLabelFont.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtLabelFont.Location = New System.Drawing.Point(116, 45)
        Me.txtLabelFont.Name = "txtLabelFont"
        Me.txtLabelFont.ReadOnly = True
        Me.txtLabelFont.Size = New System.Drawing.Size(160, 20)
        Me.txtLabelFont.TabIndex = 4
        Me.txtLabelFont.Text = "8 pt Tahoma"
        Me.txtLabelFont.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'lblLabelFont
        '
        Me.lblLabelFont.Location = New System.Drawing.Point(8, 48)
        Me.lblLabelFont.Name = "lblLabelFont"
        Me.lblLabelFont.Size = New System.Drawing.Size(110, 13)
        Me.lblLabelFont.TabIndex = 3
        Me.lblLabelFont.Text = "Beschriftung"
        '
        'btnHeaderFont
        '
        Me.btnHeaderFont.Location = New System.Drawing.Point(282, 16)
        Me.btnHeaderFont.Name = "btnHeaderFont"
        Me.btnHeaderFont.Size = New System.Drawing.Size(75, 22)
        Me.btnHeaderFont.TabIndex = 2
        Me.btnHeaderFont.Text = "Schriftart..."
        '
        'txtHeaderFont
        '
        Me.txtHeaderFont.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHeaderFont.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHeaderFont.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtHeaderFont.Location = New System.Drawing.Point(116, 17)
        Me.txtHeaderFont.Name = "txtHeaderFont"
        Me.txtHeaderFont.ReadOnly = True
        Me.txtHeaderFont.Size = New System.Drawing.Size(160, 20)
        Me.txtHeaderFont.TabIndex = 1
        Me.txtHeaderFont.Text = "24 pt Tahoma"
        Me.txtHeaderFont.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'lblHeaderFont
        '
        Me.lblHeaderFont.Location = New System.Drawing.Point(8, 20)
        Me.lblHeaderFont.Name = "lblHeaderFont"
        Me.lblHeaderFont.Size = New System.Drawing.Size(110, 13)
        Me.lblHeaderFont.TabIndex = 0
        Me.lblHeaderFont.Text = "Überschrift"
        '
        'grpOptionen
        '
        Me.grpOptionen.BackColor = System.Drawing.Color.Transparent
        Me.grpOptionen.Controls.Add(Me.chkLegende)
        Me.grpOptionen.Controls.Add(Me.numEnde)
        Me.grpOptionen.Controls.Add(Me.numBeginn)
        Me.grpOptionen.Controls.Add(Me.lblEnde)
        Me.grpOptionen.Controls.Add(Me.numSpalten)
        Me.grpOptionen.Controls.Add(Me.lblSpalten)
        Me.grpOptionen.Controls.Add(Me.numStunden)
        Me.grpOptionen.Controls.Add(Me.lblStunden)
        Me.grpOptionen.Controls.Add(Me.lblBeginn)
        Me.grpOptionen.Location = New System.Drawing.Point(6, 2)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(366, 98)
        Me.grpOptionen.TabIndex = 0
        Me.grpOptionen.Text = "Optionen"
        '
        'chkLegende
        '
        Me.chkLegende.Location = New System.Drawing.Point(10, 74)
        Me.chkLegende.Name = "chkLegende"
        Me.chkLegende.Size = New System.Drawing.Size(126, 16)
        Me.chkLegende.TabIndex = 8
        Me.chkLegende.Text = "Terminliste drucken"
        '
        'numEnde
        '
        Me.numEnde.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEnde.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEnde.Location = New System.Drawing.Point(116, 45)
        Me.numEnde.Name = "numEnde"
        Me.numEnde.Size = New System.Drawing.Size(70, 20)
        Me.numEnde.TabIndex = 5
        Me.numEnde.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'numBeginn
        '
        Me.numBeginn.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numBeginn.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numBeginn.Location = New System.Drawing.Point(116, 19)
        Me.numBeginn.Name = "numBeginn"
        Me.numBeginn.Size = New System.Drawing.Size(70, 20)
        Me.numBeginn.TabIndex = 1
        Me.numBeginn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'lblEnde
        '
        Me.lblEnde.BackColor = System.Drawing.Color.Transparent
        Me.lblEnde.Location = New System.Drawing.Point(8, 48)
        Me.lblEnde.Name = "lblEnde"
        Me.lblEnde.Size = New System.Drawing.Size(100, 13)
        Me.lblEnde.TabIndex = 4
        Me.lblEnde.Text = "Drucken bis"
        '
        'numSpalten
        '
        Me.numSpalten.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numSpalten.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numSpalten.Location = New System.Drawing.Point(306, 19)
        Me.numSpalten.Maximum = 99
        Me.numSpalten.Minimum = 1
        Me.numSpalten.Name = "numSpalten"
        Me.numSpalten.Size = New System.Drawing.Size(50, 20)
        Me.numSpalten.TabIndex = 3
        Me.numSpalten.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        Me.numSpalten.Value = 5
        '
        'lblSpalten
        '
        Me.lblSpalten.Location = New System.Drawing.Point(200, 22)
        Me.lblSpalten.Name = "lblSpalten"
        Me.lblSpalten.Size = New System.Drawing.Size(100, 13)
        Me.lblSpalten.TabIndex = 2
        Me.lblSpalten.Text = "Spalten pro Seite"
        '
        'numStunden
        '
        Me.numStunden.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numStunden.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numStunden.Location = New System.Drawing.Point(306, 45)
        Me.numStunden.Maximum = 24
        Me.numStunden.Minimum = 1
        Me.numStunden.Name = "numStunden"
        Me.numStunden.Size = New System.Drawing.Size(50, 20)
        Me.numStunden.TabIndex = 7
        Me.numStunden.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        Me.numStunden.Value = 12
        '
        'lblStunden
        '
        Me.lblStunden.Location = New System.Drawing.Point(200, 48)
        Me.lblStunden.Name = "lblStunden"
        Me.lblStunden.Size = New System.Drawing.Size(100, 13)
        Me.lblStunden.TabIndex = 6
        Me.lblStunden.Text = "Stunden pro Seite"
        '
        'lblBeginn
        '
        Me.lblBeginn.BackColor = System.Drawing.Color.Transparent
        Me.lblBeginn.Location = New System.Drawing.Point(8, 22)
        Me.lblBeginn.Name = "lblBeginn"
        Me.lblBeginn.Size = New System.Drawing.Size(100, 13)
        Me.lblBeginn.TabIndex = 0
        Me.lblBeginn.Text = "Drucken von"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(54, 398)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(140, 398)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnPageSettings
        '
        Me.btnPageSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPageSettings.Location = New System.Drawing.Point(226, 398)
        Me.btnPageSettings.Name = "btnPageSettings"
        Me.btnPageSettings.Size = New System.Drawing.Size(98, 24)
        Me.btnPageSettings.TabIndex = 6
        Me.btnPageSettings.Text = "Seite einrichten..."
        '
        'grpKalender
        '
        Me.grpKalender.Controls.Add(Me.chkDatum)
        Me.grpKalender.Controls.Add(Me.chkName)
        Me.grpKalender.Location = New System.Drawing.Point(6, 106)
        Me.grpKalender.Name = "grpKalender"
        Me.grpKalender.Size = New System.Drawing.Size(366, 52)
        Me.grpKalender.TabIndex = 1
        Me.grpKalender.Text = "Überschrift"
        '
        'chkDatum
        '
        Me.chkDatum.Checked = True
        Me.chkDatum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDatum.Location = New System.Drawing.Point(116, 24)
        Me.chkDatum.Name = "chkDatum"
        Me.chkDatum.Size = New System.Drawing.Size(70, 16)
        Me.chkDatum.TabIndex = 1
        Me.chkDatum.Text = "Zeitraum"
        '
        'chkName
        '
        Me.chkName.Checked = True
        Me.chkName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkName.Location = New System.Drawing.Point(10, 24)
        Me.chkName.Name = "chkName"
        Me.chkName.Size = New System.Drawing.Size(76, 16)
        Me.chkName.TabIndex = 0
        Me.chkName.Text = "Name"
        '
        'chkText
        '
        Me.chkText.Location = New System.Drawing.Point(10, 64)
        Me.chkText.Name = "chkText"
        Me.chkText.Size = New System.Drawing.Size(76, 16)
        Me.chkText.TabIndex = 10
        Me.chkText.Text = "Text"
        '
        'CalendarPrinterDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(378, 429)
        Me.Controls.Add(Me.grpKalender)
        Me.Controls.Add(Me.btnPageSettings)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpTermin)
        Me.Controls.Add(Me.grpSchriftarten)
        Me.Controls.Add(Me.grpOptionen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CalendarPrinterDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kalenderdruck einrichten"
        CType(Me.grpTermin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTermin.ResumeLayout(False)
        CType(Me.grpSchriftarten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSchriftarten.ResumeLayout(False)
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptionen.ResumeLayout(False)
        CType(Me.grpKalender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKalender.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
