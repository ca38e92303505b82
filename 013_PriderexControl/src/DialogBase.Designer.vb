Partial Class DialogBase
	Inherits FormBase

	''' <summary>
	''' Required designer variable.
	''' </summary>
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' Clean up any resources being used.
	''' </summary>
	''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Public WithEvents barCommand As DotNetWidgets.DotNetToolbar
	Public WithEvents btnSave As DotNetWidgets.DotNetToolbarButtonItem
	Public WithEvents btnDelete As DotNetWidgets.DotNetToolbarButtonItem
	Public WithEvents imlCommand As System.Windows.Forms.ImageList
	Public WithEvents btnHelp As DotNetWidgets.DotNetToolbarButtonItem

	''' <summary>
	''' Required method for Designer support - do not modify
	''' the contents of this method with the code editor.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogBase))
		Me.imlCommand = New System.Windows.Forms.ImageList(Me.components)
		Me.barCommand = New DotNetWidgets.DotNetToolbar()
		Me.btnSave = New DotNetWidgets.DotNetToolbarButtonItem()
		Me.btnDelete = New DotNetWidgets.DotNetToolbarButtonItem()
		Me.btnHelp = New DotNetWidgets.DotNetToolbarButtonItem()
		Me.SuspendLayout()
		'
		'imlCommand
		'
		Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imlCommand.TransparentColor = System.Drawing.Color.Transparent
		Me.imlCommand.Images.SetKeyName(0, "Sichern.ico")
		Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
		Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
		'
		'barCommand
		'
		Me.barCommand.Buttons.Add(Me.btnSave)
		Me.barCommand.Buttons.Add(Me.btnDelete)
		Me.barCommand.Buttons.Add(Me.btnHelp)
		Me.barCommand.ImageList = Me.imlCommand
		Me.barCommand.Location = New System.Drawing.Point(0, 0)
		Me.barCommand.MenuProvider = Nothing
		Me.barCommand.Name = "barCommand"
		Me.barCommand.Size = New System.Drawing.Size(492, 26)
		Me.barCommand.TabIndex = 35
		'
		'btnSave
		'
		Me.btnSave.ImageIndex = 0
		Me.btnSave.Text = "&Speichern und schließen"
		Me.btnSave.ToolTipText = "Speichern und schließen"
		'
		'btnDelete
		'
		Me.btnDelete.ImageIndex = 1
		Me.btnDelete.Text = "&Löschen"
		Me.btnDelete.ToolTipText = "Löschen"
		'
		'btnHelp
		'
		Me.btnHelp.ImageIndex = 2
		Me.btnHelp.ToolTipText = "Hilfe"
		'
		'DialogBase
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(492, 366)
		Me.Controls.Add(Me.barCommand)
		Me.Name = "DialogBase"
		Me.Text = "DialogBase"
		Me.ResumeLayout(False)

	End Sub
End Class
