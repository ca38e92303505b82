Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class HelpLinkTests

    ''' <summary>Hilfe → Handbuch hands the manual's address to the desktop's opener.</summary>
    <Fact>
    Public Sub HandbookAddressGoesToTheSystemsBrowser()
        Using boxes As New MessageBoxes, window As New MainForm
            Assert.Equal({"https://handbuch.hersteller.example/termine/"}, Opened(1, Sub() Control(Of MenuItem)(window, "menHandbuch").PerformClick()))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' So do F1 in a window (the manual), "Alle Informationen zu diesem Update" in UpdateInfoDialog
    ''' and the error dialog's "Bericht senden" (a mail whose text may hold quotes).
    ''' </summary>
    <Fact>
    Public Sub ManualUpdateAndErrorReportGoToTheSystemsOpener()
        FormBase.HelpActive = True
        Using boxes As New MessageBoxes,
              update As New UpdateInfoDialog With {.DownloadLink = "https://download.updates.example/info"},
              fehler As New ExceptionDialog With {.Exception = New KeyNotFoundException("The given key 'X' was not present")}
            update.Show()
            fehler.Show()
            Dim link As LinkLabel = Control(Of LinkLabel)(update, "linkUpdate")
            Dim addresses As String() = Opened(3, Sub()
                                                      update.OnHelp()
                                                      GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                                                      Control(Of Button)(fehler, "btnReport").PerformClick()
                                                  End Sub)
            Array.Sort(addresses)
            Assert.Equal({"https://download.updates.example/info", "https://manual.example/help/"}, addresses.Take(2))
            Assert.StartsWith("mailto:", addresses(2))
            Assert.Contains("'X'", addresses(2))
            Assert.Equal("", boxes.ToString())
        End Using
        FormBase.HelpActive = False
    End Sub

    ''' <summary>
    ''' The addresses that the action hands to the desktop's opener (xdg-open, here one on PATH that
    ''' notes each), once count of them arrived or after 5 seconds.
    ''' </summary>
    Private Shared Function Opened(count As Integer, action As Action) As String()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "h28-xdg-" & Guid.NewGuid().ToString("N"))
        Dim notes As String = Path.Combine(folder, "opened")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & notes & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(folder, "xdg-open")).WaitForExit()
        Dim path0 As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ":" & path0)
        Try
            action()
            For i As Integer = 1 To 50
                If File.Exists(notes) AndAlso File.ReadAllLines(notes).Length >= count Then Exit For
                Thread.Sleep(100)
            Next
            Return If(File.Exists(notes), File.ReadAllLines(notes), {})
        Finally
            Environment.SetEnvironmentVariable("PATH", path0)
            Directory.Delete(folder, True)
        End Try
    End Function

End Class
