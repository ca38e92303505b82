Partial Class UrlaubTimeLineForm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents panUrlaub As Priderex.Control.PanelBase
    Friend WithEvents dbcGetUrlaubsdaten As Priderex.Common.DbCommand
    Friend WithEvents dbpGetUrlaubsdatenJahr As Priderex.Common.DbParameter
    Friend WithEvents dtsUrlaubsdaten As Priderex.Common.DbDataSet
    Friend WithEvents panUrlaubMiddle As Priderex.Control.PanelBase
    Friend WithEvents timUrlaub As Priderex.Control.TimelineBase
    Friend WithEvents cmTimeline As System.Windows.Forms.ContextMenu
    Friend WithEvents menEdit As System.Windows.Forms.MenuItem
    Friend WithEvents menDel As System.Windows.Forms.MenuItem
    Friend WithEvents menNew As System.Windows.Forms.MenuItem
    Friend WithEvents menPrint As System.Windows.Forms.MenuItem
    Friend WithEvents menMitarbeiter As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem

    'Requerido por el Diseñador de Windows Forms
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TimeLineLayout1 As Janus.Windows.TimeLine.TimeLineLayout = New Janus.Windows.TimeLine.TimeLineLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UrlaubTimeLineForm))
        Me.panUrlaub = New Priderex.Control.PanelBase
        Me.panUrlaubMiddle = New Priderex.Control.PanelBase
        Me.timUrlaub = New Priderex.Control.TimelineBase
        Me.cmTimeline = New System.Windows.Forms.ContextMenu
        Me.menMitarbeiter = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.menNew = New System.Windows.Forms.MenuItem
        Me.menEdit = New System.Windows.Forms.MenuItem
        Me.menDel = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.menPrint = New System.Windows.Forms.MenuItem
        Me.dbcGetUrlaubsdaten = New Priderex.Common.DbCommand
        Me.dbpGetUrlaubsdatenJahr = New Priderex.Common.DbParameter
        Me.dtsUrlaubsdaten = New Priderex.Common.DbDataSet
        Me.panUrlaub.SuspendLayout()
        Me.panUrlaubMiddle.SuspendLayout()
        CType(Me.timUrlaub, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panUrlaub
        '
        Me.panUrlaub.Controls.Add(Me.panUrlaubMiddle)
        Me.panUrlaub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panUrlaub.Location = New System.Drawing.Point(0, 0)
        Me.panUrlaub.Name = "panUrlaub"
        Me.panUrlaub.Size = New System.Drawing.Size(720, 420)
        Me.panUrlaub.TabIndex = 0
        Me.panUrlaub.ValidateName = "Urlaub"
        '
        'panUrlaubMiddle
        '
        Me.panUrlaubMiddle.Controls.Add(Me.timUrlaub)
        Me.panUrlaubMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panUrlaubMiddle.Location = New System.Drawing.Point(0, 0)
        Me.panUrlaubMiddle.Name = "panUrlaubMiddle"
        Me.panUrlaubMiddle.Size = New System.Drawing.Size(720, 420)
        Me.panUrlaubMiddle.TabIndex = 1
        Me.panUrlaubMiddle.ValidateName = "UrlaubBottom"
        '
        'timUrlaub
        '
        Me.timUrlaub.AllowEdit = False
        Me.timUrlaub.AllowItemDrag = Janus.Windows.TimeLine.AllowItemDrag.None
        Me.timUrlaub.ContextMenu = Me.cmTimeline
        TimeLineLayout1.LayoutString = resources.GetString("TimeLineLayout1.LayoutString")
        Me.timUrlaub.DesignTimeLayout = TimeLineLayout1
        Me.timUrlaub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.timUrlaub.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.timUrlaub.DropDownCalendar.Name = ""
        Me.timUrlaub.DropDownCalendar.Size = New System.Drawing.Size(164, 168)
        Me.timUrlaub.DropDownCalendar.TabIndex = 0
        Me.timUrlaub.DropDownCalendar.Text = "Calendar"
        Me.timUrlaub.DropDownCalendar.Visible = True
        Me.timUrlaub.FirstDate = New Date(2008, 5, 13, 0, 0, 0, 0)
        Me.timUrlaub.FirstDayOfWeek = Janus.Windows.TimeLine.DayOfWeek.Monday
        Me.timUrlaub.ForceDropOnIntervals = True
        Me.timUrlaub.GridLines = Janus.Windows.TimeLine.GridLines.Both
        Me.timUrlaub.ItemSizeMode = Janus.Windows.TimeLine.ItemSizeMode.None
        Me.timUrlaub.Location = New System.Drawing.Point(0, 0)
        Me.timUrlaub.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
        Me.timUrlaub.MultiSelect = False
        Me.timUrlaub.Name = "timUrlaub"
        Me.timUrlaub.RowHeaderGroupMode = Janus.Windows.TimeLine.GroupMode.None
        Me.timUrlaub.SelectedInactiveFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.timUrlaub.Size = New System.Drawing.Size(720, 420)
        Me.timUrlaub.TabIndex = 0
        Me.timUrlaub.TimeFormat = Janus.Windows.TimeLine.TimeFormat.Loose
        Me.timUrlaub.TopTier.CustomFormat = "yyyy"
        Me.timUrlaub.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Year
        '
        'cmTimeline
        '
        Me.cmTimeline.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menMitarbeiter, Me.MenuItem1, Me.menNew, Me.menEdit, Me.menDel, Me.MenuItem2, Me.menPrint})
        '
        'menMitarbeiter
        '
        Me.menMitarbeiter.Enabled = False
        Me.menMitarbeiter.Index = 0
        Me.menMitarbeiter.Text = "Mitarbeiter"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'menNew
        '
        Me.menNew.Enabled = False
        Me.menNew.Index = 2
        Me.menNew.Text = "Neu"
        '
        'menEdit
        '
        Me.menEdit.Enabled = False
        Me.menEdit.Index = 3
        Me.menEdit.Text = "Bearbeiten"
        '
        'menDel
        '
        Me.menDel.Enabled = False
        Me.menDel.Index = 4
        Me.menDel.Text = "Löschen"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'menPrint
        '
        Me.menPrint.Index = 6
        Me.menPrint.Text = "Drucken"
        '
        'dbcGetUrlaubsdaten
        '
        Me.dbcGetUrlaubsdaten.CommandText = "set datefirst 1; select * from dbo.UDF_GET_URLAUBSUEBERSICHT (?)"
        Me.dbcGetUrlaubsdaten.CommandTimeout = 0
        Me.dbcGetUrlaubsdaten.Name = "dbcGetUrlaubsdaten"
        Me.dbcGetUrlaubsdaten.Parameters.Add(Me.dbpGetUrlaubsdatenJahr)
        Me.dbcGetUrlaubsdaten.PrimaryKey = ""
        Me.dbcGetUrlaubsdaten.TableName = ""
        Me.dbcGetUrlaubsdaten.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGetUrlaubsdatenJahr
        '
        Me.dbpGetUrlaubsdatenJahr.DbType = System.Data.DbType.Int32
        Me.dbpGetUrlaubsdatenJahr.ParameterName = "@jahr"
        '
        'dtsUrlaubsdaten
        '
        Me.dtsUrlaubsdaten.IndexMember = "MIT_ID"
        Me.dtsUrlaubsdaten.IndexValue = Nothing
        Me.dtsUrlaubsdaten.Name = "dtsUrlaubsdaten"
        Me.dtsUrlaubsdaten.OrderMember = "MIT_Name"
        '
        'UrlaubTimeLineForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 420)
        Me.Controls.Add(Me.panUrlaub)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "UrlaubTimeLineForm"
        Me.Text = "Urlaubsübersicht"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.panUrlaub.ResumeLayout(False)
        Me.panUrlaubMiddle.ResumeLayout(False)
        CType(Me.timUrlaub, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
