Partial Class TerminPrintDialog
    Inherits Priderex.Control.FormBase

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Windows Form Designer generated code
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TerminPrintDialog))
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLoadAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpLoadName = New Priderex.Common.DbParameter()
        Me.setTerminzettel = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminzettelPage = New Priderex.TelteVex.Database.DbSetting()
        Me.Viewer1 = New DataDynamics.ActiveReports.Viewer.Viewer()
        Me.setTerminzettelStandard = New Priderex.TelteVex.Database.DbSetting()
        Me.setWidth = New Priderex.TelteVex.Database.DbSetting()
        Me.setHeight = New Priderex.TelteVex.Database.DbSetting()
        Me.SuspendLayout()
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
        '
        'dbpLoadAnmZeit
        '
        Me.dbpLoadAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLoadAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpLoadName
        '
        Me.dbpLoadName.ParameterName = "@name"
        '
        'setTerminzettel
        '
        Me.setTerminzettel.DefaultValue = "terminzettel_a6.rpx"
        Me.setTerminzettel.Group = "Global"
        Me.setTerminzettel.SettingName = "Terminzettel"
        '
        'setTerminzettelPage
        '
        Me.setTerminzettelPage.DefaultValue = ""
        Me.setTerminzettelPage.Group = "PageSettings"
        Me.setTerminzettelPage.SettingName = "Terminzettel"
        '
        'Viewer1
        '
        Me.Viewer1.BackColor = System.Drawing.SystemColors.Control
        Me.Viewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Viewer1.Document = New DataDynamics.ActiveReports.Document.Document("ARNet Document")
        Me.Viewer1.Location = New System.Drawing.Point(0, 0)
        Me.Viewer1.Name = "Viewer1"
        Me.Viewer1.ReportViewer.CurrentPage = 0
        Me.Viewer1.ReportViewer.DisplayUnits = DataDynamics.ActiveReports.Viewer.DisplayUnits.Metric
        Me.Viewer1.ReportViewer.MultiplePageCols = 3
        Me.Viewer1.ReportViewer.MultiplePageRows = 2
        Me.Viewer1.ReportViewer.ViewType = DataDynamics.ActiveReports.Viewer.ViewType.Normal
        Me.Viewer1.Size = New System.Drawing.Size(532, 666)
        Me.Viewer1.TabIndex = 1
        Me.Viewer1.TableOfContents.Text = "Inhalt"
        Me.Viewer1.TableOfContents.Width = 200
        Me.Viewer1.TabTitleLength = 35
        Me.Viewer1.Toolbar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'setTerminzettelStandard
        '
        Me.setTerminzettelStandard.DefaultValue = "True"
        Me.setTerminzettelStandard.Group = "Terminzettel"
        Me.setTerminzettelStandard.SettingName = "Standard"
        '
        'setWidth
        '
        Me.setWidth.Group = "TerminPrintDialog"
        Me.setWidth.SettingName = "Width"
        Me.setWidth.Type = Priderex.TelteVex.Database.DbSettingType.User
        '
        'setHeight
        '
        Me.setHeight.Group = "TerminPrintDialog"
        Me.setHeight.SettingName = "Height"
        Me.setHeight.Type = Priderex.TelteVex.Database.DbSettingType.User
        '
        'TerminPrintDialog
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.Document
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(532, 666)
        Me.Controls.Add(Me.Viewer1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TerminPrintDialog"
        Me.Text = "Terminzettel drucken"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dbcLoad As Common.DbCommand
    Friend WithEvents dbpLoadBenKurz As Common.DbParameter
    Friend WithEvents dbpLoadAnmZeit As Common.DbParameter
    Friend WithEvents dbpLoadName As Common.DbParameter
    Friend WithEvents setTerminzettel As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setTerminzettelPage As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents Viewer1 As DataDynamics.ActiveReports.Viewer.Viewer
    Friend WithEvents setTerminzettelStandard As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setWidth As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setHeight As Priderex.TelteVex.Database.DbSetting
End Class
