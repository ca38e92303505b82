<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GruppeGrid
    Inherits Priderex.Control.GridBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Priderex.Common.DataSetFactory.[RemoveHandler](TableName, New Priderex.Common.DataSetFactory.DataSetFactoryChangeHandler(AddressOf OnTimer))
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents grdGruppe As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dtsGruppePatient As Priderex.Common.DbDataSet
    Friend WithEvents dbpCountGruppePatientBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCountGruppePatientAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCountGruppePatientPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpCountGruppePatientGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectClosed As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectGruId As Priderex.Common.DbParameter

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(GruppeGrid))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.dbpSelectClosed = New Priderex.Common.DbParameter()
        Me.dbpSelectGruId = New Priderex.Common.DbParameter()
        Me.dbpCountGruppePatientBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCountGruppePatientAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCountGruppePatientPatId = New Priderex.Common.DbParameter()
        Me.dbpCountGruppePatientGruId = New Priderex.Common.DbParameter()
        Me.grdGruppe = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        CType(Me.grdGruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(634, 26)
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(634, 26)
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
        Me.dbpSelectDeleted.Value = "False"
        Me.dbpSelectDeleted.ValueObject = False
        '
        'dbpSelectClosed
        '
        Me.dbpSelectClosed.DbType = System.Data.DbType.[Boolean]
        Me.dbpSelectClosed.ParameterName = "@closed"
        Me.dbpSelectClosed.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectClosed.Value = "True"
        Me.dbpSelectClosed.ValueObject = True
        '
        'dbpSelectGruId
        '
        Me.dbpSelectGruId.DbType = System.Data.DbType.Int32
        Me.dbpSelectGruId.ParameterName = "@gru_id"
        Me.dbpSelectGruId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectGruId.ValueObject = resources.GetObject("dbpSelectGruId.ValueObject")
        '
        'dbpCountGruppePatientBenKurz
        '
        Me.dbpCountGruppePatientBenKurz.ParameterName = "@ben_kurz"
        Me.dbpCountGruppePatientBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpCountGruppePatientBenKurz.ValueObject = resources.GetObject("dbpCountGruppePatientBenKurz.ValueObject")
        '
        'dbpCountGruppePatientAnmZeit
        '
        Me.dbpCountGruppePatientAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCountGruppePatientAnmZeit.ParameterName = "@anm_zeit"
        Me.dbpCountGruppePatientAnmZeit.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpCountGruppePatientAnmZeit.ValueObject = resources.GetObject("dbpCountGruppePatientAnmZeit.ValueObject")
        '
        'dbpCountGruppePatientPatId
        '
        Me.dbpCountGruppePatientPatId.DbType = System.Data.DbType.Int32
        Me.dbpCountGruppePatientPatId.ParameterName = "@pat_id"
        Me.dbpCountGruppePatientPatId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpCountGruppePatientPatId.ValueObject = resources.GetObject("dbpCountGruppePatientPatId.ValueObject")
        '
        'dbpCountGruppePatientGruId
        '
        Me.dbpCountGruppePatientGruId.DbType = System.Data.DbType.Int32
        Me.dbpCountGruppePatientGruId.ParameterName = "@gru_id"
        Me.dbpCountGruppePatientGruId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpCountGruppePatientGruId.ValueObject = resources.GetObject("dbpCountGruppePatientGruId.ValueObject")
        '
        'grdGruppe
        '
        Me.grdGruppe.AcceptsEscape = False
        Me.grdGruppe.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdGruppe.AutoSizeColumns = False
        Me.grdGruppe.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spa" &
    "ltenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxI" &
    "nfo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Cal" &
    "endarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdGruppe.DataMember = "ST_GRUPPE"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""GRU_ID""><" &
    "DataMember>GRU_ID</DataMember><Key>GRU_ID</Key><Position>0</Position><Visible>F" &
    "alse</Visible></Column0><Column1 ID=""GRU_NAME""><Caption>Name</Caption><DataMem" &
    "ber>GRU_NAME</DataMember><DefaultGroupPrefix>Name:</DefaultGroupPrefix><Key>GRU_" &
    "NAME</Key><Position>1</Position><Width>300</Width></Column1><Column2 ID=""GRU_T" &
    "ERMINE""><Caption>Termine</Caption><DataMember>GRU_TERMINE</DataMember><Key>GRU_" &
    "TERMINE</Key><Position>2</Position><Width>70</Width></Column2><Column3 ID=""GRU_" &
    "MINIMUM""><Caption>Minimum</Caption><DataMember>GRU_MINIMUM</DataMember><Key>GRU" &
    "_MINIMUM</Key><Position>3</Position><Width>75</Width></Column3><Column4 ID=""GRU" &
    "_MAXIMUM""><Caption>Maximum</Caption><DataMember>GRU_MAXIMUM</DataMember><Key>GR" &
    "U_MAXIMUM</Key><Position>4</Position><Width>75</Width></Column4><Column5 ID=""GR" &
    "U_ANZAHL""><Caption>Teilnehmer</Caption><DataMember>GRU_ANZAHL</DataMember><Key>" &
    "GRU_ANZAHL</Key><Position>5</Position><Width>90</Width></Column5><Column6 ID=""G" &
    "RU_STATUS""><DataMember>GRU_STATUS</DataMember><Key>GRU_STATUS</Key><Position>6<" &
    "/Position><Visible>False</Visible></Column6></Columns><GroupCondition ID="""" /><" &
    "RowHeight>20</RowHeight><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><" &
    "ColIndex>1</ColIndex></SortKey0></SortKeys></RootTable><SearchColumnIndex>1</Sea" &
    "rchColumnIndex></GridEXLayoutData>"
        Me.grdGruppe.DesignTimeLayout = GridEXLayout1
        Me.grdGruppe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdGruppe.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdGruppe.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.grdGruppe.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdGruppe.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdGruppe.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdGruppe.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdGruppe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdGruppe.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdGruppe.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdGruppe.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.grdGruppe.IndexMember = "GRU_ID"
        Me.grdGruppe.Location = New System.Drawing.Point(0, 0)
        Me.grdGruppe.Name = "grdGruppe"
        Me.grdGruppe.RecordNavigator = True
        Me.grdGruppe.Size = New System.Drawing.Size(634, 351)
        Me.grdGruppe.TabIndex = 0
        Me.grdGruppe.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdGruppe.TextMember = "GRU_NAME"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdGruppe)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(634, 351)
        Me.panData.TabIndex = 3
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.vBoolean
        '
        'GruppeGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 377)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GruppeGrid"
        Me.Text = "Gruppe auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        CType(Me.grdGruppe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
