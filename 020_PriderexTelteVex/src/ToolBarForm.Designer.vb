Partial Class ToolBarForm
    Inherits Priderex.Control.FormBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ToolBarForm))
        Me.panToolBar = New System.Windows.Forms.Panel()
        Me.barToolBar = New DotNetWidgets.DotNetToolbar()
        Me.btnInsert = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnChange = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnDocument = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnDeactivate = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnDelete = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnPrint = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnSearch = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnCard = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnLogout = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnRefresh = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.btnHelp = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.lblLocator = New DotNetWidgets.DotNetToolbarLabelItem()
        Me.txtLocator = New DotNetWidgets.DotNetToolbarTextBoxItem()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.panSyncProgressBar = New System.Windows.Forms.Panel()
        Me.barSyncProgressBar = New Priderex.Control.SyncProgressBar()
        Me.panToolBar.SuspendLayout()
        Me.panSyncProgressBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'panToolBar
        '
        Me.panToolBar.Controls.Add(Me.barToolBar)
        Me.panToolBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.panToolBar.Location = New System.Drawing.Point(0, 0)
        Me.panToolBar.Name = "panToolBar"
        Me.panToolBar.Size = New System.Drawing.Size(926, 26)
        Me.panToolBar.TabIndex = 0
        '
        'barToolBar
        '
        Me.barToolBar.Buttons.Add(Me.btnInsert)
        Me.barToolBar.Buttons.Add(Me.btnChange)
        Me.barToolBar.Buttons.Add(Me.btnDocument)
        Me.barToolBar.Buttons.Add(Me.btnDeactivate)
        Me.barToolBar.Buttons.Add(Me.btnDelete)
        Me.barToolBar.Buttons.Add(Me.btnPrint)
        Me.barToolBar.Buttons.Add(Me.btnSearch)
        Me.barToolBar.Buttons.Add(Me.btnCard)
        Me.barToolBar.Buttons.Add(Me.btnLogout)
        Me.barToolBar.Buttons.Add(Me.btnRefresh)
        Me.barToolBar.Buttons.Add(Me.btnHelp)
        Me.barToolBar.Buttons.Add(Me.lblLocator)
        Me.barToolBar.Buttons.Add(Me.txtLocator)
        Me.barToolBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.barToolBar.ImageList = Me.imlToolBar
        Me.barToolBar.Location = New System.Drawing.Point(0, 0)
        Me.barToolBar.MenuProvider = Nothing
        Me.barToolBar.Name = "barToolBar"
        Me.barToolBar.Size = New System.Drawing.Size(926, 26)
        Me.barToolBar.TabIndex = 0
        '
        'btnInsert
        '
        Me.btnInsert.Enabled = False
        Me.btnInsert.ImageIndex = 0
        Me.btnInsert.Text = "&Neu"
        Me.btnInsert.ToolTipText = "Neu"
        '
        'btnChange
        '
        Me.btnChange.Enabled = False
        Me.btnChange.ImageIndex = 1
        Me.btnChange.Text = "&Bearbeiten"
        Me.btnChange.ToolTipText = "Bearbeiten"
        '
        'btnDocument
        '
        Me.btnDocument.Enabled = False
        Me.btnDocument.ImageIndex = 7
        Me.btnDocument.Text = "Dok&umentieren"
        Me.btnDocument.ToolTipText = "Dokumentieren"
        '
        'btnDeactivate
        '
        Me.btnDeactivate.Enabled = False
        Me.btnDeactivate.ImageIndex = 10
        Me.btnDeactivate.Text = "&Deaktivieren"
        Me.btnDeactivate.ToolTipText = "Deaktivieren"
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.ImageIndex = 2
        Me.btnDelete.Text = "&Löschen"
        Me.btnDelete.ToolTipText = "Löschen"
        '
        'btnPrint
        '
        Me.btnPrint.Enabled = False
        Me.btnPrint.ImageIndex = 4
        Me.btnPrint.Text = "&Drucken"
        Me.btnPrint.ToolTipText = "Drucken"
        '
        'btnSearch
        '
        Me.btnSearch.Enabled = False
        Me.btnSearch.ImageIndex = 5
        Me.btnSearch.Text = "&Suchen"
        Me.btnSearch.ToolTipText = "Suchen"
        '
        'btnCard
        '
        Me.btnCard.ImageIndex = 9
        Me.btnCard.Text = "&Karte lesen"
        Me.btnCard.ToolTipText = "Versichertenkarte lesen"
        '
        'btnLogout
        '
        Me.btnLogout.ImageIndex = 6
        Me.btnLogout.Text = "Abmelden"
        Me.btnLogout.ToolTipText = "Abmelden"
        '
        'btnRefresh
        '
        Me.btnRefresh.Enabled = False
        Me.btnRefresh.ImageIndex = 8
        Me.btnRefresh.ToolTipText = "Kalender aktualisieren"
        '
        'btnHelp
        '
        Me.btnHelp.ImageIndex = 3
        Me.btnHelp.ToolTipText = "Hilfe"
        '
        'lblLocator
        '
        Me.lblLocator.Text = "Suchen:"
        '
        'txtLocator
        '
        Me.txtLocator.ControlWidth = 100
        Me.txtLocator.Text = ""
        Me.txtLocator.ToolTipText = "Suchen"
        Me.txtLocator.Visible = False
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "Neu.ico")
        Me.imlToolBar.Images.SetKeyName(1, "Bearbeiten.ico")
        Me.imlToolBar.Images.SetKeyName(2, "Loeschen.ico")
        Me.imlToolBar.Images.SetKeyName(3, "Frage.ico")
        Me.imlToolBar.Images.SetKeyName(4, "Drucken.ico")
        Me.imlToolBar.Images.SetKeyName(5, "Suchen.ico")
        Me.imlToolBar.Images.SetKeyName(6, "Abmelden.ico")
        Me.imlToolBar.Images.SetKeyName(7, "Dokumentieren.ico")
        Me.imlToolBar.Images.SetKeyName(8, "Aktualisieren.ico")
        Me.imlToolBar.Images.SetKeyName(9, "Versichertenkarte.ico")
        Me.imlToolBar.Images.SetKeyName(10, "Deaktivieren.ico")
        Me.imlToolBar.Images.SetKeyName(11, "Aktivieren.ico")
        '
        'panSyncProgressBar
        '
        Me.panSyncProgressBar.BackColor = System.Drawing.Color.Transparent
        Me.panSyncProgressBar.Controls.Add(Me.barSyncProgressBar)
        Me.panSyncProgressBar.Dock = System.Windows.Forms.DockStyle.Right
        Me.panSyncProgressBar.Enabled = False
        Me.panSyncProgressBar.Location = New System.Drawing.Point(923, 0)
        Me.panSyncProgressBar.Name = "panSyncProgressBar"
        Me.panSyncProgressBar.Size = New System.Drawing.Size(395, 26)
        Me.panSyncProgressBar.TabIndex = 1
        Me.panSyncProgressBar.Visible = False
        '
        'barSyncProgressBar
        '
        Me.barSyncProgressBar.BackColor = System.Drawing.Color.Transparent
        Me.barSyncProgressBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.barSyncProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.barSyncProgressBar.Name = "barSyncProgressBar"
        Me.barSyncProgressBar.Size = New System.Drawing.Size(395, 26)
        Me.barSyncProgressBar.Visible = False
        Me.barSyncProgressBar.TabIndex = 0
        '
        'ToolBarForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1318, 26)
        Me.ControlBox = False
        Me.Controls.Add(Me.panSyncProgressBar)
        Me.Controls.Add(Me.panToolBar)
        Me.Name = "ToolBarForm"
        Me.Text = ""
        Me.panToolBar.ResumeLayout(False)
        Me.panSyncProgressBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panToolBar As System.Windows.Forms.Panel
    Friend WithEvents barToolBar As DotNetWidgets.DotNetToolbar
    Friend WithEvents btnInsert As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnChange As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnDeactivate As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnDelete As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnHelp As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents lblLocator As DotNetWidgets.DotNetToolbarLabelItem
    Friend WithEvents txtLocator As DotNetWidgets.DotNetToolbarTextBoxItem
    Friend WithEvents btnPrint As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnSearch As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnLogout As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents btnDocument As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnRefresh As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents panSyncProgressBar As Panel
    Friend WithEvents barSyncProgressBar As Priderex.Control.SyncProgressBar
    Friend WithEvents btnCard As DotNetWidgets.DotNetToolbarButtonItem
End Class
