Imports Priderex.Common
Imports Priderex.Control
Partial Class UrlaubsdatenDialog
    Inherits Priderex.Control.DialogBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents panUrlaubsdaten As System.Windows.Forms.Panel
    Friend WithEvents panUrlaubsdatenLeft As Priderex.Control.PanelBase
    Friend WithEvents panUrlaubsdatenRight As Priderex.Control.PanelBase
    Friend WithEvents lblUrlaubsjahr As System.Windows.Forms.Label
    Friend WithEvents numJahr As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblUrlaubstage As System.Windows.Forms.Label
    Friend WithEvents lblVerfall As System.Windows.Forms.Label
    Friend WithEvents numTage As Priderex.Control.IntegerUpDownBase
    Friend WithEvents dbcUrlaubsdaten As Priderex.Common.DbCommand
    Friend WithEvents calVerfallsdatum As Priderex.Control.CalendarComboBase
    
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UrlaubsdatenDialog))
        Me.panUrlaubsdaten = New System.Windows.Forms.Panel()
        Me.panUrlaubsdatenRight = New Priderex.Control.PanelBase()
        Me.calVerfallsdatum = New Priderex.Control.CalendarComboBase()
        Me.numTage = New Priderex.Control.IntegerUpDownBase()
        Me.numJahr = New Priderex.Control.IntegerUpDownBase()
        Me.panUrlaubsdatenLeft = New Priderex.Control.PanelBase()
        Me.lblVerfall = New System.Windows.Forms.Label()
        Me.lblUrlaubstage = New System.Windows.Forms.Label()
        Me.lblUrlaubsjahr = New System.Windows.Forms.Label()
        Me.dbcUrlaubsdaten = New Priderex.Common.DbCommand()
        Me.panUrlaubsdaten.SuspendLayout()
        Me.panUrlaubsdatenRight.SuspendLayout()
        Me.panUrlaubsdatenLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(274, 26)
        Me.barCommand.TabIndex = 0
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
        'panUrlaubsdaten
        '
        Me.panUrlaubsdaten.Controls.Add(Me.panUrlaubsdatenRight)
        Me.panUrlaubsdaten.Controls.Add(Me.panUrlaubsdatenLeft)
        Me.panUrlaubsdaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panUrlaubsdaten.Location = New System.Drawing.Point(0, 26)
        Me.panUrlaubsdaten.Name = "panUrlaubsdaten"
        Me.panUrlaubsdaten.Size = New System.Drawing.Size(274, 110)
        Me.panUrlaubsdaten.TabIndex = 0
        '
        'panUrlaubsdatenRight
        '
        Me.panUrlaubsdatenRight.Controls.Add(Me.calVerfallsdatum)
        Me.panUrlaubsdatenRight.Controls.Add(Me.numTage)
        Me.panUrlaubsdatenRight.Controls.Add(Me.numJahr)
        Me.panUrlaubsdatenRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panUrlaubsdatenRight.Location = New System.Drawing.Point(120, 0)
        Me.panUrlaubsdatenRight.Name = "panUrlaubsdatenRight"
        Me.panUrlaubsdatenRight.Size = New System.Drawing.Size(154, 110)
        Me.panUrlaubsdatenRight.TabIndex = 1
        Me.panUrlaubsdatenRight.ValidateName = "UrlaubsdatenRight"
        '
        'calVerfallsdatum
        '
        Me.calVerfallsdatum.DropDownCalendar.FirstMonth = New Date(2008, 4, 1, 0, 0, 0, 0)
        Me.calVerfallsdatum.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.calVerfallsdatum.DropDownCalendar.Name = ""
        Me.calVerfallsdatum.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calVerfallsdatum.DropDownCalendar.TabIndex = 0
        Me.calVerfallsdatum.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calVerfallsdatum.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Normal
        Me.calVerfallsdatum.IsNullDate = True
        Me.calVerfallsdatum.Location = New System.Drawing.Point(10, 66)
        Me.calVerfallsdatum.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.calVerfallsdatum.MaxValue = New Date(CType(0, Long))
        Me.calVerfallsdatum.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calVerfallsdatum.MinValue = New Date(CType(0, Long))
        Me.calVerfallsdatum.Name = "calVerfallsdatum"
        Me.calVerfallsdatum.Nullable = True
        Me.calVerfallsdatum.NullButtonText = "Kein"
        Me.calVerfallsdatum.Size = New System.Drawing.Size(100, 20)
        Me.calVerfallsdatum.TabIndex = 2
        Me.calVerfallsdatum.TodayButtonText = "Heute"
        Me.calVerfallsdatum.ValidateName = "Verfallsdatum"
        Me.calVerfallsdatum.ValueFixed = False
        '
        'numTage
        '
        Me.numTage.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numTage.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numTage.BackColor = System.Drawing.SystemColors.Info
        Me.numTage.Location = New System.Drawing.Point(10, 36)
        Me.numTage.Maximum = 365
        Me.numTage.Name = "numTage"
        Me.numTage.Required = True
        Me.numTage.Size = New System.Drawing.Size(100, 20)
        Me.numTage.TabIndex = 1
        Me.numTage.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numTage.ValidateName = "Tage"
        '
        'numJahr
        '
        Me.numJahr.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numJahr.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numJahr.BackColor = System.Drawing.SystemColors.Info
        Me.numJahr.Location = New System.Drawing.Point(10, 6)
        Me.numJahr.Maximum = 2099
        Me.numJahr.Name = "numJahr"
        Me.numJahr.Required = True
        Me.numJahr.Size = New System.Drawing.Size(100, 20)
        Me.numJahr.TabIndex = 0
        Me.numJahr.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numJahr.ValidateName = "Jahr"
        '
        'panUrlaubsdatenLeft
        '
        Me.panUrlaubsdatenLeft.Controls.Add(Me.lblVerfall)
        Me.panUrlaubsdatenLeft.Controls.Add(Me.lblUrlaubstage)
        Me.panUrlaubsdatenLeft.Controls.Add(Me.lblUrlaubsjahr)
        Me.panUrlaubsdatenLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panUrlaubsdatenLeft.Location = New System.Drawing.Point(0, 0)
        Me.panUrlaubsdatenLeft.Name = "panUrlaubsdatenLeft"
        Me.panUrlaubsdatenLeft.Size = New System.Drawing.Size(120, 110)
        Me.panUrlaubsdatenLeft.TabIndex = 0
        Me.panUrlaubsdatenLeft.ValidateName = "UrlaubsdatenLeft"
        '
        'lblVerfall
        '
        Me.lblVerfall.Location = New System.Drawing.Point(10, 70)
        Me.lblVerfall.Name = "lblVerfall"
        Me.lblVerfall.Size = New System.Drawing.Size(100, 13)
        Me.lblVerfall.TabIndex = 2
        Me.lblVerfall.Text = "Verfallsdatum"
        '
        'lblUrlaubstage
        '
        Me.lblUrlaubstage.Location = New System.Drawing.Point(10, 40)
        Me.lblUrlaubstage.Name = "lblUrlaubstage"
        Me.lblUrlaubstage.Size = New System.Drawing.Size(100, 13)
        Me.lblUrlaubstage.TabIndex = 1
        Me.lblUrlaubstage.Text = "Urlaubstage"
        '
        'lblUrlaubsjahr
        '
        Me.lblUrlaubsjahr.Location = New System.Drawing.Point(10, 10)
        Me.lblUrlaubsjahr.Name = "lblUrlaubsjahr"
        Me.lblUrlaubsjahr.Size = New System.Drawing.Size(100, 13)
        Me.lblUrlaubsjahr.TabIndex = 0
        Me.lblUrlaubsjahr.Text = "Urlaubsjahr"
        '
        'dbcUrlaubsdaten
        '
        Me.dbcUrlaubsdaten.CommandText = ""
        Me.dbcUrlaubsdaten.Name = "dbcUrlaubsdaten"
        Me.dbcUrlaubsdaten.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'UrlaubsdatenDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(274, 136)
        Me.Controls.Add(Me.panUrlaubsdaten)
        Me.Dirty = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(282, 164)
        Me.Name = "UrlaubsdatenDialog"
        Me.Text = "Urlaubsanspruch bearbeiten"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panUrlaubsdaten, 0)
        Me.panUrlaubsdaten.ResumeLayout(False)
        Me.panUrlaubsdatenRight.ResumeLayout(False)
        Me.panUrlaubsdatenLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
