<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TerminInfoDialog
    Inherits Control.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents grdTermin As Control.GridExBase
    Friend WithEvents dbcTermin As Common.DbCommand
    Friend WithEvents dtsTermin As Common.DbDataSet
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents dbpTerminId As Common.DbParameter
    Friend WithEvents dbpTerminGuid As Common.DbParameter

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TerminInfoDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panData = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grdTermin = New Priderex.Control.GridExBase()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.dbcTermin = New Priderex.Common.DbCommand()
        Me.dbpTerminId = New Priderex.Common.DbParameter()
        Me.dbpTerminGuid = New Priderex.Common.DbParameter()
        Me.dtsTermin = New Priderex.Common.DbDataSet()
        Me.panData.SuspendLayout()
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.btnOK)
        Me.panData.Controls.Add(Me.grdTermin)
        Me.panData.Controls.Add(Me.lblPrompt)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(554, 226)
        Me.panData.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(464, 192)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'grdTermin
        '
        Me.grdTermin.AcceptsEscape = False
        Me.grdTermin.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdTermin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTermin.AutoSizeColumns = False
        Me.grdTermin.BuiltInTextsData = resources.GetString("grdTermin.BuiltInTextsData")
        Me.grdTermin.CollapseCheckEnabled = False
        Me.grdTermin.DataMember = "ST_TERMIN"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdTermin.DesignTimeLayout = GridEXLayout1
        Me.grdTermin.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.DefaultNewLineForMultiline
        Me.grdTermin.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdTermin.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTermin.FocusStyle = Janus.Windows.GridEX.FocusStyle.ItemFocus
        Me.grdTermin.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdTermin.GroupByBoxVisible = False
        Me.grdTermin.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdTermin.IndexMember = "TER_ID"
        Me.grdTermin.Location = New System.Drawing.Point(10, 46)
        Me.grdTermin.Name = "grdTermin"
        Me.grdTermin.RecordNavigator = True
        Me.grdTermin.Size = New System.Drawing.Size(532, 137)
        Me.grdTermin.TabIndex = 1
        Me.grdTermin.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(10, 10)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(478, 28)
        Me.lblPrompt.TabIndex = 0
        Me.lblPrompt.Text = "Es konnten nicht alle Ressourcen wie angegeben gebucht werden. Die Termine wurden " &
    "wie folgt eingetragen:"
        '
        'dbcTermin
        '
        Me.dbcTermin.CommandText = "select * from ST_TERMIN where TER_ID = ? or TER_GUID = ?"
        Me.dbcTermin.Name = "dbcTermin"
        Me.dbcTermin.Parameters.Add(Me.dbpTerminId)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminGuid)
        Me.dbcTermin.PrimaryKey = "TER_ID"
        Me.dbcTermin.TableName = "ST_TERMIN"
        Me.dbcTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTerminId
        '
        Me.dbpTerminId.DbType = System.Data.DbType.[Int32]
        Me.dbpTerminId.ParameterName = "@ter_id"
        '
        'dbpTerminGuid
        '
        Me.dbpTerminGuid.DbType = System.Data.DbType.Guid
        Me.dbpTerminGuid.ParameterName = "@ter_guid"
        '
        'dtsTermin
        '
        Me.dtsTermin.IndexMember = "TER_ID"
        Me.dtsTermin.IndexValue = Nothing
        Me.dtsTermin.Name = "dtsTermin"
        '
        'TerminInfoDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 226)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(570, 260)
        Me.Name = "TerminInfoDialog"
        Me.Text = "Gebuchte Termine"
        Me.panData.ResumeLayout(False)
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
