Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading
Imports Xunit

''' <summary>
''' Builds GDT text by hand and checks how TurboImport.RecordList reads it and how Record.ToFile
''' writes it back.
''' </summary>
Public Class GdtTests

    ''' <summary>One GDT line: three-digit length (with CRLF), field id, value.</summary>
    Friend Shared Function Line(ByVal id As String, ByVal value As String) As String
        ' The length counts 3 length digits, 4 id digits, the value and CRLF, so 9 plus the value;
        ' Line("3101", "Anna") gives "0133101Anna" and CRLF, 13 characters.
        Return (value.Length + 9).ToString("000") & id & value & vbCrLf
    End Function

    ''' <summary>A record of the given type whose 8100 field holds its length.</summary>
    Friend Shared Function Record(ByVal type As String, ParamArray fields As String()) As String
        Dim body As String = Line("9218", "02.10") & String.Join("", fields)
        ' The 8100 field counts the whole record, itself included; its "00000" placeholder is as
        ' long as the five digits written later, so the sum is already right. The header takes 13
        ' + 14 = 27 characters, plus the body.
        Dim length As Integer = Line("8000", type).Length + Line("8100", "00000").Length + body.Length
        Return Line("8000", type) & Line("8100", length.ToString("00000")) & body
    End Function

    Private Shared Function TempFile(ByVal text As String) As String
        Dim name As String = Path.GetTempFileName
        ' The test writes and reads files with Encoding.Default, so a value such as "Müller"
        ' compares equal on both sides.
        File.WriteAllText(name, text, Encoding.Default)
        Return name
    End Function

    <Fact>
    Public Sub NoticeRecordIsReadAndWrittenBackAsGdt()
        ' The German culture is set for this thread, so the result does not depend on the runner's
        ' culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Dim input As String = Record("6310", Line("3000", "00042"), Line("3101", "Müller"), Line("3102", "Anna"),
                                     Line("3103", "24121980"), Line("6228", "Termin: KG am 01.03.2024"))
        Dim inFile As String = TempFile(input)
        Dim outFile As String = Path.GetTempFileName
        ' GetTempFileName creates the file, so deleting it leaves a free name and ToFile writes a
        ' new file.
        File.Delete(outFile)
        Try
            Dim list As New TurboImport.RecordList(inFile)
            Assert.Equal(1, list.Count)
            Assert.IsType(Of TurboImport.Response_6310)(list(0))
            CType(list(0), TurboImport.Record).ToFile(outFile)

            Dim output As String = File.ReadAllText(outFile, Encoding.Default)
            ' The expected 8100 field is built from the output's own length, so this checks that
            ' ToFile writes a length that matches what it wrote.
            Assert.StartsWith(Line("8000", "6310") & Line("8100", output.Length.ToString("00000")) & Line("9218", "02.10"), output)
            Assert.Contains(Line("3000", "00042") & Line("3101", "Müller") & Line("3102", "Anna") & Line("3103", "24121980"), output)
            Assert.EndsWith(Line("6228", "Termin: KG am 01.03.2024"), output)
            ' What was written reads back as the same record.
            Dim again As New TurboImport.RecordList(outFile)
            Assert.IsType(Of TurboImport.Response_6310)(again(0))
        Finally
            File.Delete(inFile)
            File.Delete(outFile)
        End Try
    End Sub

    <Fact>
    Public Sub RecordsEndWhereTheirLengthFieldSays()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Dim inFile As String = TempFile(Record("6100", Line("3000", "7"), Line("3101", "Meier"), Line("3103", "01021990")) &
                                        Record("6302", Line("3000", "8"), Line("3106", "12345 Musterstadt")) &
                                        Record("9999", Line("3000", "9")))
        Try
            Dim list As New TurboImport.RecordList(inFile)
            ' Three records are written but only two are expected in the list: the record of type
            ' 9999 is not counted.
            Assert.Equal(2, list.Count)
            Assert.IsType(Of TurboImport.Patient_6100)(list(0))
            Assert.IsType(Of TurboImport.Request_6302)(list(1))
        Finally
            File.Delete(inFile)
        End Try
    End Sub

    <Fact>
    Public Sub MalformedLineThrowsSoTheFileIsKept()
        ' A valid record is followed by text that is no GDT line.
        Dim inFile As String = TempFile(Record("6100", Line("3000", "7")) & "kein GDT" & vbCrLf)
        Try
            ' ThrowsAny accepts an exception of any type, so only the fact that the constructor
            ' fails is checked.
            Assert.ThrowsAny(Of Exception)(Function() New TurboImport.RecordList(inFile))
        Finally
            File.Delete(inFile)
        End Try
    End Sub

End Class
