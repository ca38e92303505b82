Partial Class QualifikationGrid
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
    Friend WithEvents grdQualifikation As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectBerId As Priderex.Common.DbParameter
    Friend WithEvents dbcBerufsgruppe As Priderex.Common.DbCommand
    Friend WithEvents dbcBerufsgruppeId As Priderex.Common.DbParameter
    Friend WithEvents dtsBerufsgruppe As Priderex.Common.DbDataSet
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(QualifikationGrid))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.dbcSelect = New Priderex.Common.DbCommand
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter
        Me.dbpSelectBerId = New Priderex.Common.DbParameter
        Me.grdQualifikation = New Priderex.Control.GridExBase
        Me.panData = New System.Windows.Forms.Panel
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting
        Me.dbcBerufsgruppe = New Priderex.Common.DbCommand
        Me.dbcBerufsgruppeId = New Priderex.Common.DbParameter
        Me.dtsBerufsgruppe = New Priderex.Common.DbDataSet
        Me.panBar.SuspendLayout()
        CType(Me.grdQualifikation, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.dbcSelect.CommandText = "PRC_FILL_QUALIFIKATION"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBerId)
        Me.dbcSelect.PrimaryKey = "QUA_ID"
        Me.dbcSelect.TableName = "ST_QUALIFIKATION"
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
        'dbpSelectBerId
        '
        Me.dbpSelectBerId.DbType = System.Data.DbType.Int32
        Me.dbpSelectBerId.ParameterName = "@ber_id"
        Me.dbpSelectBerId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectBerId.ValueObject = resources.GetObject("dbpSelectBerId.ValueObject")
        '
        'grdQualifikation
        '
        Me.grdQualifikation.AcceptsEscape = False
        Me.grdQualifikation.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdQualifikation.AutoSizeColumns = False
        Me.grdQualifikation.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spal" & _
            "tenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxInf" & _
            "o><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Calend" & _
            "arTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdQualifikation.DataMember = "ST_QUALIFIKATION"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""QUA_ID""><Da" & _
            "taMember>QUA_ID</DataMember><Key>QUA_ID</Key><Position>0</Position><Visible>False" & _
            "</Visible></Column0><Column1 ID=""Berufsgruppe""><Caption>Berufsgruppe</Caption><D" & _
            "ataMember>Berufsgruppe</DataMember><Key>Berufsgruppe</Key><Position>1</Position><" & _
            "Visible>False</Visible><Width>150</Width></Column1><Column2 ID=""QUA_KURZ""><Capti" & _
            "on>Kurzname</Caption><DataMember>QUA_KURZ</DataMember><Key>QUA_KURZ</Key><Positio" & _
            "n>2</Position></Column2><Column3 ID=""QUA_NAME""><Caption>Name</Caption><DataMembe" & _
            "r>QUA_NAME</DataMember><Key>QUA_NAME</Key><Position>3</Position><Width>324</Width" & _
            "></Column3></Columns><GroupCondition ID="""" /><Groups Collection=""true""><Group0 " & _
            "ID=""Group0""><ColIndex>1</ColIndex><GroupInterval>Value</GroupInterval></Group0><" & _
            "/Groups><RowHeight>20</RowHeight><SortKeys Collection=""true""><SortKey0 ID=""SortK" & _
            "ey0""><ColIndex>2</ColIndex></SortKey0></SortKeys></RootTable><SearchColumnIndex>" & _
            "2</SearchColumnIndex></GridEXLayoutData>"
        Me.grdQualifikation.DesignTimeLayout = GridEXLayout1
        Me.grdQualifikation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdQualifikation.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.Default
        Me.grdQualifikation.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdQualifikation.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdQualifikation.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdQualifikation.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdQualifikation.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdQualifikation.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdQualifikation.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWithPattern
        Me.grdQualifikation.IndexMember = "QUA_ID"
        Me.grdQualifikation.Location = New System.Drawing.Point(0, 0)
        Me.grdQualifikation.Name = "grdQualifikation"
        Me.grdQualifikation.RecordNavigator = True
        Me.grdQualifikation.Size = New System.Drawing.Size(462, 344)
        Me.grdQualifikation.TabIndex = 0
        Me.grdQualifikation.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        Me.grdQualifikation.TextMember = "QUA_KURZ"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdQualifikation)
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
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.User
        '
        'dbcBerufsgruppe
        '
        Me.dbcBerufsgruppe.CommandText = "select * from ST_BERUFSGRUPPE where BER_ID = ?"
        Me.dbcBerufsgruppe.Name = "dbcBerufsgruppe"
        Me.dbcBerufsgruppe.Parameters.Add(Me.dbcBerufsgruppeId)
        Me.dbcBerufsgruppe.PrimaryKey = "BER_ID"
        Me.dbcBerufsgruppe.TableName = "ST_BERUFSGRUPPE"
        '
        'dbcBerufsgruppeId
        '
        Me.dbcBerufsgruppeId.DbType = System.Data.DbType.Int32
        Me.dbcBerufsgruppeId.ParameterName = "@id"
        Me.dbcBerufsgruppeId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbcBerufsgruppeId.ValueObject = resources.GetObject("dbcBerufsgruppeId.ValueObject")
        '
        'dtsBerufsgruppe
        '
        Me.dtsBerufsgruppe.IndexValue = Nothing
        Me.dtsBerufsgruppe.Name = "dtsBerufsgruppe"
        '
        'QualifikationGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(462, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "QualifikationGrid"
        Me.Text = "Qualifikation auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdQualifikation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
