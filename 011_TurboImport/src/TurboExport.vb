''' <summary>
''' Writes a GDT record for a section code and database id to the configured import file in the GDT
''' folder. Sections other than 6301 and 6310 write nothing, and a NotSupportedException is shown as
''' a message.
''' </summary>
Public Class TurboExport
	Sub Export(ByVal section As Integer, ByVal value As Integer)
		Dim r As Record = Nothing
		Try
			Select Case section
				Case "6301"
					r = New Patient_6301(value)
				Case "6310"
					r = New Response_6310(value)
			End Select
			If r IsNot Nothing Then
				Dim filename As String = Settings.GdtFolder & "\" & Settings.ImportFile
				r.ToFile(filename)
			End If
		Catch ex As NotSupportedException
			MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Fehler")
		End Try
	End Sub

End Class
