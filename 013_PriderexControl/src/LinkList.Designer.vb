Imports Janus.Windows.GridEX
Partial Public Class LinkList
Inherits System.Windows.Forms.UserControl

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents LinkGridEx As Priderex.Control.GridExBase
    Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.LinkGridEx = New Priderex.Control.GridExBase()
        CType(Me.LinkGridEx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LinkGridEx
        '
        Me.LinkGridEx.AcceptsEscape = False
        Me.LinkGridEx.ColumnAutoResize = True
        Me.LinkGridEx.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.LinkGridEx.DataMember = "__LinkList"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""Check""><A" & _
    "llowSize>False</AllowSize><ColumnType>CheckBox</ColumnType><DataMember>Check</Da" & _
    "taMember><EditType>CheckBox</EditType><Key>Check</Key><Position>0</Position><Wid" & _
    "th>25</Width></Column0><Column1 ID=""Value""><DataMember>Value</DataMember><Key>V" & _
    "alue</Key><Position>1</Position><Visible>False</Visible></Column1><Column2 ID=""" & _
    "Name""><DataMember>Name</DataMember><EditType>NoEdit</EditType><Key>Name</Key><Po" & _
    "sition>2</Position><Width>235</Width></Column2></Columns><GroupCondition ID="""" /" & _
    "><RowHeight>20</RowHeight></RootTable></GridEXLayoutData>"
        Me.LinkGridEx.DesignTimeLayout = GridEXLayout1
        Me.LinkGridEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinkGridEx.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.LinkGridEx.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.LinkGridEx.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LinkGridEx.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.LinkGridEx.GroupByBoxVisible = False
        Me.LinkGridEx.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.LinkGridEx.Location = New System.Drawing.Point(0, 0)
        Me.LinkGridEx.Name = "LinkGridEx"
        Me.LinkGridEx.Size = New System.Drawing.Size(264, 100)
        Me.LinkGridEx.TabIndex = 0
        Me.LinkGridEx.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.LinkGridEx.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'LinkList
        '
        Me.Controls.Add(Me.LinkGridEx)
        Me.Name = "LinkList"
        Me.Size = New System.Drawing.Size(264, 100)
        CType(Me.LinkGridEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
