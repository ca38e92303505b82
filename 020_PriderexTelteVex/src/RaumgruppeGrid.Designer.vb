<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RaumgruppeGrid
    Inherits Priderex.Control.GridBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dbcSelect As Priderex.Common.DbCommand

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents grdRaumgruppe As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RaumgruppeGrid))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.dbcSelect = New Priderex.Common.DbCommand
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter
        Me.grdRaumgruppe = New Priderex.Control.GridExBase
        Me.panData = New System.Windows.Forms.Panel
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting
        Me.panBar.SuspendLayout()
        CType(Me.grdRaumgruppe, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.dbcSelect.CommandText = "PRC_FILL_RAUMGRUPPE"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.PrimaryKey = "RGR_ID"
        Me.dbcSelect.TableName = "ST_RAUMGRUPPE"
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
        'grdRaumgruppe
        '
        Me.grdRaumgruppe.AcceptsEscape = False
        Me.grdRaumgruppe.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdRaumgruppe.AutoSizeColumns = False
        Me.grdRaumgruppe.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Sp" & _
            "altenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBo" & _
            "xInfo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</" & _
            "CalendarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableDa" & _
            "ta>"
        Me.grdRaumgruppe.DataMember = "ST_RAUMGRUPPE"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""RGR_ID""><" & _
            "DataMember>RGR_ID</DataMember><Key>RGR_ID</Key><Position>0</Position><Visible>F" & _
            "alse</Visible></Column0><Column1 ID=""RGR_KURZ""><Caption>Kurzname</Caption><Dat" & _
            "aMember>RGR_KURZ</DataMember><Key>RGR_KURZ</Key><Position>1</Position></Column1" & _
            "><Column2 ID=""RGR_NAME""><Caption>Name</Caption><DataMember>RGR_NAME</DataMemb" & _
            "er><Key>RGR_NAME</Key><Position>2</Position><Width>340</Width></Column2></Colum" & _
            "ns><GroupCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""tru" & _
            "e""><SortKey0 ID=""SortKey0""><ColIndex>1</ColIndex></SortKey0></SortKeys></Roo" & _
            "tTable><SearchColumnIndex>1</SearchColumnIndex></GridEXLayoutData>"
        Me.grdRaumgruppe.DesignTimeLayout = GridEXLayout1
        Me.grdRaumgruppe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRaumgruppe.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdRaumgruppe.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdRaumgruppe.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdRaumgruppe.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdRaumgruppe.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdRaumgruppe.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdRaumgruppe.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightUnfocused
        Me.grdRaumgruppe.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.OnTextBox
        Me.grdRaumgruppe.IndexMember = "RGR_ID"
        Me.grdRaumgruppe.Location = New System.Drawing.Point(0, 0)
        Me.grdRaumgruppe.Name = "grdRaumgruppe"
        Me.grdRaumgruppe.RecordNavigator = True
        Me.grdRaumgruppe.Size = New System.Drawing.Size(462, 344)
        Me.grdRaumgruppe.TabIndex = 0
        Me.grdRaumgruppe.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdRaumgruppe.TextMember = "RGR_KURZ"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdRaumgruppe)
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
        'RaumgruppeGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(462, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RaumgruppeGrid"
        Me.Text = "Raumgruppe auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdRaumgruppe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
