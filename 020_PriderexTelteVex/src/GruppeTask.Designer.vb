<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GruppeTask
    Inherits Priderex.Control.GridBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents grdGruppe As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents menTermin As System.Windows.Forms.MenuItem
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents btnTermin As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents dbpSelectClosed As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectGruId As Priderex.Common.DbParameter

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(GruppeTask))
        Dim GridEXLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.dbpSelectClosed = New Priderex.Common.DbParameter()
        Me.dbpSelectGruId = New Priderex.Common.DbParameter()
        Me.grdGruppe = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.menTermin = New System.Windows.Forms.MenuItem()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.btnTermin = New DotNetWidgets.DotNetToolbarButtonItem()
        CType(Me.grdGruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Buttons.Add(Me.btnTermin)
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(320, 26)
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menTermin})
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(320, 26)
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_GRUPPE"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectClosed)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectGruId)
        Me.dbcSelect.PrimaryKey = "GRU_ID"
        Me.dbcSelect.TableName = "ST_GRUPPE"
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
        Me.dbpSelectClosed.Value = "False"
        Me.dbpSelectClosed.ValueObject = False
        '
        'dbpSelectGruId
        '
        Me.dbpSelectGruId.DbType = System.Data.DbType.Int32
        Me.dbpSelectGruId.ParameterName = "@gru_id"
        Me.dbpSelectGruId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectGruId.ValueObject = resources.GetObject("dbpSelectGruId.ValueObject")
        '
        'grdGruppe
        '
        Me.grdGruppe.AcceptsEscape = False
        Me.grdGruppe.AllowDrag = True
        Me.grdGruppe.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdGruppe.AutoSizeColumns = False
        Me.grdGruppe.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spal" &
    "tenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxInf" &
    "o><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Calend" &
    "arTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdGruppe.DataMember = "ST_GRUPPE"
        GridEXLayout.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""GRU_ID""><D" &
    "ataMember>GRU_ID</DataMember><Key>GRU_ID</Key><Position>0</Position><Visible>Fal" &
    "se</Visible></Column0><Column1 ID=""GRU_NAME""><Caption>Name</Caption><DataMember" &
    ">GRU_NAME</DataMember><Key>GRU_NAME</Key><Position>1</Position><Width>150</Width" &
    "></Column1><Column2 ID=""GRU_TERMINE""><Caption>Termine</Caption><DataMember>GRU" &
    "_TERMINE</DataMember><Key>GRU_TERMINE</Key><Position>2</Position><Width>70</Widt" &
    "h></Column2><Column3 ID=""GRU_ANZAHL""><Caption>Teilnehmer</Caption><DataMember>G" &
    "RU_ANZAHL</DataMember><Key>GRU_ANZAHL</Key><Position>3</Position><Width>80</Width" &
    "></Column3><Column4 ID=""GRU_STATUS""><DataMember>GRU_STATUS</DataMember><Key>GRU" &
    "_STATUS</Key><Position>4</Position><Visible>False</Visible></Column4></Columns><" &
    "GroupCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""true""><S" &
    "ortKey0 ID=""SortKey0""><ColIndex>1</ColIndex></SortKey0></SortKeys></RootTable><" &
    "SearchColumnIndex>1</SearchColumnIndex></GridEXLayoutData>"
        Me.grdGruppe.DesignTimeLayout = GridEXLayout
        Me.grdGruppe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdGruppe.DragDropId = "Gruppe"
        Me.grdGruppe.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdGruppe.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdGruppe.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdGruppe.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdGruppe.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdGruppe.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdGruppe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdGruppe.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdGruppe.GroupByBoxVisible = False
        Me.grdGruppe.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdGruppe.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.grdGruppe.IndexMember = "GRU_ID"
        Me.grdGruppe.Location = New System.Drawing.Point(0, 0)
        Me.grdGruppe.Name = "grdGruppe"
        Me.grdGruppe.RecordNavigator = True
        Me.grdGruppe.Size = New System.Drawing.Size(320, 344)
        Me.grdGruppe.TabIndex = 0
        Me.grdGruppe.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdGruppe.TextMember = "GRU_NAME"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdGruppe)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(320, 344)
        Me.panData.TabIndex = 3
        '
        'menTermin
        '
        Me.menTermin.Index = 7
        Me.menTermin.Text = "&Termin"
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.acBoolean
        '
        'btnTermin
        '
        Me.btnTermin.ImageIndex = 6
        Me.btnTermin.Text = "&Termin"
        Me.btnTermin.ToolTipText = "Neuer Termin"
        '
        'GruppeTask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GruppeTask"
        Me.Text = "Aufgaben Gruppen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        CType(Me.grdGruppe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
