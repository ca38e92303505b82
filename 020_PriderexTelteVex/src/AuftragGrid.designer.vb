<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AuftragGrid
    Inherits Priderex.Control.GridBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents grdAuftrag As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectDeleted As Common.DbParameter
    Friend WithEvents setShowDeleted As Database.DbSetting
    Friend WithEvents dbpSelectClosed As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectPatId As Priderex.Common.DbParameter

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AuftragGrid))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.dbpSelectClosed = New Priderex.Common.DbParameter()
        Me.dbpSelectPatId = New Priderex.Common.DbParameter()
        Me.grdAuftrag = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.setKarte = New Priderex.TelteVex.Database.DbSetting()
        Me.panBar.SuspendLayout()
        CType(Me.grdAuftrag, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.dbpSelectDeleted.ValueObject = resources.GetObject("dbpSelectDeleted.ValueObject")
        '
        'dbpSelectClosed
        '
        Me.dbpSelectClosed.DbType = System.Data.DbType.[Boolean]
        Me.dbpSelectClosed.ParameterName = "@closed"
        Me.dbpSelectClosed.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectClosed.Value = "True"
        Me.dbpSelectClosed.ValueObject = CType(True, Object)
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
        Me.grdAuftrag.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAuftrag.AutoSizeColumns = False
        Me.grdAuftrag.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Sp" &
    "altenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxI" &
    "nfo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Cale" &
    "ndarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdAuftrag.DataMember = "ST_AUFTRAG"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true"">" &
    "<Column0 ID=""AUF_ID""><DataMember>AUF_ID</DataMember><Key>AUF_ID</Key><Position>0</Position><Visible>False</Visible></Column0>" &
    "<Column1 ID=""IndexMember""><Caption>Nummer</Caption><DataMember>IndexMember</DataMember><Key>IndexMember</Key><Position>1</Position><Width>80</Width></Column1>" &
    "<Column2 ID=""AUF_DATUM""><Caption>Datum</Caption><DataMember>AUF_DATUM</DataMember><FormatString>d</FormatString><Key>AUF_DATUM</Key><Position>2</Position><Width>80</Width></Column2>" &
    "<Column3 ID=""AUF_PRIVAT""><Caption>Privat</Caption><ColumnType>CheckBox</ColumnType><DataMember>AUF_PRIVAT</DataMember><Key>AUF_PRIVAT</Key><Position>3</Position><Width>40</Width></Column3>" &
    "<Column4 ID=""AUF_PAT_NAME""><Caption>Patient</Caption><DataMember>AUF_PAT_NAME</DataMember><Key>AUF_PAT_NAME</Key><Position>4</Position><Width>200</Width></Column4>" &
    "<Column5 ID=""AUF_ANZAHL""><Caption>Anzahl</Caption><DataMember>AUF_ANZAHL</DataMember><Key>AUF_ANZAHL</Key><Position>5</Position><Width>60</Width></Column5>" &
    "<Column6 ID=""AUF_OFFEN""><Caption>Offen</Caption><DataMember>AUF_OFFEN</DataMember><Key>AUF_OFFEN</Key><Position>6</Position><Width>60</Width></Column6>" &
    "<Column7 ID=""AUF_HAUSBESUCH""><Caption>Hausbesuch</Caption><ColumnType>CheckBox</ColumnType><DataMember>AUF_HAUSBESUCH</DataMember><Key>AUF_HAUSBESUCH</Key><Position>7</Position><Width>70</Width></Column7>" &
    "<Column8 ID=""AUF_LEISTUNGEN""><Caption>Leistungen</Caption><DataMember>AUF_LEISTUNGEN</DataMember><Key>AUF_LEISTUNGEN</Key><Position>8</Position></Column8>" &
    "<Column9 ID=""MAN_IK""><Caption>Mandant</Caption><DataMember>MAN_IK</DataMember><Key>MAN_IK</Key><Position>9</Position><Width>90</Width></Column9>" &
    "<Column10 ID=""MAN_ID""><DataMember>MAN_ID</DataMember><Key>MAN_ID</Key><Position>10</Position><Visible>False</Visible></Column10>" &
    "<Column11 ID=""AUF_TEXT""><Caption>Notiz</Caption><DataMember>AUF_TEXT</DataMember><Key>AUF_TEXT</Key><Position>11</Position></Column11>" &
    "<Column12 ID=""MandantName""><Caption>Mandant</Caption><DataMember>MandantName</DataMember><HideWhenGrouped>True</HideWhenGrouped><Key>MandantName</Key><Position>12</Position><Visible>False</Visible></Column12>" &
    "</Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""true"">" &
    "<SortKey0 ID=""SortKey0""><ColIndex>12</ColIndex></SortKey0>" &
    "<SortKey1 ID=""SortKey1""><ColIndex>10</ColIndex></SortKey1>" &
    "<SortKey2 ID=""SortKey2""><ColIndex>4</ColIndex></SortKey2>" &
    "<SortKey3 ID=""SortKey3""><ColIndex>2</ColIndex><SortOrder>Descending</SortOrder></SortKey3>" &
    "<SortKey4 ID=""SortKey4""><ColIndex>1</ColIndex><SortOrder>Descending</SortOrder></SortKey4>" &
    "</SortKeys></RootTable><SearchColumnIndex>4</SearchColumnIndex></GridEXLayoutData>"
        Me.grdAuftrag.DesignTimeLayout = GridEXLayout1
        Me.grdAuftrag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAuftrag.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAuftrag.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdAuftrag.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdAuftrag.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdAuftrag.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdAuftrag.FocusStyle = Janus.Windows.GridEX.FocusStyle.DottedCellBorder
        Me.grdAuftrag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAuftrag.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdAuftrag.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAuftrag.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllColumns
        Me.grdAuftrag.IndexMember = "AUF_ID"
        Me.grdAuftrag.Location = New System.Drawing.Point(0, 0)
        Me.grdAuftrag.Name = "grdAuftrag"
        Me.grdAuftrag.RecordNavigator = True
        Me.grdAuftrag.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelectionMultipleUnits
        Me.grdAuftrag.Size = New System.Drawing.Size(802, 344)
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
        Me.panData.Size = New System.Drawing.Size(802, 344)
        Me.panData.TabIndex = 3
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.SystemInt
        '
        'AuftragGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AuftragGrid"
        Me.Text = "Verordnung auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdAuftrag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)
        '
        'setKarte
        '
        Me.setKarte.DefaultValue = "False"
        Me.setKarte.Group = "Auftrag"
        Me.setKarte.SettingName = "Karte"

    End Sub

    Friend WithEvents setKarte As Priderex.TelteVex.Database.DbSetting
End Class
