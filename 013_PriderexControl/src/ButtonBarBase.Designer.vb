Partial Public Class ButtonBarBase
	Inherits Janus.Windows.ButtonBar.ButtonBar

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	Friend WithEvents menContext As System.Windows.Forms.ContextMenu
	Friend WithEvents menOpen As System.Windows.Forms.MenuItem
	Friend WithEvents menBreak As System.Windows.Forms.MenuItem
	Friend WithEvents menRemove As System.Windows.Forms.MenuItem
	Friend WithEvents menRename As System.Windows.Forms.MenuItem

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.menContext = New System.Windows.Forms.ContextMenu
		Me.menOpen = New System.Windows.Forms.MenuItem
		Me.menBreak = New System.Windows.Forms.MenuItem
		Me.menRemove = New System.Windows.Forms.MenuItem
		Me.menRename = New System.Windows.Forms.MenuItem
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		'
		'menContext
		'
		Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menOpen, _
		Me.menBreak, _
		Me.menRemove, _
		Me.menRename})
		'
		'menOpen
		'
		Me.menOpen.Index = 0
		Me.menOpen.Text = "Ö&ffnen"
		'
		'menBreak
		'
		Me.menBreak.Index = 1
		Me.menBreak.Text = "-"
		'
		'menRemove
		'
		Me.menRemove.Index = 2
		Me.menRemove.Text = "Von &Leiste entfernen"
		'
		'menRename
		'
		Me.menRename.Index = 3
		Me.menRename.Text = "Verknüpfung &umbenennen"
		'
		'ButtonBarBase
		'
		Me.Size = New System.Drawing.Size(20, 8)
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
	End Sub

End Class 'ButtonBarBase
