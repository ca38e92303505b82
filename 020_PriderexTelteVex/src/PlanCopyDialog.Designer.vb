Partial Class PlanCopyDialog
    Inherits Priderex.Control.FormBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents grdWoche As Priderex.Control.GridExBase
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlanCopyDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panTop = New Priderex.Control.PanelBase()
        Me.grdWoche = New Priderex.Control.GridExBase()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.panTop.SuspendLayout()
        CType(Me.grdWoche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.grdWoche)
        Me.panTop.Controls.Add(Me.lblPrompt)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(400, 302)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'grdWoche
        '
        Me.grdWoche.AcceptsEscape = False
        Me.grdWoche.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdWoche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdWoche.AutoSizeColumns = False
        Me.grdWoche.BuiltInTextsData = resources.GetString("grdWoche.BuiltInTextsData")
        Me.grdWoche.CollapseCheckEnabled = False
        Me.grdWoche.DataMember = "KW"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdWoche.DesignTimeLayout = GridEXLayout1
        Me.grdWoche.EnterKeyBehavior = CType(2, Janus.Windows.GridEX.EnterKeyBehavior)
        Me.grdWoche.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdWoche.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdWoche.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdWoche.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdWoche.GroupByBoxVisible = False
        Me.grdWoche.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdWoche.IndexMember = "KW_NUMMER"
        Me.grdWoche.Location = New System.Drawing.Point(10, 30)
        Me.grdWoche.Name = "grdWoche"
        Me.grdWoche.RecordNavigator = True
        Me.grdWoche.Size = New System.Drawing.Size(382, 272)
        Me.grdWoche.TabIndex = 1
        Me.grdWoche.TabKeyBehavior = CType(1, Janus.Windows.GridEX.TabKeyBehavior)
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(10, 10)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(394, 13)
        Me.lblPrompt.TabIndex = 0
        Me.lblPrompt.Text = "Markieren Sie die Kalenderwochen, auf die der Plan angewendet werden soll."
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 302)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(400, 40)
        Me.panBottom.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(312, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(226, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'PlanCopyDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(400, 342)
        Me.Controls.Add(Me.panTop)
        Me.Controls.Add(Me.panBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(408, 369)
        Me.Name = "PlanCopyDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Plan kopieren"
        Me.panTop.ResumeLayout(False)
        CType(Me.grdWoche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
