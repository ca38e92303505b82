<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PositionGrid
	Inherits Priderex.Control.GridBase

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PositionGrid))
		Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
		Me.dbcSelect = New Priderex.Common.DbCommand()
		Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
		Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
		Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
		Me.grdPosition = New Priderex.Control.GridExBase()
		Me.panData = New System.Windows.Forms.Panel()
		Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
		Me.panBar.SuspendLayout()
		CType(Me.grdPosition, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.panData.SuspendLayout()
		Me.SuspendLayout()
		'
		'barCommand
		'
		Me.barCommand.Size = New System.Drawing.Size(570, 26)
		'
		'imlCommand
		'
		Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imlCommand.Images.SetKeyName(0, "")
		Me.imlCommand.Images.SetKeyName(1, "")
		Me.imlCommand.Images.SetKeyName(2, "")
		Me.imlCommand.Images.SetKeyName(3, "")
		Me.imlCommand.Images.SetKeyName(4, "")
		Me.imlCommand.Images.SetKeyName(5, "")
		'
		'panBar
		'
		Me.panBar.Size = New System.Drawing.Size(570, 26)
		'
		'dbcSelect
		'
		Me.dbcSelect.CommandText = "PRC_FILL_POSITION"
		Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
		Me.dbcSelect.HasResult = False
		Me.dbcSelect.Name = "dbcSelect"
		Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
		Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
		Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
		Me.dbcSelect.PrimaryKey = "POS_ID"
		Me.dbcSelect.TableName = "ST_POSITION"
		Me.dbcSelect.UpdatedRowSource = System.Data.UpdateRowSource.None
		'
		'dbpSelectBenKurz
		'
		Me.dbpSelectBenKurz.ParameterName = "@ben_kurz"
		'
		'dbpSelectAnmZeit
		'
		Me.dbpSelectAnmZeit.DbType = System.Data.DbType.DateTime
		Me.dbpSelectAnmZeit.ParameterName = "@anm_zeit"
		'
		'dbpSelectDeleted
		'
		Me.dbpSelectDeleted.DbType = System.Data.DbType.Boolean
		Me.dbpSelectDeleted.ParameterName = "@deleted"
		'
		'grdPosition
		'
		Me.grdPosition.AcceptsEscape = False
		Me.grdPosition.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
		Me.grdPosition.AutoSizeColumns = False
		Me.grdPosition.BuiltInTextsData = resources.GetString("grdPosition.BuiltInTextsData")
		Me.grdPosition.CollapseCheckEnabled = False
		Me.grdPosition.DataMember = "ST_POSITION"
		GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
		Me.grdPosition.DesignTimeLayout = GridEXLayout2
		Me.grdPosition.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grdPosition.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextControlOnLastColumn
		Me.grdPosition.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
		Me.grdPosition.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
		Me.grdPosition.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.grdPosition.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
		Me.grdPosition.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
		Me.grdPosition.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
		Me.grdPosition.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
		Me.grdPosition.IndexMember = "POS_ID"
		Me.grdPosition.Location = New System.Drawing.Point(0, 0)
		Me.grdPosition.Name = "grdPosition"
		Me.grdPosition.RecordNavigator = True
		Me.grdPosition.Size = New System.Drawing.Size(570, 344)
		Me.grdPosition.TabIndex = 0
		Me.grdPosition.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCellOrControl
		Me.grdPosition.TextMember = "POS_KURZ"
		'
		'panData
		'
		Me.panData.Controls.Add(Me.grdPosition)
		Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panData.Location = New System.Drawing.Point(0, 26)
		Me.panData.Name = "panData"
		Me.panData.Size = New System.Drawing.Size(570, 344)
		Me.panData.TabIndex = 3
		'
		'setShowDeleted
		'
		Me.setShowDeleted.DefaultValue = ""
		Me.setShowDeleted.Group = "Global"
		Me.setShowDeleted.SettingName = "ShowDeleted"
		Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.BooleanSetting
		'
		'PositionGrid
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(570, 370)
		Me.Controls.Add(Me.panData)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "PositionGrid"
		Me.Text = "Position auswählen"
		Me.Controls.SetChildIndex(Me.panBar, 0)
		Me.Controls.SetChildIndex(Me.panData, 0)
		Me.panBar.ResumeLayout(False)
		CType(Me.grdPosition, System.ComponentModel.ISupportInitialize).EndInit()
		Me.panData.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
  Friend WithEvents dbcSelect As Priderex.Common.DbCommand
  Friend WithEvents grdPosition As Priderex.Control.GridExBase
  Friend WithEvents panData As System.Windows.Forms.Panel
  Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents setShowDeleted As Database.DbSetting
  Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
End Class
