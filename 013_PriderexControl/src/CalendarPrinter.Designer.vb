Partial Class CalendarPrinter
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.DataSource = Nothing
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PD1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PPC1 As System.Windows.Forms.PrintPreviewControl
    Public WithEvents barCommand As DotNetWidgets.DotNetToolbar
    Public WithEvents btnPrint As DotNetWidgets.DotNetToolbarButtonItem
    Public WithEvents btnZoomIn As DotNetWidgets.DotNetToolbarButtonItem
    Public WithEvents btnZoomOut As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents imlCommand As System.Windows.Forms.ImageList
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents btnPageSettings As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnClose As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents cboPageLayout As DotNetWidgets.DotNetToolbarComboBoxItem
    Friend WithEvents btnPageUp As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnPageDown As DotNetWidgets.DotNetToolbarButtonItem

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CalendarPrinter))
        Me.PD1 = New System.Drawing.Printing.PrintDocument()
        Me.panTop = New System.Windows.Forms.Panel()
        Me.barCommand = New DotNetWidgets.DotNetToolbar()
        Me.btnPrint = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnZoomOut = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnZoomIn = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnPageSettings = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.cboPageLayout = New DotNetWidgets.DotNetToolbarComboBoxItem()
        Me.btnClose = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.imlCommand = New System.Windows.Forms.ImageList(Me.components)
        Me.PPC1 = New System.Windows.Forms.PrintPreviewControl()
        Me.btnPageUp = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnPageDown = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.panTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'PD1
        '
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.barCommand)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(692, 26)
        Me.panTop.TabIndex = 2
        '
        'barCommand
        '
        Me.barCommand.Buttons.Add(Me.btnPrint)
        Me.barCommand.Buttons.Add(Me.cboPageLayout)
        Me.barCommand.Buttons.Add(Me.btnZoomOut)
        Me.barCommand.Buttons.Add(Me.btnZoomIn)
        Me.barCommand.Buttons.Add(Me.btnPageUp)
        Me.barCommand.Buttons.Add(Me.btnPageDown)
        Me.barCommand.Buttons.Add(Me.btnPageSettings)
        Me.barCommand.Buttons.Add(Me.btnClose)
        Me.barCommand.ImageList = Me.imlCommand
        Me.barCommand.Location = New System.Drawing.Point(0, 0)
        Me.barCommand.MenuProvider = Nothing
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(692, 27)
        Me.barCommand.TabIndex = 0
        '
        'btnPrint
        '
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.Text = "&Drucken..."
        Me.btnPrint.ToolTipText = "Drucken"
        '
        'btnZoomOut
        '
        Me.btnZoomOut.BeginGroup = True
        Me.btnZoomOut.ImageIndex = 1
        Me.btnZoomOut.ToolTipText = "Verkleinern"
        '
        'btnZoomIn
        '
        Me.btnZoomIn.ImageIndex = 2
        Me.btnZoomIn.ToolTipText = "Vergrößern"
        '
        'btnPageSettings
        '
        Me.btnPageSettings.BeginGroup = True
        Me.btnPageSettings.ImageIndex = 5
        Me.btnPageSettings.Text = "Seite &einrichten"
        Me.btnPageSettings.ToolTipText = "Seite einrichten"
        '
        'cboPageLayout
        '
        Me.cboPageLayout.BeginGroup = True
        Me.cboPageLayout.ControlWidth = 84
        Me.cboPageLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPageLayout.Items.AddRange(New Object() {"1 x 1 Seiten", "1 x 2 Seiten", "1 x 3 Seiten", "2 x 1 Seiten", "2 x 2 Seiten", "2 x 3 Seiten"})
        Me.cboPageLayout.Text = "1 x 1 Seiten"
        Me.cboPageLayout.ToolTipText = "Seiten"
        '
        'btnClose
        '
        Me.btnClose.BeginGroup = True
        Me.btnClose.ImageIndex = 6
        Me.btnClose.Text = "&Schließen"
        Me.btnClose.ToolTipText = "Schließen"
        '
        'imlCommand
        '
        Me.imlCommand.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.TransparentColor = System.Drawing.Color.Transparent
        '
        'PPC1
        '
        Me.PPC1.AutoZoom = False
        Me.PPC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PPC1.Location = New System.Drawing.Point(0, 26)
        Me.PPC1.Name = "PPC1"
        Me.PPC1.Size = New System.Drawing.Size(692, 440)
        Me.PPC1.TabIndex = 3
        Me.PPC1.Zoom = 0.3R
        '
        'btnPageUp
        '
        Me.btnPageUp.BeginGroup = True
        Me.btnPageUp.ImageIndex = 3
        Me.btnPageUp.ToolTipText = "Vorherige Seite"
        '
        'btnPageDown
        '
        Me.btnPageDown.ImageIndex = 4
        Me.btnPageDown.ToolTipText = "Nächste Seite"
        '
        'CalendarPrinter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 466)
        Me.Controls.Add(Me.PPC1)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CalendarPrinter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Seitenansicht"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.panTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
