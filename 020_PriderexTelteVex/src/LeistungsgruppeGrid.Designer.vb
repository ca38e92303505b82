Partial Class LeistungsgruppeGrid
    Inherits Priderex.Control.GridBase

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbcSelect As Common.DbCommand
    Friend WithEvents grdLeistungsgruppe As Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Common.DbParameter
    Friend WithEvents dbpSelectDeleted As Common.DbParameter
    Friend WithEvents setShowDeleted As Database.DbSetting

    'NOTE: the following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LeistungsgruppeGrid))
        Dim LeistungsgruppeGrid_Layout_0 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.grdLeistungsgruppe = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.panBar.SuspendLayout()
        CType(Me.grdLeistungsgruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(632, 26)
        '
        'barCommand
        '
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(632, 26)
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_LEISTUNGSGRUPPE"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.PrimaryKey = "LGR_ID"
        Me.dbcSelect.TableName = "ST_LEISTUNGSGRUPPE"
        Me.dbcSelect.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'grdLeistungsgruppe
        '
        Me.grdLeistungsgruppe.AcceptsEscape = False
        Me.grdLeistungsgruppe.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdLeistungsgruppe.AutoSizeColumns = False
        Me.grdLeistungsgruppe.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spa" & _
            "ltenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxI" & _
            "nfo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Cal" & _
            "endarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdLeistungsgruppe.DataMember = "ST_LEISTUNGSGRUPPE"
        LeistungsgruppeGrid_Layout_0.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""LGR_ID""><DataMember>LGR_ID</DataMember><Key>LGR_ID</Key><Position>0</Position><Visible>False</Visible></Column0><Column1 ID=""LGR_KURZ""><Caption>Kurzname</Caption><DataMember>LGR_KURZ</DataMember><Key>LGR_KURZ</Key><Position>1</Position></Column1><Column2 ID=""LGR_NAME""><Caption>Name</Caption><DataMember>LGR_NAME</DataMember><Key>LGR_NAME</Key><Position>2</Position><Width>330</Width></Column2><Column3 ID=""LGR_VARIABEL""><Caption>Variabel</Caption><ColumnType>CheckBox</ColumnType><DataMember>LGR_VARIABEL</DataMember><EditType>CheckBox</EditType><Key>LGR_VARIABEL</Key><Position>3</Position><Width>60</Width></Column3><Column4 ID=""LGR_PREIS""><Caption>Preis</Caption><DataMember>LGR_PREIS</DataMember><FormatString>#.00</FormatString><Key>LGR_PREIS</Key><Position>4</Position><Width>60</Width></Column4><Column5 ID=""LGR_INTERNET""><Caption>Internet</Caption><ColumnType>CheckBox</ColumnType><DataMember>LGR_INTERNET</DataMember><EditType>CheckBox</EditType><Key>LGR_INTERNET</Key><Position>5</Position><Width>60</Width></Column5></Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>1</ColIndex></SortKey0></SortKeys></RootTable><SearchColumnIndex>1</SearchColumnIndex></GridEXLayoutData>"
        Me.grdLeistungsgruppe.DesignTimeLayout = LeistungsgruppeGrid_Layout_0
        Me.grdLeistungsgruppe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdLeistungsgruppe.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdLeistungsgruppe.FilterMode = Janus.Windows.GridEX.FilterMode.Manual
        Me.grdLeistungsgruppe.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdLeistungsgruppe.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdLeistungsgruppe.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdLeistungsgruppe.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdLeistungsgruppe.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdLeistungsgruppe.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.FromBeginning
        Me.grdLeistungsgruppe.IndexMember = "LGR_ID"
        Me.grdLeistungsgruppe.Location = New System.Drawing.Point(0, 0)
        Me.grdLeistungsgruppe.Name = "grdLeistungsgruppe"
        Me.grdLeistungsgruppe.RecordNavigator = True
        Me.grdLeistungsgruppe.Size = New System.Drawing.Size(632, 344)
        Me.grdLeistungsgruppe.TabIndex = 0
        Me.grdLeistungsgruppe.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdLeistungsgruppe.TextMember = "LGR_KURZ"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdLeistungsgruppe)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(632, 344)
        Me.panData.TabIndex = 3
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = 1
        '
        'LeistungsgruppeGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LeistungsgruppeGrid"
        Me.Text = "Leistungsgruppe auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdLeistungsgruppe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
