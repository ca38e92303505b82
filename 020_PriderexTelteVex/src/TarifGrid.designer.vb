<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TarifGrid
    Inherits Priderex.Control.GridBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents grdTarif As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectIk As Common.DbParameter

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TarifGrid))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.dbpSelectIk = New Common.DbParameter()
        Me.grdTarif = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        CType(Me.grdTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(452, 26)
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(452, 26)
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_TARIF"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectIk)
        Me.dbcSelect.PrimaryKey = "TAR_ID"
        Me.dbcSelect.TableName = "ST_TARIF"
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
        'dbpSelectIk
        '
        Me.dbpSelectIk.ParameterName = "@ik"
        Me.dbpSelectIk.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectIk.ValueObject = resources.GetObject("dbpSelectIk.ValueObject")
        '
        'grdTarif
        '
        Me.grdTarif.AcceptsEscape = False
        Me.grdTarif.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdTarif.AutoSizeColumns = False
        Me.grdTarif.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spalte" &
    "nüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxInfo" &
    "><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Calenda" &
    "rTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdTarif.DataMember = "ST_TARIF"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""TAR_ID""><D" &
    "ataMember>TAR_ID</DataMember><Key>TAR_ID</Key><Position>0</Position><Visible>Fal" &
    "se</Visible></Column0><Column1 ID=""TAR_KURZ""><Caption>Name</Caption><DataMember>" &
    "TAR_KURZ</DataMember><Key>TAR_KURZ</Key><Position>1</Position><Width>300</Width>" &
    "</Column1><Column2 ID=""TAR_PRIVAT""><Caption>Privat</Caption><ColumnType>CheckBox" &
    "</ColumnType><DataMember>TAR_PRIVAT</DataMember><Key>TAR_PRIVAT</Key><Position>2" &
    "</Position><Width>40</Width></Column2><Column3 ID=""MAN_IK""><Caption>Mandant</Cap" &
    "tion><DataMember>MAN_IK</DataMember><Key>MAN_IK</Key><Position>3</Position><Widt" &
    "h>90</Width></Column3><Column4 ID=""MAN_ID""><DataMember>MAN_ID</DataMember><Key>M" &
    "AN_ID</Key><Position>4</Position><Visible>False</Visible></Column4></Columns><Gro" &
    "upCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""true""><SortK" &
    "ey0 ID=""SortKey0""><ColIndex>4</ColIndex></SortKey0><SortKey1 ID=""SortKey1""><Col" &
    "Index>1</ColIndex></SortKey1></SortKeys></RootTable><SearchColumnIndex>1</Search" &
    "ColumnIndex></GridEXLayoutData>"
        Me.grdTarif.DesignTimeLayout = GridEXLayout1
        Me.grdTarif.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTarif.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.grdTarif.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdTarif.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdTarif.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTarif.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdTarif.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdTarif.HideSelection = Janus.Windows.GridEX.HideSelection.None
        Me.grdTarif.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.grdTarif.IndexMember = "TAR_ID"
        Me.grdTarif.Location = New System.Drawing.Point(0, 0)
        Me.grdTarif.Name = "grdTarif"
        Me.grdTarif.RecordNavigator = True
        Me.grdTarif.Size = New System.Drawing.Size(452, 344)
        Me.grdTarif.TabIndex = 0
        Me.grdTarif.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        Me.grdTarif.TextMember = "TAR_KURZ"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdTarif)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(452, 344)
        Me.panData.TabIndex = 3
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.Boolean
        '
        'TarifGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(452, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TarifGrid"
        Me.Text = "Tarif auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        CType(Me.grdTarif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
