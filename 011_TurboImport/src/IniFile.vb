Imports Priderex.Common

''' <summary>
''' Reads single values of an ini file; section and key names are compared without case. A
''' missing file or key gives the default.
''' </summary>
Public Class IniFile
    Private _path As String

    Public Sub New(path As String)
        _path = path
    End Sub

    Public Function GetString(section As String, key As String, [default] As String) As String
        If Not IO.File.Exists(_path) Then Return [default]
        Dim reader As New IniReader(_path)
        Try
            Do While reader.Read
                If String.Compare(reader.Section, section, True) = 0 AndAlso String.Compare(reader.Name, key, True) = 0 Then
                    Return reader.Value
                End If
            Loop
        Finally
            reader.Close()
        End Try
        Return [default]
    End Function

    Public Function GetInteger(section As String, key As String, [default] As Integer) As Integer
        Dim value As String = GetString(section, key, String.Empty)
        If IsNumeric(value) Then Return CInt(value)
        Return [default]
    End Function
End Class
