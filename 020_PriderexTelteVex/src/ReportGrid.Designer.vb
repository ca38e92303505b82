<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportGrid
    Inherits Priderex.Control.GridBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dbcSelect As Priderex.Common.DbCommand

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents grdReport As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectBereich As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportGrid))
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.dbcSelect = New Priderex.Common.DbCommand
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter
        Me.grdReport = New Priderex.Control.GridExBase
        Me.panData = New System.Windows.Forms.Panel
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting
        Me.dbpSelectBereich = New Priderex.Common.DbParameter
        Me.panBar.SuspendLayout()
        CType(Me.grdReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(470, 26)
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
        Me.panBar.Size = New System.Drawing.Size(470, 26)
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_REPORT"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBereich)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.PrimaryKey = "REP_ID"
        Me.dbcSelect.TableName = "ST_REPORT"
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
        Me.dbpSelectDeleted.DbType = System.Data.DbType.[Boolean]
        Me.dbpSelectDeleted.ParameterName = "@deleted"
        '
        'grdReport
        '
        Me.grdReport.AcceptsEscape = False
        Me.grdReport.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdReport.AutoSizeColumns = False
        Me.grdReport.BuiltInTextsData = resources.GetString("grdReport.BuiltInTextsData")
        Me.grdReport.DataMember = "ST_REPORT"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.grdReport.DesignTimeLayout = GridEXLayout2
        Me.grdReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdReport.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.[Default]
        Me.grdReport.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdReport.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdReport.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdReport.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdReport.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdReport.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdReport.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightUnfocused
        Me.grdReport.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.OnTextBox
        Me.grdReport.IndexMember = "REP_ID"
        Me.grdReport.Location = New System.Drawing.Point(0, 0)
        Me.grdReport.Name = "grdReport"
        Me.grdReport.RecordNavigator = True
        Me.grdReport.Size = New System.Drawing.Size(470, 351)
        Me.grdReport.TabIndex = 0
        Me.grdReport.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdReport.TextMember = "REP_NAME"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdReport)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(470, 351)
        Me.panData.TabIndex = 3
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.Boolean
        '
        'dbpSelectBereich
        '
        Me.dbpSelectBereich.ParameterName = "@bereich"
        '
        'ReportGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 377)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ReportGrid"
        Me.Text = "Vorlage auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
