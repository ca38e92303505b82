Partial Class GridBase

    ''' <summary>
    ''' Erforderliche Designervariable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Gibt alle verwendeten Ressourcen frei.
    ''' </summary>
    ''' <param name="disposing">True, wenn verwaltete Ressourcen freigegeben werden sollen; andernfalls False.</param>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Erforderliche Methode für die Designerunterstützung. 
    ''' Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(GridBase))
        Me.imlCommand = New System.Windows.Forms.ImageList(Me.components)
        Me.panBar = New System.Windows.Forms.Panel
        Me.barCommand = New DotNetWidgets.DotNetToolbar
        Me.btnSelect = New DotNetWidgets.DotNetToolbarButtonItem
        Me.btnInsert = New DotNetWidgets.DotNetToolbarButtonItem
        Me.btnChange = New DotNetWidgets.DotNetToolbarButtonItem
        Me.btnDelete = New DotNetWidgets.DotNetToolbarButtonItem
        Me.btnPrint = New DotNetWidgets.DotNetToolbarButtonItem
        Me.btnHelp = New DotNetWidgets.DotNetToolbarButtonItem
        Me.lblSearch = New DotNetWidgets.DotNetToolbarLabelItem
        Me.txtSearch = New DotNetWidgets.DotNetToolbarTextBoxItem
        Me.menContext = New System.Windows.Forms.ContextMenu
        Me.menSelect = New System.Windows.Forms.MenuItem
        Me.menBreak1 = New System.Windows.Forms.MenuItem
        Me.menInsert = New System.Windows.Forms.MenuItem
        Me.menChange = New System.Windows.Forms.MenuItem
        Me.menDeactivate = New System.Windows.Forms.MenuItem
        Me.menDelete = New System.Windows.Forms.MenuItem
        Me.menBreak2 = New System.Windows.Forms.MenuItem
        Me.menPrint = New System.Windows.Forms.MenuItem
        Me.menPrintReport = New System.Windows.Forms.MenuItem
        Me.dbcTimer = New Priderex.Common.DbCommand
        Me.dbpTimerAnmId = New Priderex.Common.DbParameter
        Me.dbpTimerTableName = New Priderex.Common.DbParameter
        Me.dbpTimerPrefix = New Priderex.Common.DbParameter
        Me.dbpTimerTimestamp = New Priderex.Common.DbParameter
        Me.dtsTimer = New Priderex.Common.DbDataSet
        Me.panBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlCommand
        '
        Me.imlCommand.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imlCommand.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.TransparentColor = System.Drawing.Color.Transparent
        '
        'panBar
        '
        Me.panBar.Controls.Add(Me.barCommand)
        Me.panBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.panBar.Location = New System.Drawing.Point(0, 0)
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(630, 26)
        Me.panBar.TabIndex = 2
        Me.panBar.Visible = False
        '
        'barCommand
        '
        Me.barCommand.Buttons.Add(Me.btnSelect)
        Me.barCommand.Buttons.Add(Me.btnInsert)
        Me.barCommand.Buttons.Add(Me.btnChange)
        Me.barCommand.Buttons.Add(Me.btnDelete)
        Me.barCommand.Buttons.Add(Me.btnPrint)
        Me.barCommand.Buttons.Add(Me.btnHelp)
        Me.barCommand.Buttons.Add(Me.lblSearch)
        Me.barCommand.Buttons.Add(Me.txtSearch)
        Me.barCommand.ImageList = Me.imlCommand
        Me.barCommand.Location = New System.Drawing.Point(0, 0)
        Me.barCommand.MenuProvider = Nothing
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(630, 26)
        Me.barCommand.TabIndex = 0
        '
        'btnSelect
        '
        Me.btnSelect.ImageIndex = 0
        Me.btnSelect.Text = "Aus&wählen"
        Me.btnSelect.ToolTipText = "Auswählen"
        '
        'btnInsert
        '
        Me.btnInsert.ImageIndex = 1
        Me.btnInsert.Text = "&Neu"
        Me.btnInsert.ToolTipText = "Neu"
        '
        'btnChange
        '
        Me.btnChange.ImageIndex = 2
        Me.btnChange.Text = "&Bearbeiten"
        Me.btnChange.ToolTipText = "Bearbeiten"
        '
        'btnDelete
        '
        Me.btnDelete.ImageIndex = 3
        Me.btnDelete.Text = "&Löschen"
        Me.btnDelete.ToolTipText = "Löschen"
        '
        'btnPrint
        '
        Me.btnPrint.ImageIndex = 5
        Me.btnPrint.Text = "&Drucken"
        Me.btnPrint.ToolTipText = "Drucken"
        '
        'btnHelp
        '
        Me.btnHelp.ImageIndex = 4
        '
        'lblSearch
        '
        Me.lblSearch.Text = "Suchen:"
        '
        'txtSearch
        '
        Me.txtSearch.ControlWidth = 100
        Me.txtSearch.Text = ""
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menSelect, Me.menBreak1, Me.menInsert, Me.menChange, Me.menDeactivate, Me.menDelete, Me.menBreak2, Me.menPrint, Me.menPrintReport})
        '
        'menSelect
        '
        Me.menSelect.Index = 0
        Me.menSelect.Text = "Aus&wählen"
        Me.menSelect.Visible = False
        '
        'menBreak1
        '
        Me.menBreak1.Index = 1
        Me.menBreak1.Text = "-"
        Me.menBreak1.Visible = False
        '
        'menInsert
        '
        Me.menInsert.Index = 2
        Me.menInsert.Text = "&Neu"
        '
        'menChange
        '
        Me.menChange.Index = 3
        Me.menChange.Text = "&Bearbeiten"
        '
        'menDeactivate
        '
        Me.menDeactivate.Index = 4
        Me.menDeactivate.Text = "&Deaktivieren"
        Me.menDeactivate.Visible = False
        '
        'menDelete
        '
        Me.menDelete.Index = 5
        Me.menDelete.Text = "&Löschen"
        '
        'menBreak2
        '
        Me.menBreak2.Index = 6
        Me.menBreak2.Text = "-"
        '
        'menPrint
        '
        Me.menPrint.Index = 7
        Me.menPrint.Text = "&Drucken"
        '
        'menPrintReport
        '
        Me.menPrintReport.Index = 8
        Me.menPrintReport.Text = "&Vorlage drucken..."
        Me.menPrintReport.Visible = False
        '
        'dbcTimer
        '
        Me.dbcTimer.CommandText = "PRC_TIMER"
        Me.dbcTimer.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcTimer.HasResult = False
        Me.dbcTimer.Name = "dbcTimer"
        Me.dbcTimer.Parameters.Add(Me.dbpTimerAnmId)
        Me.dbcTimer.Parameters.Add(Me.dbpTimerTableName)
        Me.dbcTimer.Parameters.Add(Me.dbpTimerPrefix)
        Me.dbcTimer.Parameters.Add(Me.dbpTimerTimestamp)
        Me.dbcTimer.ShowErrors = False
        Me.dbcTimer.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTimerAnmId
        '
        Me.dbpTimerAnmId.DbType = System.Data.DbType.Int32
        Me.dbpTimerAnmId.ParameterName = "@anm_id"
        Me.dbpTimerAnmId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpTimerAnmId.ValueObject = CType(resources.GetObject("dbpTimerAnmId.ValueObject"), Object)
        '
        'dbpTimerTableName
        '
        Me.dbpTimerTableName.ParameterName = "@tablename"
        Me.dbpTimerTableName.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpTimerTableName.ValueObject = CType(resources.GetObject("dbpTimerTableName.ValueObject"), Object)
        '
        'dbpTimerPrefix
        '
        Me.dbpTimerPrefix.ParameterName = "@prefix"
        Me.dbpTimerPrefix.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpTimerPrefix.ValueObject = CType(resources.GetObject("dbpTimerPrefix.ValueObject"), Object)
        '
        'dbpTimerTimestamp
        '
        Me.dbpTimerTimestamp.DbType = System.Data.DbType.DateTime
        Me.dbpTimerTimestamp.ParameterName = "@timestamp"
        Me.dbpTimerTimestamp.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpTimerTimestamp.ValueObject = CType(resources.GetObject("dbpTimerTimestamp.ValueObject"), Object)
        '
        'dtsTimer
        '
        Me.dtsTimer.IndexValue = Nothing
        Me.dtsTimer.Name = "dtsTimer"
        '
        'GridBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 366)
        Me.Controls.Add(Me.panBar)
        Me.Name = "GridBase"
        Me.Text = "GridBase"
        Me.panBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents barCommand As DotNetWidgets.DotNetToolbar
    Public WithEvents btnSelect As DotNetWidgets.DotNetToolbarButtonItem
    Public WithEvents btnInsert As DotNetWidgets.DotNetToolbarButtonItem
    Public WithEvents btnChange As DotNetWidgets.DotNetToolbarButtonItem
    Public WithEvents btnDelete As DotNetWidgets.DotNetToolbarButtonItem
    Public WithEvents btnHelp As DotNetWidgets.DotNetToolbarButtonItem
    Public WithEvents txtSearch As DotNetWidgets.DotNetToolbarTextBoxItem
    Public WithEvents lblSearch As DotNetWidgets.DotNetToolbarLabelItem
    Public WithEvents menSelect As System.Windows.Forms.MenuItem
    Public WithEvents menInsert As System.Windows.Forms.MenuItem
    Public WithEvents menChange As System.Windows.Forms.MenuItem
    Public WithEvents menDeactivate As System.Windows.Forms.MenuItem
    Public WithEvents menDelete As System.Windows.Forms.MenuItem
    Public WithEvents imlCommand As System.Windows.Forms.ImageList
    Public WithEvents menContext As System.Windows.Forms.ContextMenu
    Public WithEvents panBar As System.Windows.Forms.Panel
    Friend WithEvents dbcTimer As Priderex.Common.DbCommand
    Friend WithEvents dbpTimerTableName As Priderex.Common.DbParameter
    Friend WithEvents dbpTimerPrefix As Priderex.Common.DbParameter
    Friend WithEvents dbpTimerTimestamp As Priderex.Common.DbParameter
    Friend WithEvents dtsTimer As Priderex.Common.DbDataSet
    Friend WithEvents dbpTimerAnmId As Priderex.Common.DbParameter
    Public WithEvents menBreak1 As System.Windows.Forms.MenuItem
    Public WithEvents menBreak2 As System.Windows.Forms.MenuItem
    Public WithEvents menPrint As System.Windows.Forms.MenuItem
    Public WithEvents menPrintReport As System.Windows.Forms.MenuItem
    Public WithEvents btnPrint As DotNetWidgets.DotNetToolbarButtonItem

End Class
