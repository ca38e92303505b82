' Reads an INI file line by line, returning one name and value pair per Read call while Section
' holds the latest header seen.
Imports System.IO
Imports System.Text

Public Class IniReader
    Inherits StreamReader

#Region " Variables "

    Public Line As String
    Public Section As String
    Public Name As String
    Public Value As String

#End Region

#Region " Konstruktor "

    Public Sub New(ByVal path As String)
        MyBase.New(path, System.Text.Encoding.Default)
    End Sub

#End Region

#Region " Lesemethoden "

    ''' <summary>
    ''' Blank, comment and header lines and lines without "=" are skipped by recursing; the split is
    ''' at the first "=", so "a = b=c" gives Name "a" and Value "b=c".
    ''' </summary>
    Public Shadows Function Read() As Boolean
        ' Dateiende erreicht?
        If Me.Peek() < 0 Then Return False

        ' Zeile lesen
        Line = ReadLine().Trim()

        ' Leere Zeile?
        If Line <= "" Then Return Read()

        ' Sektion?
        If Line(0) = "[" Then
            Section = Line.Substring(1, Line.Length - 2).Trim()
            Return Read()
        End If

        ' Kommentar?
        If Line(0) = ";" Then Return Read()

        ' Ungültige Zeile?
        Dim pos As Integer = Line.IndexOf("=")
        If pos < 0 Then Return Read()
        Name = Line.Substring(0, pos).Trim
        Value = Line.Substring(pos + 1).Trim

        Return True
    End Function

#End Region

End Class
