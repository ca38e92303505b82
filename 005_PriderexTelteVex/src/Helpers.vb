''' <summary>
''' Delimit cuts a string to a maximum length and returns "" for Nothing. WriteDateTime renders a
''' nullable date as SQL CONVERT style 126 text, or as "null".
''' </summary>
Public Module Helpers

	Public Function Delimit(s As String, limit As Integer) As String
		If s Is Nothing Then Return ""
		Try
			If s.Length > limit Then Return s.Substring(0, limit)
		Catch
		End Try
		Return s
	End Function

	Public Function WriteDateTime(value As Nullable(Of DateTime)) As String
		If (Not value.HasValue) Then Return "null"
		If (value.Value = #12:00:00 AM#) Then value = New Date(1753, 1, 1)
		Dim s = String.Format("{0:o}", value.Value)
		s = s.Substring(0, s.Length - 4)
		Return "CONVERT(datetime, '" + s + "', 126)"
	End Function

End Module
