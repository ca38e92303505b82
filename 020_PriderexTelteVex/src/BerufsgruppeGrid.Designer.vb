Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.EditControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BerufsgruppeGrid
    Inherits Control.GridBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

	Friend WithEvents dbcSelect As Priderex.Common.DbCommand
	Friend WithEvents grdBerufsgruppe As Priderex.Control.GridExBase
	Friend WithEvents panData As System.Windows.Forms.Panel
	Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
	Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
	Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
	'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BerufsgruppeGrid))
    Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
    Me.dbcSelect = New Priderex.Common.DbCommand()
    Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
    Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
    Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
    Me.grdBerufsgruppe = New Priderex.Control.GridExBase()
    Me.panData = New System.Windows.Forms.Panel()
    Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
    Me.panBar.SuspendLayout()
    CType(Me.grdBerufsgruppe, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.dbcSelect.CommandText = "PRC_FILL_BERUFSGRUPPE"
    Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcSelect.HasResult = False
    Me.dbcSelect.Name = "dbcSelect"
    Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
    Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
    Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
    Me.dbcSelect.PrimaryKey = "BER_ID"
    Me.dbcSelect.TableName = "ST_BERUFSGRUPPE"
    '
    'dbpSelectBenKurz
    '
    Me.dbpSelectBenKurz.ParameterName = "@ben_kurz"
    Me.dbpSelectBenKurz.SourceVersion = System.Data.DataRowVersion.Default
    Me.dbpSelectBenKurz.ValueObject = resources.GetObject("dbpSelectBenKurz.ValueObject")
    '
    'dbpSelectAnmZeit
    '
    Me.dbpSelectAnmZeit.DbType = System.Data.DbType.DateTime
    Me.dbpSelectAnmZeit.ParameterName = "@anm_zeit"
    Me.dbpSelectAnmZeit.SourceVersion = System.Data.DataRowVersion.Default
    Me.dbpSelectAnmZeit.ValueObject = resources.GetObject("dbpSelectAnmZeit.ValueObject")
    '
    'dbpSelectDeleted
    '
    Me.dbpSelectDeleted.DbType = System.Data.DbType.Boolean
    Me.dbpSelectDeleted.ParameterName = "@deleted"
    Me.dbpSelectDeleted.SourceVersion = System.Data.DataRowVersion.Default
    Me.dbpSelectDeleted.ValueObject = resources.GetObject("dbpSelectDeleted.ValueObject")
    '
    'grdBerufsgruppe
    '
    Me.grdBerufsgruppe.AcceptsEscape = False
    Me.grdBerufsgruppe.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
    Me.grdBerufsgruppe.AutoSizeColumns = False
    Me.grdBerufsgruppe.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spalt" &
    "enüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxInf" &
    "o><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Calen" &
    "darTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
    Me.grdBerufsgruppe.DataMember = "ST_BERUFSGRUPPE"
    GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""BER_ID""><Da" &
    "taMember>BER_ID</DataMember><Key>BER_ID</Key><Position>0</Position><Visible>Fal" &
    "se</Visible></Column0><Column1 ID=""BER_KURZ""><Caption>Kurzname</Caption><DataM" &
    "ember>BER_KURZ</DataMember><Key>BER_KURZ</Key><Position>1</Position></Column1><" &
    "Column2 ID=""BER_NAME""><Caption>Name</Caption><DataMember>BER_NAME</DataMember>" &
    "<Key>BER_NAME</Key><Position>2</Position><Width>340</Width></Column2></Columns>" &
    "<GroupCondition ID="""" /><RowHeight>20</RowHeight><SortKeys Collection=""true""><" &
    "SortKey0 ID=""SortKey0""><ColIndex>1</ColIndex></SortKey0></SortKeys></RootTable>" &
    "<SearchColumnIndex>1</SearchColumnIndex></GridEXLayoutData>"
    Me.grdBerufsgruppe.DesignTimeLayout = GridEXLayout1
    Me.grdBerufsgruppe.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grdBerufsgruppe.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.ControlCurrentCell
    Me.grdBerufsgruppe.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
    Me.grdBerufsgruppe.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
    Me.grdBerufsgruppe.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
    Me.grdBerufsgruppe.FocusStyle = Janus.Windows.GridEX.FocusStyle.CellBorders
    Me.grdBerufsgruppe.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
    Me.grdBerufsgruppe.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
    Me.grdBerufsgruppe.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.All
    Me.grdBerufsgruppe.IndexMember = "BER_ID"
    Me.grdBerufsgruppe.Location = New System.Drawing.Point(0, 0)
    Me.grdBerufsgruppe.Name = "grdBerufsgruppe"
    Me.grdBerufsgruppe.RecordNavigator = True
    Me.grdBerufsgruppe.Size = New System.Drawing.Size(462, 344)
    Me.grdBerufsgruppe.TabIndex = 0
    Me.grdBerufsgruppe.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
    Me.grdBerufsgruppe.TextMember = "BER_KURZ"
    '
    'panData
    '
    Me.panData.Controls.Add(Me.grdBerufsgruppe)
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
    Me.setShowDeleted.Type = 1
    '
    'BerufsgruppeGrid
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(462, 370)
    Me.Controls.Add(Me.panData)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "BerufsgruppeGrid"
    Me.Text = "Berufsgruppe auswählen"
    Me.Controls.SetChildIndex(Me.panBar, 0)
    Me.Controls.SetChildIndex(Me.panData, 0)
    Me.panBar.ResumeLayout(False)
    CType(Me.grdBerufsgruppe, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panData.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
