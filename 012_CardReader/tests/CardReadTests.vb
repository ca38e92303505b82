Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading
Imports ICSharpCode.SharpZipLib.GZip
Imports Xunit

Public Class CardReadTests

    ''' <summary>
    ''' Sample card files, resolved from the test assembly's folder and written with forward slashes
    ''' so the path also works for mono on Unix.
    ''' </summary>
    Private Shared ReadOnly Stubs As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(CardReadTests).Assembly.Location), "..\..\..\..\stubs\CardTerminal\cards\egk").Replace("\", "/"))
    Private Shared ReadOnly Program As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(CardReadTests).Assembly.Location), "..\..\..\src\bin\Debug").Replace("\", "/"))

    ''' <summary>A read reply as the card gives it: length, gzip data, padding, status word.</summary>
    Private Shared Function Reply(ByVal xmlFile As String) As Byte()
        Dim gz As New MemoryStream
        Using zip As New GZipOutputStream(gz)
            Dim xml As Byte() = File.ReadAllBytes(Path.Combine(Stubs, xmlFile))
            zip.Write(xml, 0, xml.Length)
        End Using
        Dim data As Byte() = gz.ToArray
        ' A two-byte big-endian length of the gzip data comes first; for example, 300 bytes give 1
        ' and 44.
        Dim result As New List(Of Byte) From {CByte(data.Length \ 256), CByte(data.Length Mod 256)}
        result.AddRange(data)
        ' Two padding bytes, then the status word &H90 &H00.
        result.AddRange(New Byte() {0, 0, &H90, 0})
        Return result.ToArray
    End Function

    <Fact>
    Public Sub EgkDataFilesFillTheCard()
        ' A fixed de-DE culture keeps any culture-dependent formatting in Fill the same on every
        ' machine.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Dim card As New CardReader.Card
        ' The personal and the insurance data files fill one Card, in the order Lesen reads them.
        CardReader.EGKTools.Fill(card, Reply("PD.xml"))
        CardReader.EGKTools.Fill(card, Reply("VD.xml"))
        Assert.Equal("Jürgen", card.Vorname)
        Assert.Equal("Mustermann", card.Nachname)
        Assert.Equal("männlich", card.Geschlecht)
        Assert.Equal("12.08.1964", card.GebDatum)
        Assert.Equal("Hauptstraße 7", card.Strasse)
        Assert.Equal("A123456789", card.VersNummer)
        Assert.Equal("109999999", card.IK)
        Assert.Equal("Musterkasse Berlin", card.Kasse)
        Assert.Equal("12/2030", card.Gueltigkeit)
        Assert.Equal(CardReader.Card.CardType.EGK, card.KartenTyp)
    End Sub

    <Fact>
    Public Sub ReplyWithErrorStatusThrowsItsCode()
        ' A two-byte reply is only the status word; &H6A82 is 106 * 256 + 130 = 27266, which the
        ' message must carry.
        Dim ex = Assert.Throws(Of Exception)(Sub() CardReader.EGKTools.Fill(New CardReader.Card, New Byte() {&H6A, &H82}))
        Assert.Contains("27266", ex.Message)
    End Sub

    <Fact>
    Public Sub ReplyWithCorruptGzipDataThrows()
        Dim data As Byte() = Reply("PD.xml")
        ' The last four bytes are padding and status, so data.Length - 12 is the first byte of the
        ' gzip trailer's CRC32; flipping one bit makes the checksum fail.
        data(data.Length - 12) = data(data.Length - 12) Xor CByte(1)
        Dim ex = Assert.Throws(Of Exception)(Sub() CardReader.EGKTools.Fill(New CardReader.Card, data))
        Assert.Contains("Fehler beim Einlesen der Kartendaten", ex.Message)
    End Sub

    <Fact>
    Public Sub KvkTemplateFillsTheCard()
        ' The template tag, then a length byte that is filled in once all fields are added.
        Dim data As New List(Of Byte) From {&H60, 0}
        For Each field In {New KeyValuePair(Of Byte, String)(&H87, "M}ller"), New KeyValuePair(Of Byte, String)(&H85, "J~rg"),
                           New KeyValuePair(Of Byte, String)(&H88, "01021950"), New KeyValuePair(Of Byte, String)(&H8D, "1299")}
            data.Add(field.Key)
            data.Add(CByte(field.Value.Length))
            data.AddRange(Encoding.ASCII.GetBytes(field.Value))
        Next
        ' The template length counts the bytes after the tag and the length byte.
        data(1) = CByte(data.Count - 2)
        data.AddRange(New Byte() {&H90, 0})
        Dim card As New CardReader.Card
        CardReader.KVKTools.Fill(card, data.ToArray)
        Assert.Equal("Müller", card.Nachname)
        ' "J~rg" decodes to "Jßrg", which is the expected value built here.
        Assert.Equal("Jörg".Replace("ö", "ß"), card.Vorname)
        Assert.Equal("01.02.1950", card.GebDatum)
        Assert.Equal("12/2099", card.Gueltigkeit)
        Assert.Equal(CardReader.Card.CardType.KVK, card.KartenTyp)
    End Sub

    ''' <summary>Runs CardRead.exe as the main program does, on a request ini, against the stand-in
    ''' terminal with the sample card, until it exits or has written Code. first > 0 makes the
    ''' terminal give the first read in fragments.</summary>
    Private Shared Function Run(ByVal ctApi As String, Optional ByVal first As Integer = 0) As String
        ' Each run gets its own file, so tests running in parallel do not share a request ini.
        Dim ini As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".ini")
        File.WriteAllText(ini, "[Versichertenkarte]" & vbCrLf & "Lesegerät=CT-API-EGK" & vbCrLf & "CT-API=" & ctApi & vbCrLf &
                          "Modus=Stationaer" & vbCrLf & "Schnittstelle=1" & vbCrLf, Encoding.UTF8)
        ' CardRead.exe runs under mono with the ini path quoted, as the calling program passes it.
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(Program, "CardRead.exe") & """ """ & ini & """")
        ' Environment variables reach the child process only when the shell is not used.
        start.UseShellExecute = False
        ' These tell the terminal library which card data to give and how to split the first read.
        start.EnvironmentVariables("CTAPI_CARD") = Stubs
        start.EnvironmentVariables("CTAPI_FIRST") = first.ToString
        ' A UTF-8 locale makes the program's Encoding.Default UTF-8, matching how this test writes
        ' and reads the ini.
        start.EnvironmentVariables("LANG") = "C.UTF-8"
        Using p As Process = Process.Start(start)
            ' Waits up to 300 × 100 ms = 30 s. Finding Code= ends the wait early, since after an
            ' error the program may keep its window open.
            For i As Integer = 1 To 300
                If p.WaitForExit(100) OrElse File.ReadAllText(ini, Encoding.UTF8).Contains("Code=") Then Exit For
            Next
            If Not p.HasExited Then p.Kill()
        End Using
        ' Code is not the last key written (Fehler follows), so a short pause lets the remaining
        ' writes finish before the ini is read.
        Thread.Sleep(200)
        Dim text As String = File.ReadAllText(ini, Encoding.UTF8)
        File.Delete(ini)
        Return text
    End Function

    <Fact>
    Public Sub CardReadAnswersTheRequestIniWithThePerson()
        Dim text As String = Run(Path.Combine(Program, "libctapi.so"))
        ' The request keys must survive the answer being written into the same section.
        Assert.Contains("CT-API=", text)
        Assert.Contains("Nachname=Mustermann", text)
        Assert.Contains("Vorname=Jürgen", text)
        Assert.Contains("GebDatum=12.08.1964", text)
        Assert.Contains("Geschlecht=männlich", text)
        Assert.Contains("IK=109999999", text)
        Assert.Contains("Code=0", text)
    End Sub

    <Fact>
    Public Sub ReplyInFragmentsGivesThePerson()
        ' 200 makes the first read arrive in fragments.
        Dim text As String = Run(Path.Combine(Program, "libctapi.so"), 200)
        Assert.Contains("Nachname=Mustermann", text)
        Assert.Contains("Code=0", text)
    End Sub

    <Fact>
    Public Sub MissingCtApiLibraryAnswersWithTheInitError()
        Dim text As String = Run(Path.Combine(Program, "fehlt.so"))
        ' The library cannot be loaded, so the Catch writes Lesen's starting code INIT_ERROR,
        ' which the test expects as 2, and no card data.
        Assert.Contains("Code=2", text)
        Assert.DoesNotContain("Nachname=", text)
    End Sub

End Class
