Imports Xunit

Public Class IniReaderTests

    <Fact>
    Public Sub ReadsNameValueLinesWithTheirSection()
        Dim file As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "; Kommentar" & vbCrLf & "[ system ]" & vbCrLf & vbCrLf & "  Express = 1 " & vbCrLf &
                             "ohne Gleichheitszeichen" & vbCrLf & "[Patient]" & vbCrLf & "S1=Kunde=Klient" & vbCrLf & "leer=")
        Dim found As New List(Of String)
        Using reader As New IniReader(file)
            While reader.Read()
                found.Add(reader.Section & "|" & reader.Name & "|" & reader.Value)
            End While
        End Using
        IO.File.Delete(file)
        ' Lines starting with ;, blank lines and lines without = are skipped. Section names, keys
        ' and values are trimmed. A line is split at its first = only, and an empty value is kept
        ' as "".
        Assert.Equal({"system|Express|1", "Patient|S1|Kunde=Klient", "Patient|leer|"}, found)
    End Sub

End Class
