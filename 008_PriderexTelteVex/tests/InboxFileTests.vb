Imports System.IO
Imports Priderex.Common
Imports Xunit

''' <summary>
''' Same xUnit collection as InboxFileDatabaseTests, so the two never set XmlInterface.IniFileName
''' at once.
''' </summary>
<Collection("XmlInterface.IniFileName")>
Public Class InboxFileTests

    ''' <summary>
    ''' xUnit makes a new instance per test, so each test gets a folder of its own.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "spimport_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        ' Mono has no OleDb; the interface's connections are SqlClient ones.
        DbConnection.Provider = DataProvider.SqlClient
        Directory.CreateDirectory(Folder)
        ' The interface is switched off, so no record reaches a database.
        Dim ini As String = Path.Combine(Folder, "sp.ini")
        File.WriteAllText(ini, "[TelteVex]" & vbCrLf & "Active=0" & vbCrLf)
        XmlInterface.IniFileName = ini
    End Sub

    Private Function Inbox(name As String, text As String) As String
        Dim file As String = Path.Combine(Folder, name)
        IO.File.WriteAllText(file, text)
        Return file
    End Function

    <Fact>
    Public Sub HandledFileIsDeleted()
        Dim file As String = Inbox("1.ini", "[DeleteXml]" & vbCrLf & "Key=<patient mandant=""1"" nachname=""A"" vorname=""B"" geburtsdatum=""01.01.1970"" />" & vbCrLf)
        ' With the interface off, nothing is written, yet the file still counts as handled and is
        ' deleted.
        Call New SPImportHandler().ImportFile(file)
        Assert.Empty(Directory.GetFiles(Folder, "1.*"))
    End Sub

    <Fact>
    Public Sub FileWithNothingHandledIsKeptAsErr()
        ' CheckXml handles only patients and Aufträge.
        Dim file As String = Inbox("2.ini", "[CheckXml]" & vbCrLf & "Key=<kategorie mandant=""1"" name=""K"" />" & vbCrLf)
        Call New SPImportHandler().ImportFile(file)
        ' A file nothing could handle is not deleted; only its copy with the .err extension
        ' remains.
        Assert.Equal({Path.Combine(Folder, "2.err")}, Directory.GetFiles(Folder, "2.*"))
    End Sub

End Class
