Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Partial Class KalenderGrid
    Inherits GridBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbcSelect As Common.DbCommand
    Friend WithEvents grdKalender As GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Common.DbParameter
    Friend WithEvents setShowDeleted As Database.DbSetting
    Friend WithEvents dbpSelectDeleted As Common.DbParameter
    Friend WithEvents dbpSelectMitId As Common.DbParameter
    Friend WithEvents dbpSelectRauId As Common.DbParameter
    Friend WithEvents dbpSelectGerId As Common.DbParameter
    Friend WithEvents dbpSelectName As Common.DbParameter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(KalenderGrid))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.dbcSelect = New Common.DbCommand
        Me.dbpSelectBenKurz = New Common.DbParameter
        Me.dbpSelectAnmZeit = New Common.DbParameter
        Me.dbpSelectDeleted = New Common.DbParameter
        Me.dbpSelectMitId = New Common.DbParameter
        Me.dbpSelectRauId = New Common.DbParameter
        Me.dbpSelectGerId = New Common.DbParameter
        Me.dbpSelectName = New Common.DbParameter
        Me.grdKalender = New Control.GridExBase
        Me.panData = New System.Windows.Forms.Panel
        Me.setShowDeleted = New Database.DbSetting
        Me.panBar.SuspendLayout()
        CType(Me.grdKalender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(462, 26)
        '
        'barCommand
        '
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(462, 26)
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_KALENDER"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectMitId)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectRauId)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectGerId)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectName)
        Me.dbcSelect.PrimaryKey = "KAL_ID"
        Me.dbcSelect.TableName = "ST_KALENDER"
        '
        'dbpSelectBenKurz
        '
        Me.dbpSelectBenKurz.ParameterName = "@ben_kurz"
        Me.dbpSelectBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectBenKurz.ValueObject = resources.GetObject("dbpSelectBenKurz.ValueObject")
        '
        'dbpSelectAnmZeit
        '
        Me.dbpSelectAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSelectAnmZeit.ParameterName = "@anm_zeit"
        Me.dbpSelectAnmZeit.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectAnmZeit.ValueObject = resources.GetObject("dbpSelectAnmZeit.ValueObject")
        '
        'dbpSelectDeleted
        '
        Me.dbpSelectDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpSelectDeleted.ParameterName = "@deleted"
        Me.dbpSelectDeleted.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectDeleted.ValueObject = resources.GetObject("dbpSelectDeleted.ValueObject")
        '
        'dbpSelectMitId
        '
        Me.dbpSelectMitId.DbType = System.Data.DbType.Int32
        Me.dbpSelectMitId.ParameterName = "@mit_id"
        Me.dbpSelectMitId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectMitId.ValueObject = resources.GetObject("dbpSelectMitId.ValueObject")
        '
        'dbpSelectRauId
        '
        Me.dbpSelectRauId.DbType = System.Data.DbType.Int32
        Me.dbpSelectRauId.ParameterName = "@rau_id"
        Me.dbpSelectRauId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectRauId.ValueObject = resources.GetObject("dbpSelectRauId.ValueObject")
        '
        'dbpSelectGerId
        '
        Me.dbpSelectGerId.DbType = System.Data.DbType.Int32
        Me.dbpSelectGerId.ParameterName = "@ger_id"
        Me.dbpSelectGerId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectGerId.ValueObject = resources.GetObject("dbpSelectGerId.ValueObject")
        '
        'dbpSelectName
        '
        Me.dbpSelectName.ParameterName = "@name"
        Me.dbpSelectName.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectName.ValueObject = resources.GetObject("dbpSelectName.ValueObject")
        '
        'grdKalender
        '
        Me.grdKalender.AcceptsEscape = False
        Me.grdKalender.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdKalender.AutoSizeColumns = False
        Me.grdKalender.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spaltenü" &
    "berschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxInfo><C" &
    "alendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</CalendarT" &
    "odayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdKalender.DataMember = "ST_KALENDER"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""KAL_ID""><DataMember>KAL_ID</DataMember><Key>KAL_ID</Key><Position>0</Position><Visible>False</Visible></Column0><Column1 ID=""KAL_NAME""><Caption>Name</Caption><DataMember>KAL_NAME</DataMember><Key>KAL_NAME</Key><Position>1</Position><Width>440</Width></Column1></Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>1</ColIndex></SortKey0></SortKeys></RootTable><SearchColumnIndex>1</SearchColumnIndex></GridEXLayoutData>"
        Me.grdKalender.DesignTimeLayout = GridEXLayout1
        Me.grdKalender.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdKalender.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCellOrNewRecord
        Me.grdKalender.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdKalender.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdKalender.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdKalender.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdKalender.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdKalender.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdKalender.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.grdKalender.IndexMember = "KAL_ID"
        Me.grdKalender.Location = New System.Drawing.Point(0, 0)
        Me.grdKalender.Name = "grdKalender"
        Me.grdKalender.RecordNavigator = True
        Me.grdKalender.Size = New System.Drawing.Size(462, 344)
        Me.grdKalender.TabIndex = 0
        Me.grdKalender.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControlOnLastCell
        Me.grdKalender.TextMember = "KAL_NAME"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdKalender)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(462, 344)
        Me.panData.TabIndex = 3
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.Bool
        '
        'KalenderGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(462, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "KalenderGrid"
        Me.Text = "Kalender auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdKalender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
