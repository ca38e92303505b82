<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalendarGridCell
    Inherits CalendarCell

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblResizeBottom = New System.Windows.Forms.Label
        Me.panBottom = New System.Windows.Forms.Panel
        Me.lblResizeTop = New System.Windows.Forms.Label
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBottom.SuspendLayout()
        Me.panTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblResizeBottom
        '
        Me.lblResizeBottom.BackColor = System.Drawing.Color.Blue
        Me.lblResizeBottom.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.lblResizeBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblResizeBottom.Location = New System.Drawing.Point(0, 0)
        Me.lblResizeBottom.Name = "lblResizeBottom"
        Me.lblResizeBottom.Size = New System.Drawing.Size(182, 5)
        Me.lblResizeBottom.TabIndex = 15
        '
        'panBottom
        '
        Me.panBottom.BackColor = System.Drawing.SystemColors.Window
        Me.panBottom.Controls.Add(Me.lblResizeBottom)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 117)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(182, 5)
        Me.panBottom.TabIndex = 15
        Me.panBottom.Visible = False
        '
        'lblResizeTop
        '
        Me.lblResizeTop.BackColor = System.Drawing.Color.Blue
        Me.lblResizeTop.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.lblResizeTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblResizeTop.Location = New System.Drawing.Point(0, 0)
        Me.lblResizeTop.Name = "lblResizeTop"
        Me.lblResizeTop.Size = New System.Drawing.Size(182, 5)
        Me.lblResizeTop.TabIndex = 16
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.SystemColors.Window
        Me.panTop.Controls.Add(Me.lblResizeTop)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(182, 5)
        Me.panTop.TabIndex = 13
        Me.panTop.Visible = False
        '
        'CalendarGridCell
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Name = "CalendarGridCell"
        Me.Size = New System.Drawing.Size(182, 122)
        Me.panBottom.ResumeLayout(False)
        Me.panTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblResizeBottom As System.Windows.Forms.Label
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents lblResizeTop As System.Windows.Forms.Label
    Friend WithEvents panTop As System.Windows.Forms.Panel

End Class
