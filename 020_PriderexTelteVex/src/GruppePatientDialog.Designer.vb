<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GruppePatientDialog
  Inherits Priderex.Control.FormBase

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub
  Friend WithEvents panHead As Priderex.Control.PanelBase
  Friend WithEvents panTop As Priderex.Control.PanelBase
  Friend WithEvents panBottom As System.Windows.Forms.Panel
  Friend WithEvents panLeft As System.Windows.Forms.Panel
  Friend WithEvents panRight As Priderex.Control.PanelBase
  Friend WithEvents btnOK As System.Windows.Forms.Button

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents lblBeginn As System.Windows.Forms.Label
  Friend WithEvents lblHead1 As System.Windows.Forms.Label
  Friend WithEvents lblHead3 As System.Windows.Forms.Label
  Friend WithEvents lblHead2 As System.Windows.Forms.Label
  Friend WithEvents calEnde As Priderex.Control.CalendarComboBase
  Friend WithEvents calBeginn As Priderex.Control.CalendarComboBase
  Friend WithEvents lblAnzahl As System.Windows.Forms.Label
  Friend WithEvents numAnzahl As Priderex.Control.IntegerUpDownBase
  Friend WithEvents chkAnzahlUnbegrenzt As Priderex.Control.CheckBoxBase
  Friend WithEvents chkAlleTermine As Priderex.Control.CheckBoxBase
  Friend WithEvents setGruppeAlleTermine As Database.DbSetting
  Friend WithEvents setGruppeAnzahlUnbegrenzt As Database.DbSetting
  Friend WithEvents lblEnde As System.Windows.Forms.Label

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GruppePatientDialog))
    Me.panHead = New Priderex.Control.PanelBase()
    Me.lblHead3 = New System.Windows.Forms.Label()
    Me.chkAlleTermine = New Priderex.Control.CheckBoxBase()
    Me.lblHead2 = New System.Windows.Forms.Label()
    Me.lblHead1 = New System.Windows.Forms.Label()
    Me.panTop = New Priderex.Control.PanelBase()
    Me.panRight = New Priderex.Control.PanelBase()
    Me.chkAnzahlUnbegrenzt = New Priderex.Control.CheckBoxBase()
    Me.numAnzahl = New Priderex.Control.IntegerUpDownBase()
    Me.calEnde = New Priderex.Control.CalendarComboBase()
    Me.calBeginn = New Priderex.Control.CalendarComboBase()
    Me.panLeft = New System.Windows.Forms.Panel()
    Me.lblAnzahl = New System.Windows.Forms.Label()
    Me.lblEnde = New System.Windows.Forms.Label()
    Me.lblBeginn = New System.Windows.Forms.Label()
    Me.panBottom = New System.Windows.Forms.Panel()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.setGruppeAlleTermine = New Database.DbSetting()
    Me.setGruppeAnzahlUnbegrenzt = New Database.DbSetting()
    Me.panHead.SuspendLayout()
    Me.panTop.SuspendLayout()
    Me.panRight.SuspendLayout()
    Me.panLeft.SuspendLayout()
    Me.panBottom.SuspendLayout()
    Me.SuspendLayout()
    '
    'panHead
    '
    Me.panHead.Controls.Add(Me.lblHead3)
    Me.panHead.Controls.Add(Me.chkAlleTermine)
    Me.panHead.Controls.Add(Me.lblHead2)
    Me.panHead.Controls.Add(Me.lblHead1)
    Me.panHead.Dock = System.Windows.Forms.DockStyle.Top
    Me.panHead.Location = New System.Drawing.Point(0, 0)
    Me.panHead.Name = "panHead"
    Me.panHead.Size = New System.Drawing.Size(410, 90)
    Me.panHead.TabIndex = 0
    Me.panHead.ValidateName = "Head"
    '
    'lblHead3
    '
    Me.lblHead3.AutoSize = True
    Me.lblHead3.Location = New System.Drawing.Point(10, 46)
    Me.lblHead3.Name = "lblHead3"
    Me.lblHead3.Size = New System.Drawing.Size(377, 13)
    Me.lblHead3.TabIndex = 2
    Me.lblHead3.Text = "werden soll oder geben Sie einen Zeitraum bzw. eine Anzahl von Terminen an."
    '
    'chkAlleTermine
    '
    Me.chkAlleTermine.Location = New System.Drawing.Point(13, 68)
    Me.chkAlleTermine.Name = "chkAlleTermine"
    Me.chkAlleTermine.Size = New System.Drawing.Size(385, 16)
    Me.chkAlleTermine.TabIndex = 0
    Me.chkAlleTermine.Text = "in alle Termine in der Zukunft eintragen"
    '
    'lblHead2
    '
    Me.lblHead2.AutoSize = True
    Me.lblHead2.Location = New System.Drawing.Point(10, 28)
    Me.lblHead2.Name = "lblHead2"
    Me.lblHead2.Size = New System.Drawing.Size(363, 13)
    Me.lblHead2.TabIndex = 1
    Me.lblHead2.Text = "Bitte wählen Sie aus, ob der Patient in alle zukünftigen Termine eingetragen"
    '
    'lblHead1
    '
    Me.lblHead1.AutoSize = True
    Me.lblHead1.Location = New System.Drawing.Point(10, 10)
    Me.lblHead1.Name = "lblHead1"
    Me.lblHead1.Size = New System.Drawing.Size(227, 13)
    Me.lblHead1.TabIndex = 0
    Me.lblHead1.Text = "Es sind bereits Termine für die Gruppe geplant."
    '
    'panTop
    '
    Me.panTop.Controls.Add(Me.panRight)
    Me.panTop.Controls.Add(Me.panLeft)
    Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panTop.Location = New System.Drawing.Point(0, 90)
    Me.panTop.Name = "panTop"
    Me.panTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 36)
    Me.panTop.Size = New System.Drawing.Size(410, 142)
    Me.panTop.TabIndex = 1
    Me.panTop.ValidateName = "Top"
    '
    'panRight
    '
    Me.panRight.Controls.Add(Me.chkAnzahlUnbegrenzt)
    Me.panRight.Controls.Add(Me.numAnzahl)
    Me.panRight.Controls.Add(Me.calEnde)
    Me.panRight.Controls.Add(Me.calBeginn)
    Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panRight.Location = New System.Drawing.Point(120, 0)
    Me.panRight.Name = "panRight"
    Me.panRight.Size = New System.Drawing.Size(290, 106)
    Me.panRight.TabIndex = 1
    Me.panRight.ValidateName = "Right"
    '
    'chkAnzahlUnbegrenzt
    '
    Me.chkAnzahlUnbegrenzt.Location = New System.Drawing.Point(82, 68)
    Me.chkAnzahlUnbegrenzt.Name = "chkAnzahlUnbegrenzt"
    Me.chkAnzahlUnbegrenzt.Size = New System.Drawing.Size(86, 16)
    Me.chkAnzahlUnbegrenzt.TabIndex = 4
    Me.chkAnzahlUnbegrenzt.Text = "unbegrenzt"
    '
    'numAnzahl
    '
    Me.numAnzahl.AutoScrollMargin = New System.Drawing.Size(0, 0)
    Me.numAnzahl.AutoScrollMinSize = New System.Drawing.Size(0, 0)
    Me.numAnzahl.Location = New System.Drawing.Point(10, 66)
    Me.numAnzahl.Maximum = 999
    Me.numAnzahl.Name = "numAnzahl"
    Me.numAnzahl.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnEmpty
    Me.numAnzahl.Size = New System.Drawing.Size(60, 20)
    Me.numAnzahl.TabIndex = 3
    Me.numAnzahl.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
    Me.numAnzahl.ValidateName = "Anzahl Termine"
    '
    'calEnde
    '
    Me.calEnde.DropDownCalendar.FirstMonth = New Date(2008, 2, 1, 0, 0, 0, 0)
    Me.calEnde.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
    Me.calEnde.DropDownCalendar.Name = ""
    Me.calEnde.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
    Me.calEnde.DropDownCalendar.TabIndex = 0
    Me.calEnde.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
    Me.calEnde.EditStyle = Janus.Windows.CalendarCombo.EditStyle.WithDropDown
    Me.calEnde.IsNullDate = True
    Me.calEnde.Location = New System.Drawing.Point(10, 36)
    Me.calEnde.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
    Me.calEnde.MaxValue = New Date(CType(0, Long))
    Me.calEnde.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
    Me.calEnde.MinValue = New Date(CType(0, Long))
    Me.calEnde.Name = "calEnde"
    Me.calEnde.Nullable = True
    Me.calEnde.NullButtonText = "Kein"
    Me.calEnde.Size = New System.Drawing.Size(100, 20)
    Me.calEnde.TabIndex = 2
    Me.calEnde.TodayButtonText = "Heute"
    Me.calEnde.ValidateName = "Datum"
    Me.calEnde.ValueFixed = False
    '
    'calBeginn
    '
    Me.calBeginn.DropDownCalendar.FirstMonth = New Date(2008, 2, 1, 0, 0, 0, 0)
    Me.calBeginn.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
    Me.calBeginn.DropDownCalendar.Name = ""
    Me.calBeginn.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
    Me.calBeginn.DropDownCalendar.TabIndex = 0
    Me.calBeginn.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
    Me.calBeginn.EditStyle = Janus.Windows.CalendarCombo.EditStyle.WithDropDown
    Me.calBeginn.IsNullDate = True
    Me.calBeginn.Location = New System.Drawing.Point(10, 6)
    Me.calBeginn.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
    Me.calBeginn.MaxValue = New Date(CType(0, Long))
    Me.calBeginn.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
    Me.calBeginn.MinValue = New Date(CType(0, Long))
    Me.calBeginn.Name = "calBeginn"
    Me.calBeginn.Nullable = True
    Me.calBeginn.NullButtonText = "Kein"
    Me.calBeginn.Size = New System.Drawing.Size(100, 20)
    Me.calBeginn.TabIndex = 1
    Me.calBeginn.TodayButtonText = "Heute"
    Me.calBeginn.ValidateName = "Datum"
    Me.calBeginn.ValueFixed = False
    '
    'panLeft
    '
    Me.panLeft.Controls.Add(Me.lblAnzahl)
    Me.panLeft.Controls.Add(Me.lblEnde)
    Me.panLeft.Controls.Add(Me.lblBeginn)
    Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
    Me.panLeft.Location = New System.Drawing.Point(0, 0)
    Me.panLeft.Name = "panLeft"
    Me.panLeft.Size = New System.Drawing.Size(120, 106)
    Me.panLeft.TabIndex = 0
    '
    'lblAnzahl
    '
    Me.lblAnzahl.Location = New System.Drawing.Point(10, 70)
    Me.lblAnzahl.Name = "lblAnzahl"
    Me.lblAnzahl.Size = New System.Drawing.Size(100, 13)
    Me.lblAnzahl.TabIndex = 2
    Me.lblAnzahl.Text = "Anzahl Termine"
    '
    'lblEnde
    '
    Me.lblEnde.Location = New System.Drawing.Point(10, 40)
    Me.lblEnde.Name = "lblEnde"
    Me.lblEnde.Size = New System.Drawing.Size(100, 13)
    Me.lblEnde.TabIndex = 1
    Me.lblEnde.Text = "Teilnahme bis"
    '
    'lblBeginn
    '
    Me.lblBeginn.Location = New System.Drawing.Point(10, 10)
    Me.lblBeginn.Name = "lblBeginn"
    Me.lblBeginn.Size = New System.Drawing.Size(100, 13)
    Me.lblBeginn.TabIndex = 0
    Me.lblBeginn.Text = "Teilnahme von"
    '
    'panBottom
    '
    Me.panBottom.Controls.Add(Me.btnCancel)
    Me.panBottom.Controls.Add(Me.btnOK)
    Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.panBottom.Location = New System.Drawing.Point(0, 196)
    Me.panBottom.Name = "panBottom"
    Me.panBottom.Size = New System.Drawing.Size(410, 36)
    Me.panBottom.TabIndex = 2
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Location = New System.Drawing.Point(208, 4)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(80, 24)
    Me.btnCancel.TabIndex = 1
    Me.btnCancel.Text = "Abbrechen"
    '
    'btnOK
    '
    Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.btnOK.Location = New System.Drawing.Point(122, 4)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(80, 24)
    Me.btnOK.TabIndex = 0
    Me.btnOK.Text = "OK"
    '
    'setGruppeAlleTermine
    '
    Me.setGruppeAlleTermine.DefaultValue = "True"
    Me.setGruppeAlleTermine.Group = "Gruppe"
    Me.setGruppeAlleTermine.SettingName = "AlleTermine"
    '
    'setGruppeAnzahlUnbegrenzt
    '
    Me.setGruppeAnzahlUnbegrenzt.DefaultValue = "True"
    Me.setGruppeAnzahlUnbegrenzt.Group = "Gruppe"
    Me.setGruppeAnzahlUnbegrenzt.SettingName = "AnzahlUnbegrenzt"
    '
    'GruppePatientDialog
    '
    Me.AcceptButton = Me.btnOK
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(410, 232)
    Me.Controls.Add(Me.panBottom)
    Me.Controls.Add(Me.panTop)
    Me.Controls.Add(Me.panHead)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(418, 270)
    Me.Name = "GruppePatientDialog"
    Me.Text = "Patient hinzufügen"
    Me.panHead.ResumeLayout(False)
    Me.panHead.PerformLayout()
    Me.panTop.ResumeLayout(False)
    Me.panRight.ResumeLayout(False)
    Me.panLeft.ResumeLayout(False)
    Me.panBottom.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
