Partial Class AuftragTask
    Inherits Priderex.Control.GridBase

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents grdAuftrag As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents menTermin As System.Windows.Forms.MenuItem
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectClosed As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectPatId As Priderex.Common.DbParameter
    Friend WithEvents btnTermin As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents dbcDeleteAuftragLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteAuftragLeistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteAuftragLeistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteAuftragLeistungAleId As Priderex.Common.DbParameter
    Friend WithEvents setKarte As Priderex.TelteVex.Database.DbSetting

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Es kann mit dem Windows Form-Designer geändert werden.  
    'Die Bearbeitung mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AuftragTask))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.dbpSelectClosed = New Priderex.Common.DbParameter()
        Me.dbpSelectPatId = New Priderex.Common.DbParameter()
        Me.grdAuftrag = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.menTermin = New System.Windows.Forms.MenuItem()
        Me.btnTermin = New DotNetWidgets.DotNetToolbarButtonItem()
        Me.dbcDeleteAuftragLeistung = New Priderex.Common.DbCommand()
        Me.dbpDeleteAuftragLeistungBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteAuftragLeistungAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteAuftragLeistungAleId = New Priderex.Common.DbParameter()
        Me.setKarte = New Priderex.TelteVex.Database.DbSetting()
        Me.panBar.SuspendLayout()
        CType(Me.grdAuftrag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Buttons.Add(Me.btnTermin)
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(780, 26)
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menTermin})
        '
        'btnSelect
        '
        Me.btnSelect.Visible = False
        '
        'menPrint
        '
        Me.menPrint.Index = 7
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(780, 26)
        '
        'menPrintReport
        '
        Me.menPrintReport.Index = 6
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_AUFTRAG"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectClosed)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectPatId)
        Me.dbcSelect.PrimaryKey = "AUF_ID"
        Me.dbcSelect.TableName = "ST_AUFTRAG"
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
        Me.dbpSelectDeleted.DbType = System.Data.DbType.[Boolean]
        Me.dbpSelectDeleted.ParameterName = "@deleted"
        Me.dbpSelectDeleted.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectDeleted.Value = "False"
        Me.dbpSelectDeleted.ValueObject = CType(False, Object)
        '
        'dbpSelectClosed
        '
        Me.dbpSelectClosed.DbType = System.Data.DbType.[Boolean]
        Me.dbpSelectClosed.ParameterName = "@closed"
        Me.dbpSelectClosed.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectClosed.Value = "False"
        Me.dbpSelectClosed.ValueObject = CType(False, Object)
        '
        'dbpSelectPatId
        '
        Me.dbpSelectPatId.DbType = System.Data.DbType.Int32
        Me.dbpSelectPatId.ParameterName = "@pat_id"
        Me.dbpSelectPatId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectPatId.ValueObject = resources.GetObject("dbpSelectPatId.ValueObject")
        '
        'grdAuftrag
        '
        Me.grdAuftrag.AcceptsEscape = False
        Me.grdAuftrag.AllowDrag = True
        Me.grdAuftrag.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAuftrag.AutoSizeColumns = False
        Me.grdAuftrag.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spal" & _
    "tenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxIn" & _
    "fo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Cale" & _
    "ndarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdAuftrag.DataMember = "ST_AUFTRAG"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><ChildTables Collection=""true""><Table0 ID=""AUFTRAG_LEISTUNG"">" & _
    "<ColumnHeaders>False</ColumnHeaders><Columns Collection=""true"">" & _
    "<Column0 ID=""ALE_ID""><Caption>ALE_ID</Caption><DataMember>ALE_ID</DataMember><Key>ALE_ID</Key><Position>0</Position><Visible>False</Visible></Column0>" & _
    "<Column1 ID=""AUF_ID""><Caption>AUF_ID</Caption><DataMember>AUF_ID</DataMember><Key>AUF_ID</Key><Position>1</Position><Visible>False</Visible></Column1>" & _
    "<Column2 ID=""ALE_OFFEN""><Caption>Offen</Caption><DataMember>ALE_OFFEN</DataMember><Key>ALE_OFFEN</Key><Position>2</Position><Width>45</Width></Column2>" & _
    "<Column3 ID=""ALE_LEI_KURZ""><Caption>Leistung</Caption><DataMember>ALE_LEI_KURZ</DataMember><Key>ALE_LEI_KURZ</Key><Position>3</Position><Width>259</Width></Column3>" & _
    "<Column4 ID=""Vorbereitung""><Caption>Vorbereitung</Caption><DataMember>Vorbereitung</DataMember><Key>Vorbereitung</Key><Position>4</Position><Visible>False</Visible></Column4>" & _
    "<Column5 ID=""Nachbereitung""><Caption>Nachbereitung</Caption><DataMember>Nachbereitung</DataMember><Key>Nachbereitung</Key><Position>5</Position><Visible>False</Visible></Column5>" & _
    "<Column6 ID=""ALE_LGR_VARIABEL""><Caption>ALE_LGR_VARIABEL</Caption><ColumnType>CheckBox</ColumnType><DataMember>ALE_LGR_VARIABEL</DataMember><EditType>CheckBox</EditType><Key>ALE_LGR_VARIABEL</Key><Position>6</Position><Visible>False</Visible></Column6>" & _
    "</Columns><DataMember>AUFTRAG_LEISTUNG</DataMember><FormatConditions Collection=""true"">" & _
    "<Condition0 ID=""FormatCondition1""><FormatStyle><ForeColor>Silver</ForeColor></FormatStyle><Key>FormatCondition1</Key><FilterCondition><ColumnIndex>2</ColumnIndex><ConditionOperator>BeginsWith</ConditionOperator><Value1>0/</Value1></FilterCondition></Condition0>" & _
    "</FormatConditions><GroupCondition ID="""" /><Key>AUFTRAG_LEISTUNG</Key></Table0></ChildTables><Columns Collection=""true"">" & _
    "<Column0 ID=""AUF_ID""><DataMember>AUF_ID</DataMember><Key>AUF_ID</Key><Position>0</Position><Visible>False</Visible></Column0>" & _
    "<Column1 ID=""DisplayOffen""><Caption>Offen</Caption><DataMember>DisplayOffen</DataMember><Key>DisplayOffen</Key><Position>1</Position><Width>64</Width></Column1>" & _
    "<Column2 ID=""AUF_LEISTUNGEN""><Caption>Leistungen</Caption><DataMember>AUF_LEISTUNGEN</DataMember><Key>AUF_LEISTUNGEN</Key><Position>2</Position><Width>64</Width></Column2>" & _
    "<Column3 ID=""AUF_PAT_NAME""><Caption>Patient</Caption><DataMember>AUF_PAT_NAME</DataMember><Key>AUF_PAT_NAME</Key><Position>3</Position><Width>130</Width></Column3>" & _
    "<Column4 ID=""AUF_DATUM""><Caption>Datum</Caption><DataMember>AUF_DATUM</DataMember><FormatString>d</FormatString><Key>AUF_DATUM</Key><Position>4</Position><Width>66</Width></Column4>" & _
    "<Column5 ID=""IndexMember""><Caption>Nummer</Caption><DataMember>IndexMember</DataMember><Key>IndexMember</Key><Position>5</Position><Width>66</Width></Column5>" & _
    "<Column6 ID=""MAN_IK""><Caption>Mandant</Caption><DataMember>MAN_IK</DataMember><Key>MAN_IK</Key><Position>6</Position><Width>90</Width></Column6>" & _
    "<Column7 ID=""MAN_ID""><DataMember>MAN_ID</DataMember><Key>MAN_ID</Key><Position>7</Position><Visible>False</Visible></Column7>" & _
    "<Column8 ID=""AUF_STATUS""><DataMember>AUF_STATUS</DataMember><Key>AUF_STATUS</Key><Position>8</Position><Visible>False</Visible></Column8>" & _
    "<Column9 ID=""AUF_HAUSBESUCH""><DataMember>AUF_HAUSBESUCH</DataMember><Key>AUF_HAUSBESUCH</Key><Position>9</Position><Visible>False</Visible></Column9>" & _
    "<Column10 ID=""MandantName""><Caption>Mandant</Caption><DataMember>MandantName</DataMember><HideWhenGrouped>True</HideWhenGrouped><Key>MandantName</Key><Position>10</Position><Visible>False</Visible></Column10>" & _
    "</Columns><DataMember>ST_AUFTRAG</DataMember><GroupCondition ID="""" /><RepeatHeaders>False</RepeatHeaders><RowHeight>20</RowHeight><SortKeys Collection=""true"">" & _
    "<SortKey0 ID=""SortKey0""><ColIndex>10</ColIndex></SortKey0><SortKey1 ID=""SortKey1""><ColIndex>7</ColIndex></SortKey1><SortKey2 ID=""SortKey2""><ColIndex>3</ColIndex></SortKey2>" & _
    "<SortKey3 ID=""SortKey3""><ColIndex>4</ColIndex><SortOrder>Descending</SortOrder></SortKey3><SortKey4 ID=""SortKey4""><ColIndex>5</ColIndex><SortOrder>Descending</SortOrder></SortKey4>" & _
    "</SortKeys><DynamicFiltering>True</DynamicFiltering></RootTable><SearchColumnIndex>3</SearchColumnIndex></GridEXLayoutData>"
        Me.grdAuftrag.DesignTimeLayout = GridEXLayout1
        Me.grdAuftrag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAuftrag.DragDropId = "Auftrag"
        Me.grdAuftrag.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAuftrag.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.CurrentCellOrCommand
        Me.grdAuftrag.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdAuftrag.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdAuftrag.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdAuftrag.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdAuftrag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAuftrag.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdAuftrag.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAuftrag.Hierarchical = True
        Me.grdAuftrag.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.RowFind
        Me.grdAuftrag.IndexMember = "AUF_ID"
        Me.grdAuftrag.Location = New System.Drawing.Point(0, 0)
        Me.grdAuftrag.Name = "grdAuftrag"
        Me.grdAuftrag.RecordNavigator = True
        Me.grdAuftrag.Size = New System.Drawing.Size(780, 344)
        Me.grdAuftrag.TabIndex = 0
        Me.grdAuftrag.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdAuftrag.TextMember = "AUF_PAT_NAME"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdAuftrag)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(780, 344)
        Me.panData.TabIndex = 3
        '
        'menTermin
        '
        Me.menTermin.Index = 8
        Me.menTermin.Text = "&Termin suchen"
        '
        'btnTermin
        '
        Me.btnTermin.ImageIndex = 7
        Me.btnTermin.Text = "&Termin suchen"
        Me.btnTermin.ToolTipText = "Termin suchen"
        '
        'dbcDeleteAuftragLeistung
        '
        Me.dbcDeleteAuftragLeistung.CommandText = "PRC_DELETE_AUFTRAG_LEISTUNG"
        Me.dbcDeleteAuftragLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDeleteAuftragLeistung.HasResult = False
        Me.dbcDeleteAuftragLeistung.Name = "dbcDeleteAuftragLeistung"
        Me.dbcDeleteAuftragLeistung.Parameters.Add(Me.dbpDeleteAuftragLeistungBenKurz)
        Me.dbcDeleteAuftragLeistung.Parameters.Add(Me.dbpDeleteAuftragLeistungAnmZeit)
        Me.dbcDeleteAuftragLeistung.Parameters.Add(Me.dbpDeleteAuftragLeistungAleId)
        Me.dbcDeleteAuftragLeistung.PrimaryKey = "ALE_LEI_ID"
        Me.dbcDeleteAuftragLeistung.TableName = "ST_AUFTRAG_LEISTUNG"
        Me.dbcDeleteAuftragLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpDeleteAuftragLeistungBenKurz
        '
        Me.dbpDeleteAuftragLeistungBenKurz.ParameterName = "@ben_kurz"
        Me.dbpDeleteAuftragLeistungBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpDeleteAuftragLeistungBenKurz.ValueObject = resources.GetObject("dbpDeleteAuftragLeistungBenKurz.ValueObject")
        '
        'dbpDeleteAuftragLeistungAnmZeit
        '
        Me.dbpDeleteAuftragLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteAuftragLeistungAnmZeit.ParameterName = "@anm_zeit"
        Me.dbpDeleteAuftragLeistungAnmZeit.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpDeleteAuftragLeistungAnmZeit.ValueObject = resources.GetObject("dbpDeleteAuftragLeistungAnmZeit.ValueObject")
        '
        'dbpDeleteAuftragLeistungAleId
        '
        Me.dbpDeleteAuftragLeistungAleId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteAuftragLeistungAleId.ParameterName = "@ale_id"
        Me.dbpDeleteAuftragLeistungAleId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpDeleteAuftragLeistungAleId.ValueObject = resources.GetObject("dbpDeleteAuftragLeistungAleId.ValueObject")
        '
        'setKarte
        '
        Me.setKarte.DefaultValue = "False"
        Me.setKarte.Group = "Auftrag"
        Me.setKarte.SettingName = "Karte"
        '
        'AuftragTask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AuftragTask"
        Me.Text = "Aufgaben Verordnungen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdAuftrag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
