' Adds a context menu to a Janus button bar for opening, removing and renaming buttons, with
' renaming done in place in a floating text box. Each mouse press first commits any pending rename
' and then remembers the button under the pointer. The menu handlers act on that remembered
' button. A rename creates a ButtonBarTextBox over the button, and Enter, Tab, Escape or losing
' focus commits it through ProcessTextBoxEditing. Removals, renames and drag-drops set HasChanges
' so the host can tell the layout was edited.
Option Strict On
Public Class ButtonBarBase

	Public Sub New()
		MyBase.New()
		InitializeComponent()
		ContextMenu = Me.menContext
	End Sub

	Private WithEvents m_TextBox As ButtonBarTextBox
	Private m_HasChanges As Boolean = False
	''' <summary>
	''' Applied as MaxLength to each new rename box.
	''' </summary>
	Private m_MaxTextLength As Integer = 100
	Private m_MouseButton As Janus.Windows.ButtonBar.ButtonBarItem

	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DefaultValue(GetType(Boolean), "False")> _
	Public Property HasChanges() As Boolean
		Get
			Return m_HasChanges
		End Get
		Set(ByVal Value As Boolean)
			m_HasChanges = Value
		End Set
	End Property

	<System.ComponentModel.DefaultValue(GetType(Integer), "100")> _
	Public Property MaxTextLength() As Integer
		Get
			Return m_MaxTextLength
		End Get
		Set(ByVal Value As Integer)
			m_MaxTextLength = Value
		End Set
	End Property

	Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
		MyBase.OnMouseDown(e)
		' The commit must run before m_MouseButton is reassigned, because it writes into the
		' button remembered from the previous press; in the other order the newly clicked button
		' would get the text.
		ProcessTextBoxEditing()
		m_MouseButton = MyBase.GetItemFromPoint(e.X, e.Y)
	End Sub

	Private Sub ProcessTextBoxEditing()
		If Not m_TextBox Is Nothing Then
			If m_TextBox.Visible Then
				' Empty text is dropped and the button keeps its caption, but the box is hidden in
				' either case.
				If m_TextBox.Text > "" AndAlso Not m_MouseButton Is Nothing Then
					m_MouseButton.Text = m_TextBox.Text
					HasChanges = True
					Invalidate()
				End If
				m_TextBox.Visible = False
			End If
		End If
	End Sub

	Private Sub ContextMenuPopupHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menContext.Popup
		' The items act on the button hit by the last press, so right-clicking empty space
		' disables all three.
		menOpen.Enabled = Not m_MouseButton Is Nothing
		menRemove.Enabled = Not m_MouseButton Is Nothing
		menRename.Enabled = Not m_MouseButton Is Nothing
	End Sub

	Private Sub ContextMenuRemoveHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menRemove.Click
		If Not m_MouseButton Is Nothing Then
			SelectedGroup.Items.Remove(m_MouseButton)
			HasChanges = True
		End If
	End Sub

	Private Sub ContextMenuOpenHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menOpen.Click
		If Not m_MouseButton Is Nothing Then
			RaiseEvent ButtonClick(m_MouseButton)
		End If
	End Sub

	Private Sub ContextMenuRenameHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menRename.Click
		If Not m_MouseButton Is Nothing Then
			' Measures the caption wrapped to the bar width less 2. For example, on a 100-pixel
			' bar a caption 120 wide gives a box of 124, which is clamped to 98 and placed at left
			' 1.
			Dim r As New System.Drawing.SizeF(Width - 2, 100)
			Dim s As System.Drawing.SizeF
			Using gr As System.Drawing.Graphics = CreateGraphics()
				s = gr.MeasureString(m_MouseButton.Text, Font, r)
			End Using
			' Only one rename box exists at a time, so the previous one is disposed before a new
			' one is made.
			If Not m_TextBox Is Nothing Then
				m_TextBox.Dispose()
			End If
			m_TextBox = New ButtonBarTextBox(m_MouseButton.Text)
			m_TextBox.MaxLength = MaxTextLength
			m_TextBox.SetParent(Handle)
			m_TextBox.Width = CType(s.Width + 0.5, Integer) + 4
			If m_TextBox.Width > Width - 2 Then
				m_TextBox.Width = Width - 2
			End If
			m_TextBox.Left = CType((Width - m_TextBox.Width) / 2, Integer)
			' Sits 35 pixels below the button's top edge, and its height is the measured text
			' height plus 6.
			m_TextBox.Top = m_MouseButton.Bounds.Top + 35
			m_TextBox.Height = CType(s.Height + 0.5, Integer) + 6
			m_TextBox.SelectAll()
			m_TextBox.Focus()
		End If
	End Sub

	Private Sub TextKeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_TextBox.KeyDown
		If e.KeyCode = System.Windows.Forms.Keys.Enter Then
			ProcessTextBoxEditing()
		End If
	End Sub

	Private Sub TextLostFocusHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_TextBox.LostFocus
		ProcessTextBoxEditing()
	End Sub

	Public Event ButtonClick(ByVal item As Janus.Windows.ButtonBar.ButtonBarItem)

	Private Sub DragDropHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
		HasChanges = True
	End Sub


End Class 'ButtonBarBase
