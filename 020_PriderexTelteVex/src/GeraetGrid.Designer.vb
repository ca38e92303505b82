<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class GeraetGrid
  Inherits Priderex.Control.GridBase

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub
  Friend WithEvents dbcSelect As Priderex.Common.DbCommand
  Friend WithEvents grdGeraet As Priderex.Control.GridExBase
  Friend WithEvents panData As System.Windows.Forms.Panel
  Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
  Friend WithEvents setShowDeleted As TelteVex.Database.DbSetting
  Friend WithEvents dbpSelectGgrId As Common.DbParameter
  Friend WithEvents dbcGeraetegruppe As Common.DbCommand
  Friend WithEvents dbpGeraetegruppeId As Common.DbParameter
  Friend WithEvents dtsGeraetegruppe As Priderex.Common.DbDataSet

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(GeraetGrid))
    Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
    Me.dbcSelect = New Priderex.Common.DbCommand()
    Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
    Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
    Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
    Me.dbpSelectGgrId = New Priderex.Common.DbParameter()
    Me.grdGeraet = New Priderex.Control.GridExBase()
    Me.panData = New System.Windows.Forms.Panel()
    Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
    Me.dbcGeraetegruppe = New Priderex.Common.DbCommand()
    Me.dbpGeraetegruppeId = New Priderex.Common.DbParameter()
    Me.dtsGeraetegruppe = New Priderex.Common.DbDataSet()
    Me.panBar.SuspendLayout()
    CType(Me.grdGeraet, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.dbcSelect.CommandText = "PRC_FILL_GERAET"
    Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcSelect.HasResult = False
    Me.dbcSelect.Name = "dbcSelect"
    Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
    Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
    Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
    Me.dbcSelect.Parameters.Add(Me.dbpSelectGgrId)
    Me.dbcSelect.PrimaryKey = "GER_ID"
    Me.dbcSelect.TableName = "ST_GERAET"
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
    Me.dbpSelectDeleted.DbType = System.Data.DbType.[Boolean]
    Me.dbpSelectDeleted.ParameterName = "@deleted"
    Me.dbpSelectDeleted.SourceVersion = System.Data.DataRowVersion.[Default]
    Me.dbpSelectDeleted.ValueObject = resources.GetObject("dbpSelectDeleted.ValueObject")
    '
    'dbpSelectGgrId
    '
    Me.dbpSelectGgrId.DbType = System.Data.DbType.Int32
    Me.dbpSelectGgrId.ParameterName = "@ggr_id"
    Me.dbpSelectGgrId.SourceVersion = System.Data.DataRowVersion.[Default]
    Me.dbpSelectGgrId.ValueObject = resources.GetObject("dbpSelectGgrId.ValueObject")
    '
    'grdGeraet
    '
    Me.grdGeraet.AcceptsEscape = False
    Me.grdGeraet.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
    Me.grdGeraet.AutoSizeColumns = False
    Me.grdGeraet.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spalt" &
    "enüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxInfo" &
    "><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Calenda" &
    "rTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
    Me.grdGeraet.DataMember = "ST_GERAET"
    GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""GER_ID""><" &
    "DataMember>GER_ID</DataMember><Key>GER_ID</Key><Position>0</Position><Visible>Fa" &
    "lse</Visible></Column0><Column1 ID=""GER_KURZ""><Caption>Kurzname</Caption><DataM" &
    "ember>GER_KURZ</DataMember><Key>GER_KURZ</Key><Position>1</Position><Width>80</W" &
    "idth></Column1><Column2 ID=""GER_NAME""><Caption>Name</Caption><DataMember>GER_NA" &
    "ME</DataMember><DefaultGroupPrefix>Name:</DefaultGroupPrefix><Key>GER_NAME</Key>" &
    "<Position>2</Position><Width>300</Width></Column2><Column3 ID=""GER_TAKT""><Capti" &
    "on>Takt</Caption><DataMember>GER_TAKT</DataMember><Key>GER_TAKT</Key><Position>3" &
    "</Position><Width>60</Width></Column3></Columns><GroupCondition ID="""" /><RowHei" &
    "ght>20</RowHeight><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex" &
    ">1</ColIndex></SortKey0></SortKeys></RootTable><SearchColumnIndex>1</SearchColum" &
    "nIndex></GridEXLayoutData>"
    Me.grdGeraet.DesignTimeLayout = GridEXLayout1
    Me.grdGeraet.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grdGeraet.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.grdGeraet.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
    Me.grdGeraet.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
    Me.grdGeraet.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
    Me.grdGeraet.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
    Me.grdGeraet.FocusStyle = Janus.Windows.GridEX.FocusStyle.RowFull
    Me.grdGeraet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.grdGeraet.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
    Me.grdGeraet.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
    Me.grdGeraet.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
    Me.grdGeraet.IndexMember = "GER_ID"
    Me.grdGeraet.Location = New System.Drawing.Point(0, 0)
    Me.grdGeraet.Name = "grdGeraet"
    Me.grdGeraet.RecordNavigator = True
    Me.grdGeraet.Size = New System.Drawing.Size(462, 344)
    Me.grdGeraet.TabIndex = 0
    Me.grdGeraet.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
    Me.grdGeraet.TextMember = "GER_KURZ"
    '
    'panData
    '
    Me.panData.Controls.Add(Me.grdGeraet)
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
    'dbcGeraetegruppe
    '
    Me.dbcGeraetegruppe.CommandText = "select * from ST_GERAETEGRUPPE where GGR_ID = ?"
    Me.dbcGeraetegruppe.Name = "dbcGeraetegruppe"
    Me.dbcGeraetegruppe.Parameters.Add(Me.dbpGeraetegruppeId)
    Me.dbcGeraetegruppe.PrimaryKey = "GGR_ID"
    Me.dbcGeraetegruppe.TableName = "ST_GERAETEGRUPPE"
    '
    'dbpGeraetegruppeId
    '
    Me.dbpGeraetegruppeId.DbType = System.Data.DbType.Int32
    Me.dbpGeraetegruppeId.ParameterName = "@id"
    Me.dbpGeraetegruppeId.SourceVersion = System.Data.DataRowVersion.[Default]
    Me.dbpGeraetegruppeId.ValueObject = resources.GetObject("dbpGeraetegruppeId.ValueObject")
    '
    'dtsGeraetegruppe
    '
    Me.dtsGeraetegruppe.IndexValue = Nothing
    Me.dtsGeraetegruppe.Name = "dtsGeraetegruppe"
    '
    'GeraetGrid
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(462, 370)
    Me.Controls.Add(Me.panData)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "GeraetGrid"
    Me.Text = "Gerät auswählen"
    Me.Controls.SetChildIndex(Me.panBar, 0)
    Me.Controls.SetChildIndex(Me.panData, 0)
    Me.panBar.ResumeLayout(False)
    CType(Me.grdGeraet, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panData.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
