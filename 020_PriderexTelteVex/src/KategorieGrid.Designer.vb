Imports Priderex.Common
Imports Priderex.TelteVex.Database


Partial Class KategorieGrid
    Inherits Priderex.Control.GridBase

#Region " Vom Windows Form Designer generierter Code "

    'Form überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents grdKategorie As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As DbSetting
    Friend WithEvents dbpSelectDeleted As DbParameter
    Friend WithEvents dbpSelectIk As DbParameter
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(KategorieGrid))
        Dim LayoutGrid As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.dbpSelectIk = New Priderex.Common.DbParameter()
        Me.grdKategorie = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.panBar.SuspendLayout()
        CType(Me.grdKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(452, 26)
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
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_KATEGORIE"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectIk)
        Me.dbcSelect.PrimaryKey = "KAT_ID"
        Me.dbcSelect.TableName = "ST_KATEGORIE"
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
        'dbpSelectIk
        '
        Me.dbpSelectIk.ParameterName = "@ik"
        Me.dbpSelectIk.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectIk.ValueObject = resources.GetObject("dbpSelectIk.ValueObject")
        '
        'grdKategorie
        '
        Me.grdKategorie.AcceptsEscape = False
        Me.grdKategorie.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdKategorie.AutoSizeColumns = False
        Me.grdKategorie.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spal" & _
    "tenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxIn" & _
    "fo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Cale" & _
    "ndarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdKategorie.DataMember = "ST_KATEGORIE"
        LayoutGrid.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""KAT_ID""><DataMember>KAT_ID</DataMember>" & _
    "<Key>KAT_ID</Key><Position>0</Position><Visible>False</Visible></Column0><Column1 ID=""KAT_NAME""><Caption>Name</Caption>" & _
    "<DataMember>KAT_NAME</DataMember><Key>KAT_NAME</Key><Position>1</Position><Width>340</Width></Column1>" & _
    "<Column2 ID=""MAN_IK""><Caption>Mandant</Caption><DataMember>MAN_IK</DataMember><Key>MAN_IK</Key><Position>2</Position>" & _
    "<Width>90</Width></Column2><Column3 ID=""MAN_ID""><DataMember>MAN_ID</DataMember><Key>MAN_ID</Key><Position>3</Position>" & _
    "<Visible>False</Visible></Column3><Column4 ID=""MandantName""><Caption>Mandant</Caption><DataMember>MandantName</DataMember>" & _
    "<HideWhenGrouped>True</HideWhenGrouped><Key>MandantName</Key><Position>4</Position><Visible>False</Visible></Column4>" & _
    "</Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""true""><SortKey0 ID=""SortKey0"">" & _
    "<ColIndex>4</ColIndex></SortKey0><SortKey1 ID=""SortKey1""><ColIndex>3</ColIndex></SortKey1><SortKey2 ID=""SortKey2"">" & _
    "<ColIndex>1</ColIndex></SortKey2></SortKeys></RootTable><SearchColumnIndex>1</SearchColumnIndex></GridEXLayoutData>"
        Me.grdKategorie.DesignTimeLayout = LayoutGrid
        Me.grdKategorie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdKategorie.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextControl
        Me.grdKategorie.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdKategorie.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdKategorie.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdKategorie.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdKategorie.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdKategorie.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdKategorie.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.BarOnly
        Me.grdKategorie.IndexMember = "KAT_ID"
        Me.grdKategorie.Location = New System.Drawing.Point(0, 0)
        Me.grdKategorie.Name = "grdKategorie"
        Me.grdKategorie.RecordNavigator = True
        Me.grdKategorie.Size = New System.Drawing.Size(452, 344)
        Me.grdKategorie.TabIndex = 0
        Me.grdKategorie.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdKategorie.TextMember = "KAT_NAME"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdKategorie)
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
        'KategorieGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(452, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "KategorieGrid"
        Me.Text = "Kategorie auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
