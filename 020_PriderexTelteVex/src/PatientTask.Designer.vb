Partial Class PatientTask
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PatientTask))
        Dim grdPatient_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.dbcSelect = New Priderex.Common.DbCommand
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter
        Me.dbpSelectUnique = New Priderex.Common.DbParameter
        Me.dbpSelectMandanten = New Priderex.Common.DbParameter
        Me.grdPatient = New Priderex.Control.GridExBase
        Me.panData = New System.Windows.Forms.Panel
        Me.menTermin = New System.Windows.Forms.MenuItem
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting
        Me.btnTermin = New DotNetWidgets.DotNetToolbarButtonItem
        Me.dbcSelectUnique = New Priderex.Common.DbCommand
        Me.dbpSelectUniqueBenKurz = New Priderex.Common.DbParameter
        Me.dbpSelectUniqueAnmZeit = New Priderex.Common.DbParameter
        Me.dbpSelectUniqueDeleted = New Priderex.Common.DbParameter
        Me.dbpSelectUniqueUnique = New Priderex.Common.DbParameter
        Me.setPatientTimer = New Priderex.TelteVex.Database.DbSetting
        Me.menNext = New System.Windows.Forms.MenuItem
        Me.menLast = New System.Windows.Forms.MenuItem
        Me.menCalendar = New System.Windows.Forms.MenuItem
        Me.dbcGetTermin = New Priderex.Common.DbCommand
        Me.dbpGetTerminAnmId = New Priderex.Common.DbParameter
        Me.dbpGetTerminId = New Priderex.Common.DbParameter
        Me.dbpSelectGruId = New Priderex.Common.DbParameter
        CType(Me.grdPatient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Buttons.Add(Me.btnTermin)
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(724, 26)
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(724, 26)
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menTermin, Me.menNext, Me.menLast, Me.menCalendar})
        '
        'menPrint
        '
        Me.menPrint.Visible = False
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
        Me.dbpSelectBenKurz.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectBenKurz.ValueObject = CType(resources.GetObject("dbpSelectBenKurz.ValueObject"), Object)
        '
        'dbpSelectAnmZeit
        '
        Me.dbpSelectAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSelectAnmZeit.ParameterName = "@anm_zeit"
        Me.dbpSelectAnmZeit.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectAnmZeit.ValueObject = CType(resources.GetObject("dbpSelectAnmZeit.ValueObject"), Object)
        '
        'dbpSelectDeleted
        '
        Me.dbpSelectDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpSelectDeleted.ParameterName = "@deleted"
        Me.dbpSelectDeleted.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectDeleted.ValueObject = CType(resources.GetObject("dbpSelectDeleted.ValueObject"), Object)
        '
        'dbpSelectUnique
        '
        Me.dbpSelectUnique.DbType = System.Data.DbType.Boolean
        Me.dbpSelectUnique.ParameterName = "@unique"
        Me.dbpSelectUnique.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectUnique.Value = "False"
        Me.dbpSelectUnique.ValueObject = False
        '
        'dbpSelectMandanten
        '
        Me.dbpSelectMandanten.DbType = System.Data.DbType.Boolean
        Me.dbpSelectMandanten.ParameterName = "@mandanten"
        Me.dbpSelectMandanten.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectMandanten.Value = "True"
        Me.dbpSelectMandanten.ValueObject = True
        '
        'grdPatient
        '
        Me.grdPatient.AcceptsEscape = False
        Me.grdPatient.AllowDrag = True
        Me.grdPatient.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdPatient.AutoSizeColumns = False
        Me.grdPatient.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spaltenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxInfo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</CalendarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdPatient.DataMember = "ST_PATIENT"
        grdPatient_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""PAT_KAT_NAME""><Caption>Kategorie</Caption><ColumnType>Image</ColumnType><DataMember>PAT_KAT_NAME</DataMember><GroupEmptyString>keine</GroupEmptyString><Key>PAT_KAT_NAME</Key><Position>0</Position><Visible>False</Visible><Width>16</Width></Column0><Column1 ID=""IndexMember""><Caption>Nummer</Caption><DataMember>IndexMember</DataMember><Key>IndexMember</Key><Position>1</Position><Width>70</Width></Column1><Column2 ID=""PAT_NAME""><Caption>Name</Caption><DataMember>PAT_NAME</DataMember><Key>PAT_NAME</Key><Position>2</Position><Width>140</Width></Column2><Column3 ID=""PAT_GEBURTSDATUM""><Caption>Geburtsdatum</Caption><DataMember>PAT_GEBURTSDATUM</DataMember><DefaultGroupPrefix>Geburtsdatum:</DefaultGroupPrefix><FormatString>d</FormatString><Key>PAT_GEBURTSDATUM</Key><Position>3</Position><Width>94</Width></Column3><Column4 ID=""PAT_ID""><DataMember>PAT_ID</DataMember><Key>PAT_ID</Key><Position>4</Position><Visible>False</Visible></Column4><Column5 ID=""PAT_KAT_ID""><Caption>Kategorie</Caption><DataMember>PAT_KAT_ID</DataMember><Key>PAT_KAT_ID</Key><Position>5</Position><Visible>False</Visible></Column5><Column6 ID=""PAT_STATUS""><DataMember>PAT_STATUS</DataMember><Key>PAT_STATUS</Key><Position>6</Position><Visible>False</Visible></Column6><Column7 ID=""MAN_IK""><Caption>Mandant</Caption><DataMember>MAN_IK</DataMember><Key>MAN_IK</Key><Position>7</Position><Width>90</Width></Column7><Column8 ID=""MAN_ID""><DataMember>MAN_ID</DataMember><Key>MAN_ID</Key><Position>8</Position><Visible>False</Visible></Column8><Column9 ID=""MandantName""><Caption>Mandant</Caption><DataMember>MandantName</DataMember><HideWhenGrouped>True</HideWhenGrouped><Key>MandantName</Key><Position>9</Position><Visible>False</Visible></Column9></Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>9</ColIndex></SortKey0><SortKey1 ID=""SortKey1""><ColIndex>8</ColIndex></SortKey1><SortKey2 ID=""SortKey2""><ColIndex>2</ColIndex></SortKey2><SortKey3 ID=""SortKey3""><ColIndex>3</ColIndex><SortOrder>Descending</SortOrder></SortKey3><SortKey4 ID=""SortKey4""><ColIndex>1</ColIndex><SortOrder>Descending</SortOrder></SortKey4></SortKeys></RootTable><SearchColumnIndex>2</SearchColumnIndex></GridEXLayoutData>"
        Me.grdPatient.DesignTimeLayout = grdPatient_DesignTimeLayout
        Me.grdPatient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPatient.DragDropId = "Patient"
        Me.grdPatient.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdPatient.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.grdPatient.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdPatient.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdPatient.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdPatient.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdPatient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdPatient.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdPatient.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdPatient.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllCharacters
        Me.grdPatient.IndexMember = "PAT_ID;MAN_IK"
        Me.grdPatient.Location = New System.Drawing.Point(0, 0)
        Me.grdPatient.Name = "grdPatient"
        Me.grdPatient.RecordNavigator = True
        Me.grdPatient.Size = New System.Drawing.Size(724, 351)
        Me.grdPatient.TabIndex = 0
        Me.grdPatient.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdPatient.TextMember = "PAT_NAME"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdPatient)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(724, 351)
        Me.panData.TabIndex = 3
        '
        'menTermin
        '
        Me.menTermin.Index = 8
        Me.menTermin.Text = "&Termin suchen"
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = 1
        '
        'btnTermin
        '
        Me.btnTermin.ImageIndex = 7
        Me.btnTermin.Text = "&Termin suchen"
        Me.btnTermin.ToolTipText = "Termin suchen"
        '
        'dbcSelectUnique
        '
        Me.dbcSelectUnique.CommandText = "PRC_FILL_PATIENT"
        Me.dbcSelectUnique.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelectUnique.HasResult = False
        Me.dbcSelectUnique.Name = "dbcSelectUnique"
        Me.dbcSelectUnique.Parameters.Add(Me.dbpSelectUniqueBenKurz)
        Me.dbcSelectUnique.Parameters.Add(Me.dbpSelectUniqueAnmZeit)
        Me.dbcSelectUnique.Parameters.Add(Me.dbpSelectUniqueDeleted)
        Me.dbcSelectUnique.Parameters.Add(Me.dbpSelectUniqueUnique)
        Me.dbcSelectUnique.PrimaryKey = "PAT_ID"
        Me.dbcSelectUnique.TableName = "ST_PATIENT"
        Me.dbcSelectUnique.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSelectUniqueBenKurz
        '
        Me.dbpSelectUniqueBenKurz.ParameterName = "@ben_kurz"
        Me.dbpSelectUniqueBenKurz.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectUniqueBenKurz.ValueObject = CType(resources.GetObject("dbpSelectUniqueBenKurz.ValueObject"), Object)
        '
        'dbpSelectUniqueAnmZeit
        '
        Me.dbpSelectUniqueAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSelectUniqueAnmZeit.ParameterName = "@anm_zeit"
        Me.dbpSelectUniqueAnmZeit.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectUniqueAnmZeit.ValueObject = CType(resources.GetObject("dbpSelectUniqueAnmZeit.ValueObject"), Object)
        '
        'dbpSelectUniqueDeleted
        '
        Me.dbpSelectUniqueDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpSelectUniqueDeleted.ParameterName = "@deleted"
        Me.dbpSelectUniqueDeleted.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectUniqueDeleted.Value = "False"
        Me.dbpSelectUniqueDeleted.ValueObject = False
        '
        'dbpSelectUniqueUnique
        '
        Me.dbpSelectUniqueUnique.DbType = System.Data.DbType.Boolean
        Me.dbpSelectUniqueUnique.ParameterName = "@unique"
        Me.dbpSelectUniqueUnique.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectUniqueUnique.Value = "True"
        Me.dbpSelectUniqueUnique.ValueObject = "True"
        '
        'setPatientTimer
        '
        Me.setPatientTimer.DefaultValue = "True"
        Me.setPatientTimer.Group = "Timer"
        Me.setPatientTimer.SettingName = "Patient"
        '
        'menNext
        '
        Me.menNext.Index = 9
        Me.menNext.Text = "Nächster &Termin"
        '
        'menLast
        '
        Me.menLast.Index = 10
        Me.menLast.Text = "Let&zter Termin"
        '
        'menCalendar
        '
        Me.menCalendar.Index = 11
        Me.menCalendar.Text = "&Kalender anzeigen"
        '
        'dbcGetTermin
        '
        Me.dbcGetTermin.CommandText = "PRC_GET_TERMIN"
        Me.dbcGetTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGetTermin.HasResult = False
        Me.dbcGetTermin.Name = "dbcGetTermin"
        Me.dbcGetTermin.Parameters.Add(Me.dbpGetTerminAnmId)
        Me.dbcGetTermin.Parameters.Add(Me.dbpGetTerminId)
        Me.dbcGetTermin.PrimaryKey = "TER_ID"
        Me.dbcGetTermin.ShowErrors = False
        Me.dbcGetTermin.TableName = "ST_TERMIN"
        Me.dbcGetTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGetTerminAnmId
        '
        Me.dbpGetTerminAnmId.DbType = System.Data.DbType.Int32
        Me.dbpGetTerminAnmId.ParameterName = "@anm_id"
        Me.dbpGetTerminAnmId.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpGetTerminAnmId.ValueObject = CType(resources.GetObject("dbpGetTerminAnmId.ValueObject"), Object)
        '
        'dbpGetTerminId
        '
        Me.dbpGetTerminId.DbType = System.Data.DbType.Int32
        Me.dbpGetTerminId.ParameterName = "@id"
        Me.dbpGetTerminId.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpGetTerminId.ValueObject = CType(resources.GetObject("dbpGetTerminId.ValueObject"), Object)
        '
        'dbpSelectGruId
        '
        Me.dbpSelectGruId.DbType = System.Data.DbType.Int32
        Me.dbpSelectGruId.ParameterName = "@gru_id"
        Me.dbpSelectGruId.SourceVersion = System.Data.DataRowVersion.Default
        Me.dbpSelectGruId.ValueObject = CType(resources.GetObject("dbpSelectGruId.ValueObject"), Object)
        '
        'PatientTask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 377)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PatientTask"
        Me.Text = "Aufgaben Patienten"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        CType(Me.grdPatient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dbcSelect As Common.DbCommand
    Friend WithEvents grdPatient As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Common.DbParameter
    Friend WithEvents menTermin As System.Windows.Forms.MenuItem
    Friend WithEvents dbpSelectDeleted As Common.DbParameter
    Friend WithEvents setShowDeleted As Database.DbSetting
    Friend WithEvents btnTermin As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents dbpSelectUnique As Common.DbParameter
    Friend WithEvents dbcSelectUnique As Common.DbCommand
    Friend WithEvents dbpSelectUniqueBenKurz As Common.DbParameter
    Friend WithEvents dbpSelectUniqueAnmZeit As Common.DbParameter
    Friend WithEvents dbpSelectUniqueDeleted As Common.DbParameter
    Friend WithEvents dbpSelectUniqueUnique As Common.DbParameter
    Friend WithEvents setPatientTimer As Database.DbSetting
    Friend WithEvents menNext As System.Windows.Forms.MenuItem
    Friend WithEvents menLast As System.Windows.Forms.MenuItem
    Friend WithEvents menCalendar As System.Windows.Forms.MenuItem
    Friend WithEvents dbcGetTermin As Common.DbCommand
    Friend WithEvents dbpGetTerminAnmId As Common.DbParameter
    Friend WithEvents dbpGetTerminId As Common.DbParameter
    Friend WithEvents dbpSelectMandanten As Common.DbParameter
    Friend WithEvents dbpSelectGruId As Common.DbParameter
End Class
