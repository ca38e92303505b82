''' <summary>
''' Holds a downloaded setup file's name and bytes. SaveTo writes the bytes to the given folder
''' under that name, stores the full path, and returns the same object so Run can follow at once.
''' Run starts the saved file with Process.Start only if that path exists, so calling Run before
''' SaveTo does nothing.
''' </summary>
Public Class SetupFile
	Public ReadOnly Property FileName() As String = ""
	Public ReadOnly Property Content() As Byte() = Nothing
	Private setupFilePath As String = ""
	Public Sub New(fileName As String, content As Byte())
		_FileName = fileName
		_Content = content
	End Sub
	Public Function SaveTo(ByVal path As String) As SetupFile
		If String.IsNullOrEmpty(path) Then
			Throw New ArgumentNullException("path")
		End If
		If String.IsNullOrEmpty(FileName) Then
			Throw New ArgumentNullException("FileName")
		End If
		If Content Is Nothing Then
			Throw New ArgumentNullException("Content")
		End If

		Me.setupFilePath = IO.Path.Combine(path, FileName)
		Try
			IO.File.WriteAllBytes(Me.setupFilePath, Me.Content)
		Catch ex As Exception
			Throw ex
		End Try

		Return Me
	End Function
	Public Sub Run()
		If IO.File.Exists(setupFilePath) Then
			Try
				Process.Start(setupFilePath)
			Catch ex As Exception
				Throw ex
			End Try
		End If
	End Sub
End Class
