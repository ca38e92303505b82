Partial Class DayTimeSelector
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
        Me.panDayTimeNames = New System.Windows.Forms.Panel
        Me.lblMorgens = New System.Windows.Forms.Label
        Me.lblAbends = New System.Windows.Forms.Label
        Me.lblNachmittag = New System.Windows.Forms.Label
        Me.lblMittags = New System.Windows.Forms.Label
        Me.lblVormittags = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.lblDonnerstag = New System.Windows.Forms.Label
        Me.lblSamstag = New System.Windows.Forms.Label
        Me.lblMittwoch = New System.Windows.Forms.Label
        Me.lblFreitag = New System.Windows.Forms.Label
        Me.lblMontag = New System.Windows.Forms.Label
        Me.lblSonntag = New System.Windows.Forms.Label
        Me.lblDienstag = New System.Windows.Forms.Label
        Me.panBoxes = New System.Windows.Forms.Panel
        Me.panTimeValues = New System.Windows.Forms.Panel
        Me.lblMorgensUhrzeit = New System.Windows.Forms.Label
        Me.lblAbendsUhrzeit = New System.Windows.Forms.Label
        Me.lblNachmittagsUhrzeit = New System.Windows.Forms.Label
        Me.lblMittagsUhrzeit = New System.Windows.Forms.Label
        Me.lblVormittagsUhrzeit = New System.Windows.Forms.Label
        Me.panDayTimeNames.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.panTimeValues.SuspendLayout()
        Me.SuspendLayout()
        '
        'panDayTimeNames
        '
        Me.panDayTimeNames.Controls.Add(Me.lblMorgens)
        Me.panDayTimeNames.Controls.Add(Me.lblAbends)
        Me.panDayTimeNames.Controls.Add(Me.lblNachmittag)
        Me.panDayTimeNames.Controls.Add(Me.lblMittags)
        Me.panDayTimeNames.Controls.Add(Me.lblVormittags)
        Me.panDayTimeNames.Dock = System.Windows.Forms.DockStyle.Left
        Me.panDayTimeNames.Location = New System.Drawing.Point(0, 0)
        Me.panDayTimeNames.Name = "panDayTimeNames"
        Me.panDayTimeNames.Size = New System.Drawing.Size(104, 168)
        Me.panDayTimeNames.TabIndex = 12
        '
        'lblMorgens
        '
        Me.lblMorgens.Location = New System.Drawing.Point(8, 40)
        Me.lblMorgens.Name = "lblMorgens"
        Me.lblMorgens.Size = New System.Drawing.Size(88, 23)
        Me.lblMorgens.TabIndex = 10
        Me.lblMorgens.Text = "Morgens"
        Me.lblMorgens.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAbends
        '
        Me.lblAbends.Location = New System.Drawing.Point(8, 136)
        Me.lblAbends.Name = "lblAbends"
        Me.lblAbends.Size = New System.Drawing.Size(88, 23)
        Me.lblAbends.TabIndex = 9
        Me.lblAbends.Text = "Abends"
        Me.lblAbends.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNachmittag
        '
        Me.lblNachmittag.Location = New System.Drawing.Point(8, 112)
        Me.lblNachmittag.Name = "lblNachmittag"
        Me.lblNachmittag.Size = New System.Drawing.Size(88, 23)
        Me.lblNachmittag.TabIndex = 8
        Me.lblNachmittag.Text = "Nachmittags"
        Me.lblNachmittag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMittags
        '
        Me.lblMittags.Location = New System.Drawing.Point(8, 88)
        Me.lblMittags.Name = "lblMittags"
        Me.lblMittags.Size = New System.Drawing.Size(88, 23)
        Me.lblMittags.TabIndex = 7
        Me.lblMittags.Text = "Mittags"
        Me.lblMittags.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVormittags
        '
        Me.lblVormittags.Location = New System.Drawing.Point(8, 64)
        Me.lblVormittags.Name = "lblVormittags"
        Me.lblVormittags.Size = New System.Drawing.Size(88, 23)
        Me.lblVormittags.TabIndex = 6
        Me.lblVormittags.Text = "Vormittags"
        Me.lblVormittags.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.lblDonnerstag)
        Me.Panel9.Controls.Add(Me.lblSamstag)
        Me.Panel9.Controls.Add(Me.lblMittwoch)
        Me.Panel9.Controls.Add(Me.lblFreitag)
        Me.Panel9.Controls.Add(Me.lblMontag)
        Me.Panel9.Controls.Add(Me.lblSonntag)
        Me.Panel9.Controls.Add(Me.lblDienstag)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(104, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(232, 32)
        Me.Panel9.TabIndex = 20
        '
        'lblDonnerstag
        '
        Me.lblDonnerstag.Location = New System.Drawing.Point(96, 8)
        Me.lblDonnerstag.Name = "lblDonnerstag"
        Me.lblDonnerstag.Size = New System.Drawing.Size(40, 23)
        Me.lblDonnerstag.TabIndex = 16
        Me.lblDonnerstag.Text = "Do"
        Me.lblDonnerstag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSamstag
        '
        Me.lblSamstag.Location = New System.Drawing.Point(160, 8)
        Me.lblSamstag.Name = "lblSamstag"
        Me.lblSamstag.Size = New System.Drawing.Size(40, 23)
        Me.lblSamstag.TabIndex = 19
        Me.lblSamstag.Text = "Sa"
        Me.lblSamstag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMittwoch
        '
        Me.lblMittwoch.Location = New System.Drawing.Point(64, 8)
        Me.lblMittwoch.Name = "lblMittwoch"
        Me.lblMittwoch.Size = New System.Drawing.Size(40, 23)
        Me.lblMittwoch.TabIndex = 15
        Me.lblMittwoch.Text = "Mi"
        Me.lblMittwoch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreitag
        '
        Me.lblFreitag.Location = New System.Drawing.Point(128, 8)
        Me.lblFreitag.Name = "lblFreitag"
        Me.lblFreitag.Size = New System.Drawing.Size(40, 23)
        Me.lblFreitag.TabIndex = 17
        Me.lblFreitag.Text = "Fr"
        Me.lblFreitag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMontag
        '
        Me.lblMontag.Location = New System.Drawing.Point(0, 8)
        Me.lblMontag.Name = "lblMontag"
        Me.lblMontag.Size = New System.Drawing.Size(40, 23)
        Me.lblMontag.TabIndex = 13
        Me.lblMontag.Text = "Mo"
        Me.lblMontag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSonntag
        '
        Me.lblSonntag.Location = New System.Drawing.Point(192, 8)
        Me.lblSonntag.Name = "lblSonntag"
        Me.lblSonntag.Size = New System.Drawing.Size(40, 23)
        Me.lblSonntag.TabIndex = 18
        Me.lblSonntag.Text = "So"
        Me.lblSonntag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDienstag
        '
        Me.lblDienstag.Location = New System.Drawing.Point(32, 8)
        Me.lblDienstag.Name = "lblDienstag"
        Me.lblDienstag.Size = New System.Drawing.Size(40, 23)
        Me.lblDienstag.TabIndex = 14
        Me.lblDienstag.Text = "Di"
        Me.lblDienstag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panBoxes
        '
        Me.panBoxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panBoxes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBoxes.Location = New System.Drawing.Point(104, 32)
        Me.panBoxes.Name = "panBoxes"
        Me.panBoxes.Size = New System.Drawing.Size(232, 136)
        Me.panBoxes.TabIndex = 21
        '
        'panTimeValues
        '
        Me.panTimeValues.Controls.Add(Me.lblAbendsUhrzeit)
        Me.panTimeValues.Controls.Add(Me.lblNachmittagsUhrzeit)
        Me.panTimeValues.Controls.Add(Me.lblMittagsUhrzeit)
        Me.panTimeValues.Controls.Add(Me.lblVormittagsUhrzeit)
        Me.panTimeValues.Controls.Add(Me.lblMorgensUhrzeit)
        Me.panTimeValues.Dock = System.Windows.Forms.DockStyle.Right
        Me.panTimeValues.Location = New System.Drawing.Point(336, 0)
        Me.panTimeValues.Name = "panTimeValues"
        Me.panTimeValues.Size = New System.Drawing.Size(120, 168)
        Me.panTimeValues.TabIndex = 22
        '
        'lblMorgensUhrzeit
        '
        Me.lblMorgensUhrzeit.Location = New System.Drawing.Point(8, 40)
        Me.lblMorgensUhrzeit.Name = "lblMorgensUhrzeit"
        Me.lblMorgensUhrzeit.Size = New System.Drawing.Size(104, 23)
        Me.lblMorgensUhrzeit.TabIndex = 11
        Me.lblMorgensUhrzeit.Text = "00:00 - 09:00"
        Me.lblMorgensUhrzeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAbendsUhrzeit
        '
        Me.lblAbendsUhrzeit.Location = New System.Drawing.Point(8, 136)
        Me.lblAbendsUhrzeit.Name = "lblAbendsUhrzeit"
        Me.lblAbendsUhrzeit.Size = New System.Drawing.Size(104, 23)
        Me.lblAbendsUhrzeit.TabIndex = 15
        Me.lblAbendsUhrzeit.Text = "17:00 - 23:59"
        Me.lblAbendsUhrzeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNachmittagsUhrzeit
        '
        Me.lblNachmittagsUhrzeit.Location = New System.Drawing.Point(8, 112)
        Me.lblNachmittagsUhrzeit.Name = "lblNachmittagsUhrzeit"
        Me.lblNachmittagsUhrzeit.Size = New System.Drawing.Size(104, 23)
        Me.lblNachmittagsUhrzeit.TabIndex = 14
        Me.lblNachmittagsUhrzeit.Text = "14:00 - 17:00"
        Me.lblNachmittagsUhrzeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMittagsUhrzeit
        '
        Me.lblMittagsUhrzeit.Location = New System.Drawing.Point(8, 88)
        Me.lblMittagsUhrzeit.Name = "lblMittagsUhrzeit"
        Me.lblMittagsUhrzeit.Size = New System.Drawing.Size(104, 23)
        Me.lblMittagsUhrzeit.TabIndex = 13
        Me.lblMittagsUhrzeit.Text = "12:00 - 14:00"
        Me.lblMittagsUhrzeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVormittagsUhrzeit
        '
        Me.lblVormittagsUhrzeit.Location = New System.Drawing.Point(8, 64)
        Me.lblVormittagsUhrzeit.Name = "lblVormittagsUhrzeit"
        Me.lblVormittagsUhrzeit.Size = New System.Drawing.Size(104, 23)
        Me.lblVormittagsUhrzeit.TabIndex = 12
        Me.lblVormittagsUhrzeit.Text = "09:00 - 12:00"
        Me.lblVormittagsUhrzeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DayTimeSelector
        '
        Me.Controls.Add(Me.panBoxes)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.panTimeValues)
        Me.Controls.Add(Me.panDayTimeNames)
        Me.Name = "DayTimeSelector"
        Me.Size = New System.Drawing.Size(456, 168)
        Me.panDayTimeNames.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.panTimeValues.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents lblAbends As System.Windows.Forms.Label
    Friend WithEvents lblNachmittag As System.Windows.Forms.Label
    Friend WithEvents lblMittags As System.Windows.Forms.Label
    Friend WithEvents lblVormittags As System.Windows.Forms.Label
    Friend WithEvents lblMorgens As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents lblDonnerstag As System.Windows.Forms.Label
    Friend WithEvents lblSamstag As System.Windows.Forms.Label
    Friend WithEvents lblMittwoch As System.Windows.Forms.Label
    Friend WithEvents lblFreitag As System.Windows.Forms.Label
    Friend WithEvents lblMontag As System.Windows.Forms.Label
    Friend WithEvents lblSonntag As System.Windows.Forms.Label
    Friend WithEvents lblDienstag As System.Windows.Forms.Label
    Friend WithEvents panBoxes As System.Windows.Forms.Panel
    Friend WithEvents panDayTimeNames As System.Windows.Forms.Panel
    Friend WithEvents panTimeValues As System.Windows.Forms.Panel
    Friend WithEvents lblMorgensUhrzeit As System.Windows.Forms.Label
    Friend WithEvents lblAbendsUhrzeit As System.Windows.Forms.Label
    Friend WithEvents lblNachmittagsUhrzeit As System.Windows.Forms.Label
    Friend WithEvents lblMittagsUhrzeit As System.Windows.Forms.Label
    Friend WithEvents lblVormittagsUhrzeit As System.Windows.Forms.Label
End Class
