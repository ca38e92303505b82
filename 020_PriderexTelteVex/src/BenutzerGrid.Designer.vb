Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.EditControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BenutzerGrid
  Inherits Control.GridBase

  'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

	Friend WithEvents dbcSelect As Priderex.Common.DbCommand
	Friend WithEvents grdBenutzer As Priderex.Control.GridExBase
	Friend WithEvents panData As System.Windows.Forms.Panel
	Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
	Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
	Friend WithEvents dboSelectBenKurz As Priderex.Common.DbParameter

  <DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BenutzerGrid))
    Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
    Me.dbcSelect = New Priderex.Common.DbCommand()
    Me.dboSelectBenKurz = New Priderex.Common.DbParameter()
    Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
    Me.grdBenutzer = New Priderex.Control.GridExBase()
    Me.panData = New System.Windows.Forms.Panel()
    Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
    Me.panBar.SuspendLayout()
    CType(Me.grdBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.panData.SuspendLayout()
    Me.SuspendLayout()
    '
    'barCommand
    '
    Me.barCommand.Size = New System.Drawing.Size(462, 26)
    '
    'imlCommand
    '
    Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.imlCommand.Images.SetKeyName(0, "Right.ico")
    Me.imlCommand.Images.SetKeyName(1, "Neu.ico")
    Me.imlCommand.Images.SetKeyName(2, "Bearbeiten.ico")
    Me.imlCommand.Images.SetKeyName(3, "Loeschen.ico")
    Me.imlCommand.Images.SetKeyName(4, "Frage.ico")
    Me.imlCommand.Images.SetKeyName(5, "Drucken.ico")
    '
    'panBar
    '
    Me.panBar.Size = New System.Drawing.Size(462, 26)
    '
    'dbcSelect
    '
    Me.dbcSelect.CommandText = "PRC_FILL_BENUTZER"
    Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcSelect.HasResult = False
    Me.dbcSelect.Name = "dbcSelect"
    Me.dbcSelect.Parameters.Add(Me.dboSelectBenKurz)
    Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
    Me.dbcSelect.PrimaryKey = "BEN_ID"
    Me.dbcSelect.TableName = "ST_BENUTZER"
    Me.dbcSelect.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dboSelectBenKurz
    '
    Me.dboSelectBenKurz.ParameterName = "@ben_kurz"
    '
    'dbpSelectDeleted
    '
    Me.dbpSelectDeleted.DbType = System.Data.DbType.Boolean
    Me.dbpSelectDeleted.ParameterName = "@deleted"
    '
    'grdBenutzer
    '
    Me.grdBenutzer.AcceptsEscape = False
    Me.grdBenutzer.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
    Me.grdBenutzer.AutoSizeColumns = False
    Me.grdBenutzer.BuiltInTextsData = resources.GetString("grdBenutzer.BuiltInTextsData")
    Me.grdBenutzer.CollapseCheckEnabled = False
    Me.grdBenutzer.DataMember = "ST_BENUTZER"
    GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
    Me.grdBenutzer.DesignTimeLayout = GridEXLayout2
    Me.grdBenutzer.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grdBenutzer.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.grdBenutzer.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ControlCurrentCell
    Me.grdBenutzer.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
    Me.grdBenutzer.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
    Me.grdBenutzer.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
    Me.grdBenutzer.FocusStyle = Janus.Windows.GridEX.FocusStyle.CellBorders
    Me.grdBenutzer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.grdBenutzer.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
    Me.grdBenutzer.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
    Me.grdBenutzer.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.All
    Me.grdBenutzer.IndexMember = "BEN_ID"
    Me.grdBenutzer.Location = New System.Drawing.Point(0, 0)
    Me.grdBenutzer.Name = "grdBenutzer"
    Me.grdBenutzer.RecordNavigator = True
    Me.grdBenutzer.Size = New System.Drawing.Size(462, 351)
    Me.grdBenutzer.TabIndex = 0
    Me.grdBenutzer.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
    Me.grdBenutzer.TextMember = "BEN_NACHNAME"
    '
    'panData
    '
    Me.panData.Controls.Add(Me.grdBenutzer)
    Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panData.Location = New System.Drawing.Point(0, 26)
    Me.panData.Name = "panData"
    Me.panData.Size = New System.Drawing.Size(462, 351)
    Me.panData.TabIndex = 3
    '
    'setShowDeleted
    '
    Me.setShowDeleted.DefaultValue = ""
    Me.setShowDeleted.Group = "Global"
    Me.setShowDeleted.SettingName = "ShowDeleted"
    Me.setShowDeleted.Type = 1
    '
    'BenutzerGrid
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(462, 377)
    Me.Controls.Add(Me.panData)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(470, 404)
    Me.Name = "BenutzerGrid"
    Me.Text = "Benutzer"
    Me.Controls.SetChildIndex(Me.panBar, 0)
    Me.Controls.SetChildIndex(Me.panData, 0)
    Me.panBar.ResumeLayout(False)
    CType(Me.grdBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panData.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
End Class
