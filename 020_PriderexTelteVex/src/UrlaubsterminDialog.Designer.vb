<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UrlaubsterminDialog
	Inherits Priderex.Control.DialogBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UrlaubsterminDialog))
        Me.panData = New System.Windows.Forms.Panel
        Me.panUrlaubstermineRight = New Priderex.Control.PanelBase
        Me.txtUrlaubstage = New Priderex.Control.TextBoxBase
        Me.txtBeschreibung = New Priderex.Control.TextBoxBase
        Me.txtResturlaub = New Priderex.Control.TextBoxBase
        Me.calBis = New Priderex.Control.CalendarComboBase
        Me.calVon = New Priderex.Control.CalendarComboBase
        Me.panUrlaubstermineLeft = New Priderex.Control.PanelBase
        Me.lblBeschreibung = New System.Windows.Forms.Label
        Me.lblBis = New System.Windows.Forms.Label
        Me.lblVon = New System.Windows.Forms.Label
        Me.lblTage = New System.Windows.Forms.Label
        Me.lblRestUrlaub = New System.Windows.Forms.Label
        Me.panData.SuspendLayout()
        Me.panUrlaubstermineRight.SuspendLayout()
        Me.panUrlaubstermineLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(284, 26)
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Visible = False
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
        Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
        Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
        '
        'panData
        '
        Me.panData.Controls.Add(Me.panUrlaubstermineRight)
        Me.panData.Controls.Add(Me.panUrlaubstermineLeft)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(284, 158)
        Me.panData.TabIndex = 0
        '
        'panUrlaubstermineRight
        '
        Me.panUrlaubstermineRight.Controls.Add(Me.txtUrlaubstage)
        Me.panUrlaubstermineRight.Controls.Add(Me.txtBeschreibung)
        Me.panUrlaubstermineRight.Controls.Add(Me.txtResturlaub)
        Me.panUrlaubstermineRight.Controls.Add(Me.calBis)
        Me.panUrlaubstermineRight.Controls.Add(Me.calVon)
        Me.panUrlaubstermineRight.Location = New System.Drawing.Point(120, 0)
        Me.panUrlaubstermineRight.Name = "panUrlaubstermineRight"
        Me.panUrlaubstermineRight.Size = New System.Drawing.Size(434, 260)
        Me.panUrlaubstermineRight.TabIndex = 1
        Me.panUrlaubstermineRight.ValidateName = "UrlaubstermineRight"
        '
        'txtUrlaubstage
        '
        Me.txtUrlaubstage.Location = New System.Drawing.Point(10, 96)
        Me.txtUrlaubstage.Name = "txtUrlaubstage"
        Me.txtUrlaubstage.ReadOnly = True
        Me.txtUrlaubstage.Size = New System.Drawing.Size(84, 20)
        Me.txtUrlaubstage.TabIndex = 5
        Me.txtUrlaubstage.ValidateName = "Resturlaub"
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.BackColor = System.Drawing.SystemColors.Window
        Me.txtBeschreibung.Location = New System.Drawing.Point(10, 66)
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.Size = New System.Drawing.Size(120, 20)
        Me.txtBeschreibung.TabIndex = 2
        Me.txtBeschreibung.ValidateName = "Beschreibung"
        '
        'txtResturlaub
        '
        Me.txtResturlaub.Location = New System.Drawing.Point(10, 126)
        Me.txtResturlaub.Name = "txtResturlaub"
        Me.txtResturlaub.ReadOnly = True
        Me.txtResturlaub.Size = New System.Drawing.Size(84, 20)
        Me.txtResturlaub.TabIndex = 4
        Me.txtResturlaub.ValidateName = "Resturlaub"
        '
        'calBis
        '
        '
        '
        '
        Me.calBis.DropDownCalendar.FirstMonth = New Date(2008, 4, 1, 0, 0, 0, 0)
        Me.calBis.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calBis.DropDownCalendar.Name = ""
        Me.calBis.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calBis.DropDownCalendar.TabIndex = 0
        Me.calBis.DropDownCalendar.VisualStyle = CType(1, Janus.Windows.CalendarCombo.VisualStyle)
        Me.calBis.EditStyle = CType(1, Janus.Windows.CalendarCombo.EditStyle)
        Me.calBis.IsNullDate = True
        Me.calBis.Location = New System.Drawing.Point(10, 36)
        Me.calBis.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.calBis.MaxValue = New Date(CType(0, Long))
        Me.calBis.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calBis.MinValue = New Date(CType(0, Long))
        Me.calBis.Name = "calBis"
        Me.calBis.Nullable = True
        Me.calBis.NullButtonText = "Kein"
        Me.calBis.Size = New System.Drawing.Size(100, 20)
        Me.calBis.TabIndex = 1
        Me.calBis.TodayButtonText = "Heute"
        Me.calBis.ValidateName = "CalendarComboBase2"
        Me.calBis.ValueFixed = False
        '
        'calVon
        '
        '
        '
        '
        Me.calVon.DropDownCalendar.FirstMonth = New Date(2008, 4, 1, 0, 0, 0, 0)
        Me.calVon.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calVon.DropDownCalendar.Name = ""
        Me.calVon.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calVon.DropDownCalendar.TabIndex = 0
        Me.calVon.DropDownCalendar.VisualStyle = CType(1, Janus.Windows.CalendarCombo.VisualStyle)
        Me.calVon.EditStyle = CType(1, Janus.Windows.CalendarCombo.EditStyle)
        Me.calVon.IsNullDate = True
        Me.calVon.Location = New System.Drawing.Point(10, 6)
        Me.calVon.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.calVon.MaxValue = New Date(CType(0, Long))
        Me.calVon.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calVon.MinValue = New Date(CType(0, Long))
        Me.calVon.Name = "calVon"
        Me.calVon.Nullable = True
        Me.calVon.NullButtonText = "Kein"
        Me.calVon.Size = New System.Drawing.Size(100, 20)
        Me.calVon.TabIndex = 0
        Me.calVon.TodayButtonText = "Heute"
        Me.calVon.ValidateName = "CalendarComboBase1"
        Me.calVon.ValueFixed = False
        '
        'panUrlaubstermineLeft
        '
        Me.panUrlaubstermineLeft.Controls.Add(Me.lblBeschreibung)
        Me.panUrlaubstermineLeft.Controls.Add(Me.lblBis)
        Me.panUrlaubstermineLeft.Controls.Add(Me.lblVon)
        Me.panUrlaubstermineLeft.Controls.Add(Me.lblTage)
        Me.panUrlaubstermineLeft.Controls.Add(Me.lblRestUrlaub)
        Me.panUrlaubstermineLeft.Location = New System.Drawing.Point(0, 0)
        Me.panUrlaubstermineLeft.Name = "panUrlaubstermineLeft"
        Me.panUrlaubstermineLeft.Size = New System.Drawing.Size(120, 260)
        Me.panUrlaubstermineLeft.TabIndex = 0
        Me.panUrlaubstermineLeft.ValidateName = "UrlaubstermineLeft"
        '
        'lblBeschreibung
        '
        Me.lblBeschreibung.Location = New System.Drawing.Point(10, 70)
        Me.lblBeschreibung.Name = "lblBeschreibung"
        Me.lblBeschreibung.Size = New System.Drawing.Size(100, 13)
        Me.lblBeschreibung.TabIndex = 2
        Me.lblBeschreibung.Text = "Beschreibung"
        '
        'lblBis
        '
        Me.lblBis.Location = New System.Drawing.Point(10, 40)
        Me.lblBis.Name = "lblBis"
        Me.lblBis.Size = New System.Drawing.Size(100, 13)
        Me.lblBis.TabIndex = 1
        Me.lblBis.Text = "bis"
        '
        'lblVon
        '
        Me.lblVon.Location = New System.Drawing.Point(10, 10)
        Me.lblVon.Name = "lblVon"
        Me.lblVon.Size = New System.Drawing.Size(100, 13)
        Me.lblVon.TabIndex = 0
        Me.lblVon.Text = "von"
        '
        'lblTage
        '
        Me.lblTage.Location = New System.Drawing.Point(10, 100)
        Me.lblTage.Name = "lblTage"
        Me.lblTage.Size = New System.Drawing.Size(100, 13)
        Me.lblTage.TabIndex = 3
        Me.lblTage.Text = "Urlaubstage"
        '
        'lblRestUrlaub
        '
        Me.lblRestUrlaub.Location = New System.Drawing.Point(10, 130)
        Me.lblRestUrlaub.Name = "lblRestUrlaub"
        Me.lblRestUrlaub.Size = New System.Drawing.Size(100, 13)
        Me.lblRestUrlaub.TabIndex = 4
        Me.lblRestUrlaub.Text = "Resturlaub"
        '
        'UrlaubsterminDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 184)
        Me.Controls.Add(Me.panData)
        Me.Dirty = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(300, 200)
        Me.Name = "UrlaubsterminDialog"
        Me.Text = "Urlaub bearbeiten"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panData.ResumeLayout(False)
        Me.panUrlaubstermineRight.ResumeLayout(False)
        Me.panUrlaubstermineRight.PerformLayout()
        Me.panUrlaubstermineLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents panUrlaubstermineLeft As Priderex.Control.PanelBase
    Friend WithEvents panUrlaubstermineRight As Priderex.Control.PanelBase
    Friend WithEvents lblVon As System.Windows.Forms.Label
    Friend WithEvents calBis As Priderex.Control.CalendarComboBase
    Friend WithEvents calVon As Priderex.Control.CalendarComboBase
    Friend WithEvents lblTage As System.Windows.Forms.Label
    Friend WithEvents lblRestUrlaub As System.Windows.Forms.Label
    Friend WithEvents txtResturlaub As Priderex.Control.TextBoxBase
    Friend WithEvents lblBis As System.Windows.Forms.Label
    Friend WithEvents txtBeschreibung As Priderex.Control.TextBoxBase
    Friend WithEvents lblBeschreibung As System.Windows.Forms.Label
    Friend WithEvents txtUrlaubstage As Priderex.Control.TextBoxBase
End Class
