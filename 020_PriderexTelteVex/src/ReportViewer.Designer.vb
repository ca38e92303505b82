<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportViewer
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadName As Priderex.Common.DbParameter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ReportViewer))
        Me.Viewer1 = New DataDynamics.ActiveReports.Viewer.Viewer
        Me.dbcLoad = New Priderex.Common.DbCommand
        Me.dbpLoadBenKurz = New Priderex.Common.DbParameter
        Me.dbpLoadAnmZeit = New Priderex.Common.DbParameter
        Me.dbpLoadName = New Priderex.Common.DbParameter
        Me.SuspendLayout()
        '
        'Viewer1
        '
        Me.Viewer1.BackColor = System.Drawing.SystemColors.Control
        Me.Viewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Viewer1.Location = New System.Drawing.Point(0, 0)
        Me.Viewer1.Name = "Viewer1"
        Me.Viewer1.ReportViewer.CurrentPage = 0
        Me.Viewer1.ReportViewer.DisplayUnits = CType(1, DataDynamics.ActiveReports.Viewer.DisplayUnits)
        Me.Viewer1.ReportViewer.MultiplePageCols = 3
        Me.Viewer1.ReportViewer.MultiplePageRows = 2
        Me.Viewer1.ReportViewer.ViewType = CType(0, DataDynamics.ActiveReports.Viewer.ViewType)
        Me.Viewer1.Size = New System.Drawing.Size(692, 466)
        Me.Viewer1.TabIndex = 0
        Me.Viewer1.TableOfContents.Text = "Inhalt"
        Me.Viewer1.TableOfContents.Width = 200
        Me.Viewer1.Toolbar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "PRC_GET_REPORT"
        Me.dbcLoad.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLoad.HasResult = False
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadBenKurz)
        Me.dbcLoad.Parameters.Add(Me.dbpLoadAnmZeit)
        Me.dbcLoad.Parameters.Add(Me.dbpLoadName)
        Me.dbcLoad.PrimaryKey = "REP_ID"
        Me.dbcLoad.TableName = "ST_REPORT"
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadBenKurz
        '
        Me.dbpLoadBenKurz.ParameterName = "@ben_kurz"
        Me.dbpLoadBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpLoadBenKurz.ValueObject = CType(resources.GetObject("dbpLoadBenKurz.ValueObject"), Object)
        '
        'dbpLoadAnmZeit
        '
        Me.dbpLoadAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLoadAnmZeit.ParameterName = "@anm_zeit"
        Me.dbpLoadAnmZeit.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpLoadAnmZeit.ValueObject = CType(resources.GetObject("dbpLoadAnmZeit.ValueObject"), Object)
        '
        'dbpLoadName
        '
        Me.dbpLoadName.ParameterName = "@name"
        Me.dbpLoadName.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpLoadName.ValueObject = CType(resources.GetObject("dbpLoadName.ValueObject"), Object)
        '
        'ReportViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 466)
        Me.Controls.Add(Me.Viewer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ReportViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Seitenansicht"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Viewer1 As DataDynamics.ActiveReports.Viewer.Viewer
End Class
