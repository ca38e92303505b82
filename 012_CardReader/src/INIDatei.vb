Imports System.IO
Imports System.Text

''' <summary>
''' Reads and writes single values of an ini file (section, key, value). The file is read and
''' written whole with the system's default encoding, as the requesting program writes it.
''' </summary>
Public Class INIDatei

    Private _Pfad As String = ""

    Public Property Pfad() As String
        Get
            Return _Pfad
        End Get
        Set(ByVal Value As String)
            _Pfad = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the value of key in section, or an empty string. Names are compared without case.
    ''' </summary>
    Public Function WertLesen(ByVal sektion As String, ByVal schluessel As String) As String
        Dim inSection As Boolean = False
        For Each line As String In Zeilen()
            Dim text As String = line.Trim
            If text.StartsWith("[") Then
                inSection = String.Compare(text.Trim("["c, "]"c), sektion, True) = 0
            ElseIf inSection AndAlso text.Contains("=") Then
                If String.Compare(text.Substring(0, text.IndexOf("=")).Trim, schluessel, True) = 0 Then
                    Return text.Substring(text.IndexOf("=") + 1)
                End If
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Sets key in section to value: an existing line is replaced, else the key is added at the
    ''' end of its section, or the section is added at the end of the file.
    ''' </summary>
    Public Sub WertSchreiben(ByVal sektion As String, ByVal schluessel As String, ByVal wert As String)
        Dim lines As New List(Of String)(Zeilen())
        Dim sectionLine As Integer = -1
        Dim insertAt As Integer = lines.Count
        For i As Integer = 0 To lines.Count - 1
            Dim text As String = lines(i).Trim
            If text.StartsWith("[") Then
                If sectionLine >= 0 Then Exit For
                If String.Compare(text.Trim("["c, "]"c), sektion, True) = 0 Then sectionLine = i
            ElseIf sectionLine >= 0 AndAlso text.Contains("=") Then
                If String.Compare(text.Substring(0, text.IndexOf("=")).Trim, schluessel, True) = 0 Then
                    lines(i) = schluessel & "=" & wert
                    File.WriteAllLines(Me.Pfad, lines, Encoding.Default)
                    Return
                End If
            End If
            If sectionLine >= 0 AndAlso text > "" Then insertAt = i + 1
        Next
        If sectionLine < 0 Then
            lines.Add("[" & sektion & "]")
            insertAt = lines.Count
        End If
        lines.Insert(insertAt, schluessel & "=" & wert)
        File.WriteAllLines(Me.Pfad, lines, Encoding.Default)
    End Sub

    Private Function Zeilen() As String()
        If Not File.Exists(Me.Pfad) Then Return New String() {}
        Return File.ReadAllLines(Me.Pfad, Encoding.Default)
    End Function

End Class
