Imports System.IO
Imports System.Threading
Imports Xunit

<Collection("Database")>
Public Class HelpLinkTests

    ''' <summary>
    ''' Hilfe → Handbuch hands the manual's address to the desktop's opener (xdg-open, here one on
    ''' PATH that notes what it is given).
    ''' </summary>
    <Fact>
    Public Sub HandbookAddressGoesToTheSystemsBrowser()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "h28-xdg-" & Guid.NewGuid().ToString("N"))
        Dim opened As String = Path.Combine(folder, "opened")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(folder, "xdg-open")).WaitForExit()
        Dim path0 As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ":" & path0)
        Try
            Using boxes As New MessageBoxes, window As New MainForm
                Control(Of MenuItem)(window, "menHandbuch").PerformClick()
                For i As Integer = 1 To 50
                    If File.Exists(opened) AndAlso New FileInfo(opened).Length > 0 Then Exit For
                    Thread.Sleep(100)
                Next
                Assert.Equal("https://handbuch.hersteller.example/termine/", File.ReadAllText(opened).Trim())
                Assert.Equal("", boxes.ToString())
            End Using
        Finally
            Environment.SetEnvironmentVariable("PATH", path0)
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
