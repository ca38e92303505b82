<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GeraetegruppeGrid
    Inherits Priderex.Control.GridBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
    Friend WithEvents grdGeraetegruppe As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(GeraetegruppeGrid))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.grdGeraetegruppe = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.panBar.SuspendLayout()
        CType(Me.grdGeraetegruppe, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.dbcSelect.CommandText = "PRC_FILL_GERAETEGRUPPE"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.PrimaryKey = "GGR_ID"
        Me.dbcSelect.TableName = "ST_GERAETEGRUPPE"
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
        'grdGeraetegruppe
        '
        Me.grdGeraetegruppe.AcceptsEscape = False
        Me.grdGeraetegruppe.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdGeraetegruppe.AutoSizeColumns = False
        Me.grdGeraetegruppe.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spalt" &
    "enüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxInfo" &
    "><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Calenda" &
    "rTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdGeraetegruppe.DataMember = "ST_GERAETEGRUPPE"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""GGR_ID""><Data" &
    "Member>GGR_ID</DataMember><Key>GGR_ID</Key><Position>0</Position><Visible>False</Vis" &
    "ible></Column0><Column1 ID=""GGR_KURZ""><Caption>Kurzname</Caption><DataMember>GGR_KU" &
    "RZ</DataMember><Key>GGR_KURZ</Key><Position>1</Position></Column1><Column2 ID=""GGR_" &
    "NAME""><Caption>Name</Caption><DataMember>GGR_NAME</DataMember><Key>GGR_NAME</Key><Po" &
    "sition>2</Position><Width>340</Width></Column2></Columns><GroupCondition ID="""" /><R" &
    "owHeight>20</RowHeight><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColInd" &
    "ex>1</ColIndex></SortKey0></SortKeys></RootTable><SearchColumnIndex>1</SearchColumnI" &
    "ndex></GridEXLayoutData>"
        Me.grdGeraetegruppe.DesignTimeLayout = GridEXLayout1
        Me.grdGeraetegruppe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdGeraetegruppe.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.[False]
        Me.grdGeraetegruppe.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdGeraetegruppe.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdGeraetegruppe.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdGeraetegruppe.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdGeraetegruppe.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdGeraetegruppe.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdGeraetegruppe.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.ColumnValue
        Me.grdGeraetegruppe.IndexMember = "GGR_ID"
        Me.grdGeraetegruppe.Location = New System.Drawing.Point(0, 0)
        Me.grdGeraetegruppe.Name = "grdGeraetegruppe"
        Me.grdGeraetegruppe.RecordNavigator = True
        Me.grdGeraetegruppe.Size = New System.Drawing.Size(462, 344)
        Me.grdGeraetegruppe.TabIndex = 0
        Me.grdGeraetegruppe.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdGeraetegruppe.TextMember = "GGR_KURZ"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdGeraetegruppe)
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
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.[String]
        '
        'GeraetegruppeGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(462, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GeraetegruppeGrid"
        Me.Text = "Gerätegruppe auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdGeraetegruppe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
