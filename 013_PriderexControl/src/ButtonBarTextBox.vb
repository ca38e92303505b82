' Single-use rename box with centered multiline text that remembers its starting text so Escape
' can restore it. Tab and Escape raise LostFocus so the owning bar commits the edit.
Option Strict On
Imports System.Windows.Forms
Public Class ButtonBarTextBox
	Inherits TextBoxEx
	Private m_SaveText As String
	Public Sub New(Optional ByVal text As String = "")
		MyBase.New()
		TextAlign = HorizontalAlignment.Center
		Multiline = True
		m_SaveText = text
		Me.Text = text
	End Sub

	Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
		Select Case keyData
			Case Keys.Tab
				OnLostFocus(New EventArgs)
			Case Keys.Escape
				Me.Text = m_SaveText
				OnLostFocus(New EventArgs)
		End Select
		Return MyBase.ProcessDialogKey(keyData)
	End Function


End Class 'ButtonBarTextBox
