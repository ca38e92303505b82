Partial Class LeistungGrid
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LeistungGrid))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.dbcSelect = New Priderex.Common.DbCommand
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter
        Me.grdLeistung = New Priderex.Control.GridExBase
        Me.panData = New System.Windows.Forms.Panel
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting
        Me.setImport = New Priderex.TelteVex.Database.DbSetting
        Me.panBar.SuspendLayout()
        CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(802, 26)
        '
        'barCommand
        '
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(802, 26)
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_LEISTUNG"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.PrimaryKey = "LEI_ID"
        Me.dbcSelect.TableName = "ST_LEISTUNG"
        Me.dbcSelect.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSelectBenKurz
        '
        Me.dbpSelectBenKurz.ParameterName = "@ben_kurz"
        Me.dbpSelectBenKurz.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectBenKurz.ValueObject = resources.GetObject("dbpSelectBenKurz.ValueObject")
        '
        'dbpSelectAnmZeit
        '
        Me.dbpSelectAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSelectAnmZeit.ParameterName = "@anm_zeit"
        Me.dbpSelectAnmZeit.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectAnmZeit.ValueObject = resources.GetObject("dbpSelectAnmZeit.ValueObject")
        '
        'dbpSelectDeleted
        '
        Me.dbpSelectDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpSelectDeleted.ParameterName = "@deleted"
        Me.dbpSelectDeleted.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectDeleted.ValueObject = resources.GetObject("dbpSelectDeleted.ValueObject")
        '
        'grdLeistung
        '
        Me.grdLeistung.AcceptsEscape = False
        Me.grdLeistung.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdLeistung.AutoSizeColumns = False
        Me.grdLeistung.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spaltenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxInfo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</CalendarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdLeistung.DataMember = "ST_LEISTUNG"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""LEI_ID""><DataMember>LEI_ID</DataMember><Key>LEI_ID</Key><Position>0</Position><Visible>False</Visible></Column0><Column1 ID=""LEI_KURZ""><Caption>Kurzname</Caption><DataMember>LEI_KURZ</DataMember><Key>LEI_KURZ</Key><Position>1</Position></Column1><Column2 ID=""LEI_NAME""><Caption>Name</Caption><DataMember>LEI_NAME</DataMember><Key>LEI_NAME</Key><Position>2</Position><Width>200</Width></Column2><Column3 ID=""LEI_DAUER""><Caption>Dauer</Caption><DataMember>LEI_DAUER</DataMember><Key>LEI_DAUER</Key><Position>3</Position><Width>60</Width></Column3><Column4 ID=""LEI_VORBEREITUNG""><Caption>Vorbereitung</Caption><ColumnType>CheckBox</ColumnType><DataMember>LEI_VORBEREITUNG</DataMember><Key>LEI_VORBEREITUNG</Key><Position>4</Position><Width>80</Width></Column4><Column5 ID=""LEI_NACHBEREITUNG""><Caption>Nachbereitung</Caption><ColumnType>CheckBox</ColumnType><DataMember>LEI_NACHBEREITUNG</DataMember><Key>LEI_NACHBEREITUNG</Key><Position>5</Position><Width>85</Width></Column5><Column6 ID=""LEI_EINMALIG""><Caption>Einmalig</Caption><ColumnType>CheckBox</ColumnType><DataMember>LEI_EINMALIG</DataMember><Key>LEI_EINMALIG</Key><Position>6</Position><Width>60</Width></Column6><Column7 ID=""LEI_HAUSBESUCH""><Caption>Hausbesuch</Caption><ColumnType>CheckBox</ColumnType><DataMember>LEI_HAUSBESUCH</DataMember><Key>LEI_HAUSBESUCH</Key><Position>7</Position><Width>75</Width></Column7><Column8 ID=""LEI_PREIS""><Caption>Preis</Caption><DataMember>LEI_PREIS</DataMember><FormatString>#.00</FormatString><Key>LEI_PREIS</Key><Position>8</Position><Width>60</Width></Column8><Column9 ID=""LEI_INTERNET""><Caption>Internet</Caption><ColumnType>CheckBox</ColumnType><DataMember>LEI_INTERNET</DataMember><EditType>CheckBox</EditType><Key>LEI_INTERNET</Key><Position>9</Position><Width>60</Width></Column9></Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>1</ColIndex></SortKey0></SortKeys></RootTable><SearchColumnIndex>1</SearchColumnIndex></GridEXLayoutData>"
        Me.grdLeistung.DesignTimeLayout = GridEXLayout1
        Me.grdLeistung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdLeistung.EnterKeyBehavior = CType(2, Janus.Windows.GridEX.EnterKeyBehavior)
        Me.grdLeistung.FilterMode = CType(2, Janus.Windows.GridEX.FilterMode)
        Me.grdLeistung.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdLeistung.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdLeistung.FocusStyle = CType(1, Janus.Windows.GridEX.FocusStyle)
        Me.grdLeistung.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdLeistung.HideSelection = CType(2, Janus.Windows.GridEX.HideSelection)
        Me.grdLeistung.IncrementalSearchMode = CType(2, Janus.Windows.GridEX.IncrementalSearchMode)
        Me.grdLeistung.IndexMember = "LEI_ID"
        Me.grdLeistung.Location = New System.Drawing.Point(0, 0)
        Me.grdLeistung.Name = "grdLeistung"
        Me.grdLeistung.RecordNavigator = True
        Me.grdLeistung.Size = New System.Drawing.Size(802, 344)
        Me.grdLeistung.TabIndex = 0
        Me.grdLeistung.TabKeyBehavior = CType(1, Janus.Windows.GridEX.TabKeyBehavior)
        Me.grdLeistung.TextMember = "LEI_KURZ"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdLeistung)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(802, 344)
        Me.panData.TabIndex = 3
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = 1
        '
        'setImport
        '
        Me.setImport.DefaultValue = "True"
        Me.setImport.Group = "Global"
        Me.setImport.SettingName = "ImportLeistungen"
        '
        'LeistungGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 100)
        Me.Name = "LeistungGrid"
        Me.Text = "Leistung auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents grdLeistung As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    Friend WithEvents setImport As Priderex.TelteVex.Database.DbSetting
End Class
