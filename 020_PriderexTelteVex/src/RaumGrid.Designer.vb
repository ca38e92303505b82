<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RaumGrid
    Inherits Priderex.Control.GridBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Selektion der Daten für das Grid.
    ''' </summary>
    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    ''' <summary>
    ''' Grid zum Anzeigen, Suchen oder Auswählen des Datensatzes.
    ''' </summary>
    Friend WithEvents grdRaum As Priderex.Control.GridExBase
    ''' <summary>
    ''' Container-Panel für das Grid
    ''' </summary>
    Friend WithEvents panData As System.Windows.Forms.Panel
    ''' <summary>
    ''' Benutzer Kurzform
    ''' </summary>
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    ''' <summary>
    ''' Anmeldezeit des Benutzers
    ''' </summary>
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    ''' <summary>
    ''' Löschkennzeichen
    ''' </summary>
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    ''' <summary>
    ''' Soll das Löschkennzeichen angezeigt werden?
    ''' </summary>
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    ''' <summary>
    ''' Id der Raumgruppe
    ''' </summary>
    Friend WithEvents dbpSelectRgrId As Priderex.Common.DbParameter
    Friend WithEvents dbcRaumgruppe As Priderex.Common.DbCommand
    Friend WithEvents dbpRaumgruppeId As Priderex.Common.DbParameter
    Friend WithEvents dtsRaumgruppe As Priderex.Common.DbDataSet

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RaumGrid))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.dbpSelectRgrId = New Priderex.Common.DbParameter()
        Me.grdRaum = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcRaumgruppe = New Priderex.Common.DbCommand()
        Me.dbpRaumgruppeId = New Priderex.Common.DbParameter()
        Me.dtsRaumgruppe = New Priderex.Common.DbDataSet()
        Me.panBar.SuspendLayout()
        CType(Me.grdRaum, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.dbcSelect.CommandText = "PRC_FILL_RAUM"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectRgrId)
        Me.dbcSelect.PrimaryKey = "RAU_ID"
        Me.dbcSelect.TableName = "ST_RAUM"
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
        'dbpSelectRgrId
        '
        Me.dbpSelectRgrId.DbType = System.Data.DbType.Int32
        Me.dbpSelectRgrId.ParameterName = "@rgr_id"
        Me.dbpSelectRgrId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectRgrId.ValueObject = resources.GetObject("dbpSelectRgrId.ValueObject")
        '
        'grdRaum
        '
        Me.grdRaum.AcceptsEscape = False
        Me.grdRaum.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdRaum.AutoSizeColumns = False
        Me.grdRaum.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spa" &
    "ltenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxI" &
    "nfo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Cal" &
    "endarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdRaum.DataMember = "ST_RAUM"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""RAU_ID""><D" &
    "ataMember>RAU_ID</DataMember><Key>RAU_ID</Key><Position>0</Position><Visible>False" &
    "</Visible></Column0><Column1 ID=""RAU_KURZ""><Caption>Kurzname</Caption><DataMembe" &
    "r>RAU_KURZ</DataMember><Key>RAU_KURZ</Key><Position>1</Position><Width>80</Width" &
    "></Column1><Column2 ID=""RAU_NAME""><Caption>Name</Caption><DataMember>RAU_NAME</D" &
    "ataMember><DefaultGroupPrefix>Name:</DefaultGroupPrefix><Key>RAU_NAME</Key><Posi" &
    "tion>2</Position><Width>300</Width></Column2><Column3 ID=""RAU_TAKT""><Caption>Tak" &
    "t</Caption><DataMember>RAU_TAKT</DataMember><Key>RAU_TAKT</Key><Position>3</Posi" &
    "tion><Width>60</Width></Column3></Columns><GroupCondition ID="""" /><RowHeight>20<" &
    "/RowHeight><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>1</Col" &
    "Index></SortKey0></SortKeys></RootTable><SearchColumnIndex>1</SearchColumnIndex>" &
    "</GridEXLayoutData>"
        Me.grdRaum.DesignTimeLayout = GridEXLayout1
        Me.grdRaum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRaum.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdRaum.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ProcessRowChangeSkipCurrentColumn
        Me.grdRaum.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdRaum.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdRaum.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdRaum.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdRaum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdRaum.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdRaum.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.grdRaum.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllCharacters
        Me.grdRaum.IndexMember = "RAU_ID"
        Me.grdRaum.Location = New System.Drawing.Point(0, 0)
        Me.grdRaum.Name = "grdRaum"
        Me.grdRaum.RecordNavigator = True
        Me.grdRaum.Size = New System.Drawing.Size(462, 344)
        Me.grdRaum.TabIndex = 0
        Me.grdRaum.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdRaum.TextMember = "RAU_KURZ"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdRaum)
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
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.Boolean
        '
        'dbcRaumgruppe
        '
        Me.dbcRaumgruppe.CommandText = "select * from ST_RAUMGRUPPE where RGR_ID = ?"
        Me.dbcRaumgruppe.Name = "dbcRaumgruppe"
        Me.dbcRaumgruppe.Parameters.Add(Me.dbpRaumgruppeId)
        Me.dbcRaumgruppe.PrimaryKey = "RGR_ID"
        Me.dbcRaumgruppe.TableName = "ST_RAUMGRUPPE"
        '
        'dbpRaumgruppeId
        '
        Me.dbpRaumgruppeId.DbType = System.Data.DbType.Int32
        Me.dbpRaumgruppeId.ParameterName = "@id"
        Me.dbpRaumgruppeId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpRaumgruppeId.ValueObject = resources.GetObject("dbpRaumgruppeId.ValueObject")
        '
        'dtsRaumgruppe
        '
        Me.dtsRaumgruppe.IndexValue = Nothing
        Me.dtsRaumgruppe.Name = "dtsRaumgruppe"
        '
        'RaumGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(462, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RaumGrid"
        Me.Text = "Raum auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdRaum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
