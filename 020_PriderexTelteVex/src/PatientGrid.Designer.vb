<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PatientGrid
    Inherits Control.GridBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Priderex.Common.DataSetFactory.[RemoveHandler](TableName, New Priderex.Common.DataSetFactory.DataSetFactoryChangeHandler(AddressOf OnTimer))
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents dbcSelect As Common.DbCommand
    Friend WithEvents grdPatient As Control.GridExBase
    Friend WithEvents panData As Panel
    Friend WithEvents dbpSelectBenKurz As Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Common.DbParameter
    Friend WithEvents dbpSelectDeleted As Common.DbParameter
    Friend WithEvents setShowDeleted As Database.DbSetting
    Friend WithEvents dbcGruppe As Common.DbCommand
    Friend WithEvents dbpGruppeId As Common.DbParameter
    Friend WithEvents dtsGruppe As Common.DbDataSet
    Friend WithEvents dbpSelectGruId As Common.DbParameter
    Friend WithEvents dbpSelectUnique As Common.DbParameter
    Friend WithEvents setPatientTimer As Database.DbSetting
    Friend WithEvents dbpSelectMandanten As Common.DbParameter
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PatientGrid))
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.dbpSelectUnique = New Priderex.Common.DbParameter()
        Me.dbpSelectGruId = New Priderex.Common.DbParameter()
        Me.grdPatient = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcGruppe = New Priderex.Common.DbCommand()
        Me.dbpGruppeId = New Priderex.Common.DbParameter()
        Me.dtsGruppe = New Priderex.Common.DbDataSet()
        Me.setPatientTimer = New Priderex.TelteVex.Database.DbSetting()
        Me.dbpSelectMandanten = New Priderex.Common.DbParameter()
        CType(Me.grdPatient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(692, 26)
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(692, 26)
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_PATIENT"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectUnique)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectGruId)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectMandanten)
        Me.dbcSelect.PrimaryKey = "PAT_ID;MAN_IK"
        Me.dbcSelect.TableName = "ST_PATIENT"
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
        Me.dbpSelectAnmZeit.DbType = System.Data.DbType.[DateTime]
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
        'dbpSelectUnique
        '
        Me.dbpSelectUnique.DbType = System.Data.DbType.[Boolean]
        Me.dbpSelectUnique.ParameterName = "@unique"
        Me.dbpSelectUnique.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectUnique.Value = "False"
        Me.dbpSelectUnique.ValueObject = CType(False, Object)
        '
        'dbpSelectGruId
        '
        Me.dbpSelectGruId.DbType = System.Data.DbType.Int32
        Me.dbpSelectGruId.ParameterName = "@gru_id"
        Me.dbpSelectGruId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectGruId.ValueObject = resources.GetObject("dbpSelectGruId.ValueObject")
        '
        'grdPatient
        '
        Me.grdPatient.AcceptsEscape = False
        Me.grdPatient.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdPatient.AutoSizeColumns = False
        Me.grdPatient.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spa" & _
    "ltenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxIn" & _
    "fo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Calen" & _
    "darTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdPatient.DataMember = "ST_PATIENT"
        GridEXLayout2.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true"">" & _
    "<Column0 ID=""PAT_ID""><DataMember>PAT_ID</DataMember><Key>PAT_ID</Key><Position>0</Position><Visible>False</Visible></Column0>" & _
    "<Column1 ID=""IndexMember""><Caption>Nummer</Caption><DataMember>IndexMember</DataMember><Key>IndexMember</Key><Position>1</Position><Width>80</Width></Column1>" & _
    "<Column2 ID=""PAT_NACHNAME""><Caption>Nachname</Caption><DataMember>PAT_NACHNAME</DataMember><DefaultGroupPrefix>Name:</DefaultGroupPrefix><Key>PAT_NACHNAME</Key><Position>2</Position><Width>200</Width></Column2>" & _
    "<Column3 ID=""PAT_VORNAME""><Caption>Vorname</Caption><DataMember>PAT_VORNAME</DataMember><Key>PAT_VORNAME</Key><Position>3</Position></Column3>" & _
    "<Column4 ID=""PAT_GEBURTSDATUM""><Caption>Geburtsdatum</Caption><DataMember>PAT_GEBURTSDATUM</DataMember><FormatString>d</FormatString><Key>PAT_GEBURTSDATUM</Key><Position>4</Position></Column4>" & _
    "<Column5 ID=""PAT_KAT_NAME""><Caption>Kategorie</Caption><ColumnType>Image</ColumnType><DataMember>PAT_KAT_NAME</DataMember><GroupEmptyString>keine</GroupEmptyString><Key>PAT_KAT_NAME</Key><Position>5</Position><Visible>False</Visible><Width>16</Width></Column5>" & _
    "<Column6 ID=""PAT_TELEFON""><Caption>Telefon</Caption><DataMember>PAT_TELEFON</DataMember><Key>PAT_TELEFON</Key><Position>6</Position></Column6>" & _
    "<Column7 ID=""MAN_IK""><Caption>Mandant</Caption><DataMember>MAN_IK</DataMember><Key>MAN_IK</Key><Position>7</Position><Width>90</Width></Column7>" & _
    "<Column8 ID=""MAN_ID""><DataMember>MAN_ID</DataMember><Key>MAN_ID</Key><Position>8</Position><Visible>False</Visible></Column8>" & _
    "<Column9 ID=""PAT_KAT_ID""><Caption>PAT_KAT_ID</Caption><DataMember>PAT_KAT_ID</DataMember><Key>PAT_KAT_ID</Key><Position>9</Position><Visible>False</Visible></Column9>" & _
    "<Column10 ID=""PAT_TEXT""><Caption>Text</Caption><DataMember>PAT_TEXT</DataMember><Key>PAT_TEXT</Key><Position>10</Position><Width>200</Width></Column10>" & _
    "<Column11 ID=""MandantName""><Caption>Mandant</Caption><DataMember>MandantName</DataMember><HideWhenGrouped>True</HideWhenGrouped><Key>MandantName</Key><Position>11</Position><Visible>False</Visible></Column11>" & _
    "<Column12 ID=""PAT_STATUS""><Caption>Status</Caption><DataMember>PAT_STATUS</DataMember><Key>PAT_STATUS</Key><Position>12</Position><Visible>False</Visible></Column12>" & _
    "</Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""true"">" & _
    "<SortKey0 ID=""SortKey0""><ColIndex>2</ColIndex></SortKey0><SortKey1 ID=""SortKey1""><ColIndex>3</ColIndex></SortKey1><SortKey2 ID=""SortKey2""><ColIndex>1</ColIndex></SortKey2>" & _
    "</SortKeys></RootTable><SearchColumnIndex>2</SearchColumnIndex></GridEXLayoutData>"
        Me.grdPatient.DesignTimeLayout = GridEXLayout2
        Me.grdPatient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPatient.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdPatient.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdPatient.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdPatient.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdPatient.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdPatient.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdPatient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdPatient.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdPatient.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdPatient.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.grdPatient.IndexMember = "PAT_ID;MAN_IK"
        Me.grdPatient.Location = New System.Drawing.Point(0, 0)
        Me.grdPatient.Name = "grdPatient"
        Me.grdPatient.RecordNavigator = True
        Me.grdPatient.SelectedFormatStyle.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.Transparent
        Me.grdPatient.SelectedFormatStyle.ForeColorAlphaMode = Janus.Windows.GridEX.AlphaMode.Transparent
        Me.grdPatient.Size = New System.Drawing.Size(692, 351)
        Me.grdPatient.TabIndex = 0
        Me.grdPatient.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        Me.grdPatient.TextMember = "PAT_NACHNAME"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdPatient)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(692, 351)
        Me.panData.TabIndex = 3
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.User
        '
        'dbcGruppe
        '
        Me.dbcGruppe.CommandText = "select * from ST_GRUPPE where GRU_ID = ?"
        Me.dbcGruppe.Name = "dbcGruppe"
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeId)
        Me.dbcGruppe.PrimaryKey = "GRU_ID"
        Me.dbcGruppe.TableName = "ST_GRUPPE"
        Me.dbcGruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGruppeId
        '
        Me.dbpGruppeId.DbType = System.Data.DbType.Int32
        Me.dbpGruppeId.ParameterName = "@id"
        Me.dbpGruppeId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpGruppeId.ValueObject = resources.GetObject("dbpGruppeId.ValueObject")
        '
        'dtsGruppe
        '
        Me.dtsGruppe.IndexValue = Nothing
        Me.dtsGruppe.Name = "dtsGruppe"
        '
        'setPatientTimer
        '
        Me.setPatientTimer.DefaultValue = "True"
        Me.setPatientTimer.Group = "Timer"
        Me.setPatientTimer.SettingName = "Patient"
        '
        'dbpSelectMandanten
        '
        Me.dbpSelectMandanten.DbType = System.Data.DbType.[Boolean]
        Me.dbpSelectMandanten.ParameterName = "@mandanten"
        Me.dbpSelectMandanten.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectMandanten.Value = "True"
        Me.dbpSelectMandanten.ValueObject = CType(True, Object)
        '
        'PatientGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 377)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PatientGrid"
        Me.Text = "Patient auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        CType(Me.grdPatient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
