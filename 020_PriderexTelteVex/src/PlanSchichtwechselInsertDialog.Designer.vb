Partial Class PlanSchichtwechselInsertDialog
    Inherits Priderex.Control.FormBase

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblWochentag As System.Windows.Forms.Label
    Friend WithEvents cboWochentag As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents lblUhrzeit As System.Windows.Forms.Label
    Friend WithEvents calBeginn As Priderex.Control.CalendarComboBase
    Friend WithEvents dtsWochentag As Priderex.Common.DbDataSet
    Friend WithEvents lblGueltigkeit As System.Windows.Forms.Label
    Friend WithEvents calDatum As Priderex.Control.CalendarComboBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlanSchichtwechselInsertDialog))
        Me.panData = New Priderex.Control.PanelBase()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.panTop = New Priderex.Control.PanelBase()
        Me.calDatum = New Priderex.Control.CalendarComboBase()
        Me.lblGueltigkeit = New System.Windows.Forms.Label()
        Me.calBeginn = New Priderex.Control.CalendarComboBase()
        Me.lblUhrzeit = New System.Windows.Forms.Label()
        Me.cboWochentag = New Priderex.Control.DbMultiColumnCombo()
        Me.lblWochentag = New System.Windows.Forms.Label()
        Me.dtsWochentag = New Priderex.Common.DbDataSet()
        Me.panData.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.panTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.panBottom)
        Me.panData.Controls.Add(Me.panTop)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(390, 130)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 94)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(390, 36)
        Me.panBottom.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(198, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnOK.Location = New System.Drawing.Point(112, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.calDatum)
        Me.panTop.Controls.Add(Me.lblGueltigkeit)
        Me.panTop.Controls.Add(Me.calBeginn)
        Me.panTop.Controls.Add(Me.lblUhrzeit)
        Me.panTop.Controls.Add(Me.cboWochentag)
        Me.panTop.Controls.Add(Me.lblWochentag)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(390, 130)
        Me.panTop.TabIndex = 1
        Me.panTop.ValidateName = "Top"
        '
        'calDatum
        '
        Me.calDatum.BackColor = System.Drawing.SystemColors.Info
        Me.calDatum.DropDownCalendar.FirstMonth = New Date(2007, 12, 1, 0, 0, 0, 0)
        Me.calDatum.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calDatum.DropDownCalendar.Name = ""
        Me.calDatum.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calDatum.DropDownCalendar.TabIndex = 0
        Me.calDatum.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calDatum.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Standard
        Me.calDatum.IsNullDate = True
        Me.calDatum.Location = New System.Drawing.Point(130, 66)
        Me.calDatum.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.calDatum.MaxValue = New Date(CType(0, Long))
        Me.calDatum.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calDatum.MinValue = New Date(CType(0, Long))
        Me.calDatum.Name = "calDatum"
        Me.calDatum.Nullable = True
        Me.calDatum.NullButtonText = "Kein"
        Me.calDatum.Required = True
        Me.calDatum.Size = New System.Drawing.Size(100, 20)
        Me.calDatum.TabIndex = 5
        Me.calDatum.TodayButtonText = "Heute"
        Me.calDatum.ValidateName = "Datum"
        Me.calDatum.ValueFixed = False
        '
        'lblGueltigkeit
        '
        Me.lblGueltigkeit.Location = New System.Drawing.Point(10, 70)
        Me.lblGueltigkeit.Name = "lblGueltigkeit"
        Me.lblGueltigkeit.Size = New System.Drawing.Size(100, 13)
        Me.lblGueltigkeit.TabIndex = 4
        Me.lblGueltigkeit.Text = "Gültig ab"
        '
        'calBeginn
        '
        Me.calBeginn.BackColor = System.Drawing.SystemColors.Info
        Me.calBeginn.CustomFormat = "HH:mm"
        Me.calBeginn.DateFormat = Janus.Windows.CalendarCombo.DateFormat.CustomFormat
        Me.calBeginn.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calBeginn.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calBeginn.DropDownCalendar.Name = ""
        Me.calBeginn.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calBeginn.DropDownCalendar.TabIndex = 0
        Me.calBeginn.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calBeginn.IsNullDate = True
        Me.calBeginn.Location = New System.Drawing.Point(130, 36)
        Me.calBeginn.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calBeginn.MaxValue = New Date(CType(0, Long))
        Me.calBeginn.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calBeginn.MinValue = New Date(CType(0, Long))
        Me.calBeginn.Name = "calBeginn"
        Me.calBeginn.Nullable = True
        Me.calBeginn.NullButtonText = "Kein"
        Me.calBeginn.Required = True
        Me.calBeginn.ShowDropDown = False
        Me.calBeginn.ShowUpDown = True
        Me.calBeginn.Size = New System.Drawing.Size(70, 20)
        Me.calBeginn.TabIndex = 3
        Me.calBeginn.TodayButtonText = "Heute"
        Me.calBeginn.ValidateName = "Beginn"
        Me.calBeginn.ValueFixed = False
        '
        'lblUhrzeit
        '
        Me.lblUhrzeit.Location = New System.Drawing.Point(10, 40)
        Me.lblUhrzeit.Name = "lblUhrzeit"
        Me.lblUhrzeit.Size = New System.Drawing.Size(100, 13)
        Me.lblUhrzeit.TabIndex = 2
        Me.lblUhrzeit.Text = "Uhrzeit"
        '
        'cboWochentag
        '
        Me.cboWochentag.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboWochentag.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboWochentag.BackColor = System.Drawing.SystemColors.Info
        Me.cboWochentag.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        Me.cboWochentag.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboWochentag.DataMember = "WOCHENTAG"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.cboWochentag.DesignTimeLayout = GridEXLayout1
        Me.cboWochentag.DisplayMember = "NAME"
        Me.cboWochentag.DisplayMember1 = "NAME"
        Me.cboWochentag.Location = New System.Drawing.Point(130, 6)
        Me.cboWochentag.Name = "cboWochentag"
        Me.cboWochentag.Required = True
        Me.cboWochentag.SelectedItem = Nothing
        Me.cboWochentag.Size = New System.Drawing.Size(120, 21)
        Me.cboWochentag.TabIndex = 1
        Me.cboWochentag.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboWochentag.ValidateName = "Wochentag"
        Me.cboWochentag.ValueMember = "ID"
        Me.cboWochentag.ValueMember1 = "ID"
        '
        'lblWochentag
        '
        Me.lblWochentag.Location = New System.Drawing.Point(10, 10)
        Me.lblWochentag.Name = "lblWochentag"
        Me.lblWochentag.Size = New System.Drawing.Size(100, 13)
        Me.lblWochentag.TabIndex = 0
        Me.lblWochentag.Text = "Wochentag"
        '
        'dtsWochentag
        '
        Me.dtsWochentag.IndexValue = Nothing
        Me.dtsWochentag.Name = "dtsWochentag"
        '
        'PlanSchichtwechselInsertDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(390, 130)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(398, 164)
        Me.Name = "PlanSchichtwechselInsertDialog"
        Me.Text = "Schichtwechsel hinzufügen"
        Me.panData.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.panTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
