Partial Class CalendarCell
	Inherits System.Windows.Forms.UserControl

'	UserControl overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

'	Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

'	NOTE: The following procedure is required by the Windows Form Designer
'	It can be modified using the Windows Form Designer.  
'	Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.tipText = New System.Windows.Forms.ToolTip(Me.components)
		Me.tipText.AutomaticDelay = 0
		Me.tipText.AutoPopDelay = 20000
		Me.tipText.InitialDelay = 100
		Me.tipText.ReshowDelay = 100
		Me.BackColor = System.Drawing.SystemColors.Window
		Me.Name = "CalendarCell"
		Me.Size = New System.Drawing.Size(182, 112)

	End Sub

	Friend WithEvents tipText As System.Windows.Forms.ToolTip
End Class
