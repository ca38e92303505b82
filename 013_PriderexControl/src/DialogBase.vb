''' <summary>
''' Base dialog form for editing one record: on load it either prepares a new record through Create
''' or fills the fields through LoadDialog, and Save, Accept, Cancel and Abort turn user actions
''' into a DialogResult before closing the form. Save validates the form, calls the overridable
''' Insert or Update, lets Accepting handlers veto through a ByRef result, and clears Dirty only on
''' success. Dirty is the shared state: OnClosing asks the user to save while it is set, and
''' Accepted is raised when a close follows a successful save. Keyboard shortcuts and the command
''' toolbar route into the same Accept, Cancel, Delete and help paths.
''' </summary>
Public Class DialogBase

#Region "Shared Components"
	''' <summary>
	''' Derived dialogs set this when fields change; OnLoad and a successful Save reset it to False,
	''' and OnClosing prompts to save while it is True.
	''' </summary>
	Public Overridable Property Dirty() As Boolean
		Get
			Return m_Dirty
		End Get
		Set(ByVal Value As Boolean)
			m_Dirty = Value
		End Set
	End Property
	Private m_Dirty As Boolean

	Public Overridable Property InsertMode() As Boolean
		Get
			Return m_InsertMode
		End Get
		Set(ByVal Value As Boolean)
			m_InsertMode = Value
		End Set
	End Property
	Private m_InsertMode As Boolean

	Public Property IsReadOnly() As Boolean
		Get
			Return m_IsReadOnly
		End Get
		Set(ByVal Value As Boolean)
			m_IsReadOnly = Value
		End Set
	End Property
	Private m_IsReadOnly As Boolean

	Public Overridable Property PromptOnDelete() As Boolean
		Get
			Return m_PromptOnDelete
		End Get
		Set(ByVal Value As Boolean)
			m_PromptOnDelete = Value
		End Set
	End Property
	Private m_PromptOnDelete As Boolean = True
#End Region

#Region "Public Core Methods"
	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		If Not FormBase.HelpActive Then
			Me.btnHelp.Visible = False
		End If

	End Sub

	''' <summary>
	''' Setting Abort before closing lets Accept and Cancel recognise a dialog that is already being
	''' torn down and skip their own work.
	''' </summary>
	Public Overridable Sub Abort()
		Me.DialogResult = DialogResult.Abort

		CloseDialog()
	End Sub

	Public Overridable Function Accept() As DialogBaseResult

		' An aborted dialog, for instance after a delete, reports OK without saving so the close
		' is not blocked.
		If Me.DialogResult = DialogResult.Abort Then
			Return DialogBaseResult.OK
		End If

		Dim Result As DialogBaseResult = Save()

		If Result = DialogBaseResult.OK Then
			' Insert, Update or an Accepting handler may call Abort during Save; the abort is then
			' kept instead of being overwritten with OK.
			If Me.DialogResult = DialogResult.Abort Then
				Return Result
			End If

			Me.DialogResult = DialogResult.OK

			CloseDialog()
		End If

		Return Result
	End Function

	Public Overridable Sub Cancel()
		If Me.DialogResult = DialogResult.Abort Then Exit Sub

		Me.DialogResult = DialogResult.Cancel

		CloseDialog()
	End Sub

	Public Overridable Sub CloseDialog()

		Me.Close()

	End Sub

	Public Overridable Sub Create()

	End Sub

	Public Overridable Function Deactivate(Optional ByVal activate As Boolean = False) As Boolean
		Return False
	End Function

	Public Overridable Function Delete() As Boolean
		Return False
	End Function


	Public Overridable Function Insert() As Object
		Return Nothing
	End Function

	Public Overridable Sub LoadDialog()

	End Sub


	''' <summary>
	''' Returns Invalid when validation fails, Cancelled when Insert yields Nothing or Update
	''' returns False, and otherwise whatever the Accepting handlers leave in the ByRef result,
	''' which starts as OK.
	''' </summary>
	Protected Overridable Function Save() As DialogBaseResult
		Dim Result As DialogBaseResult
		Dim newid As Object

		If Not Me.Validate(True) Then Return DialogBaseResult.Invalid

		Result = DialogBaseResult.OK

		If InsertMode Then
			newid = Insert()
			If newid IsNot Nothing Then
				' The key from Insert is stored before Accepting fires, so handlers already see
				' it.
				Me.IndexValue = newid
				' Handlers get Result ByRef; any value other than OK is returned as is and Dirty
				' stays set, so the close prompt can still appear.
				RaiseEvent Accepting(Me, Result)
				If Result <> DialogBaseResult.OK Then
					Return Result
				End If
				Me.Dirty = False
				Return DialogBaseResult.OK
			Else
				Result = DialogBaseResult.Cancelled
			End If
		Else
			If Update() Then
				RaiseEvent Accepting(Me, Result)
				If Result <> DialogBaseResult.OK Then
					Return Result
				End If
				Me.Dirty = False
				Return DialogBaseResult.OK
			Else
				Result = DialogBaseResult.Cancelled
			End If
		End If

		Return Result
	End Function


	Public Overridable Function Update() As Boolean
		Return False
	End Function

#End Region

#Region "Event Declarations"

	Public Shadows Event Accepted(ByVal form As DialogBase)
	Public Shadows Event Accepting(ByVal form As DialogBase, ByRef cancel As DialogBaseResult)

#End Region

#Region "Event Handling Code"
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		' A read-only dialog opened for insert shows a notice and closes with Dirty cleared, so
		' OnClosing does not ask to save.
		If Me.InsertMode AndAlso Me.IsReadOnly Then
			MessageBox.Show("Sie verfügen nicht über die Lizenz, diese Funktion auszuführen.", "Lizenzhinweis", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Me.Dirty = False
			Me.Close()
		End If
		MyBase.OnLoad(e)

		' Insert mode hides the delete button and calls Create; otherwise LoadDialog fills the
		' fields for the existing record.
		If Me.InsertMode Then
			Me.btnDelete.Visible = False
			Create()
		Else
			LoadDialog()
		End If

		' Cleared after Create or LoadDialog so that filling the controls is not counted as a user
		' edit.
		Me.Dirty = False
	End Sub

	Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
		If Me.Dirty Then
			Me.BringToFront()
			' Cancel keeps the form open, No closes without saving, and Yes keeps the form open
			' unless Accept returns OK, in which case Accepted is raised.
			Select Case MessageBox.Show("Wollen Sie die Änderungen speichern?", Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
				Case DialogResult.Cancel
					e.Cancel = True
					Exit Sub
				Case DialogResult.No
				Case DialogResult.Yes
					If Accept() <> DialogBaseResult.OK Then
						e.Cancel = True
						Exit Sub
					Else
						RaiseEvent Accepted(Me)
						Exit Sub
					End If
			End Select
		Else
			' A clean close after Accept set DialogResult to OK still reports Accepted to
			' listeners.
			If Me.DialogResult = DialogResult.OK Then
				RaiseEvent Accepted(Me)
			End If
		End If

		MyBase.OnClosing(e)
	End Sub

	Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
		' Alt+S goes through the same handler as a toolbar click, and only while the save button
		' is enabled.
		If ModifierKeys = Keys.Alt Then
			Select Case charCode
				Case "s"c
					If Me.btnSave.Enabled Then
						CommandButtonClickHandler(Me, New DotNetWidgets.DotNetToolbarItemClickEventArgs(Me.btnSave))
						Return True
					End If
			End Select
		End If

		Return MyBase.ProcessDialogChar(charCode)
	End Function

	Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
		Select Case keyData
			Case Keys.Enter
				' Enter saves only when CanEnter approves the current controls; the key is still
				' passed on to the base class afterwards.
				If Me.btnSave.Enabled AndAlso CanEnter(Me.Controls) Then
					Accept()
				End If
			Case Keys.Escape
				' Escape is consumed here so the base class does not act on it as well.
				Cancel()
				Return True
		End Select

		Return MyBase.ProcessDialogKey(keyData)
	End Function


	''' <summary>
	''' Lets derived classes raise Accepting, since the event can only be raised from this class.
	''' </summary>
	Protected Overridable Sub RaiseAccepting(ByRef result As DialogBaseResult)
		RaiseEvent Accepting(Me, result)
	End Sub

	Private Sub CommandButtonClickHandler(sender As Object, e As DotNetWidgets.DotNetToolbarItemClickEventArgs) Handles barCommand.ButtonClick
		If Me.barCommand.Enabled Then
			' An item that is not a DotNetToolbarButtonItem makes the cast throw; that exception
			' is caught and the click is ignored.
			Try
				' Buttons are told apart by ImageIndex: 0 saves, 1 deletes and then aborts the
				' dialog, 2 opens help.
				Select Case DirectCast(e.Button, DotNetWidgets.DotNetToolbarButtonItem).ImageIndex
					Case 0
						Me.Accept()
					Case 1
						If Me.Delete Then
							' Dirty is cleared before Abort so that the close after a delete does
							' not prompt to save.
							Me.Dirty = False
							Me.Abort()
						End If

					Case 2
						OnHelp()
				End Select
			Catch ex As System.InvalidCastException When Not TypeOf e.Button Is DotNetWidgets.DotNetToolbarButtonItem
			End Try
		End If
	End Sub
#End Region

End Class
