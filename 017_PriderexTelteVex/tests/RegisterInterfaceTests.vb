Imports System.IO
Imports Xunit

''' <summary>
''' RegisterInterface.exe run as a program: it hands regedit a REGEDIT4 file from %TEMP% that
''' first deletes the interface's keys and then one that imports them again.
''' </summary>
Public Class RegisterInterfaceTests

    <Fact>
    Public Sub WritesDeleteThenImportFileForRegedit()
        ' regedit is Windows' own: a script of that name on PATH appends each file it is handed to
        ' a log. TMPDIR gives the program a %TEMP% of its own.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "reginterface_" & Guid.NewGuid().ToString("N"))
        Try
            Directory.CreateDirectory(Path.Combine(folder, "tmp"))
            Dim log As String = Path.Combine(folder, "log")
            Dim regedit As String = Path.Combine(folder, "regedit.exe")
            File.WriteAllText(regedit, "#!/bin/sh" & vbLf & "cat ""$2"" >> """ & log & """" & vbLf & "printf '<end>' >> """ & log & """" & vbLf)
            Process.Start("chmod", "+x """ & regedit & """").WaitForExit()

            Dim exe As String = Path.Combine(Path.GetDirectoryName(GetType(RegisterInterfaceTests).Assembly.Location), "RegisterInterface.exe")
            Dim info As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False}
            info.EnvironmentVariables("PATH") = folder & ":" & Environment.GetEnvironmentVariable("PATH")
            info.EnvironmentVariables("TMPDIR") = Path.Combine(folder, "tmp")
            Using program As Process = Process.Start(info)
                ' On an error the program waits in a message box.
                If Not program.WaitForExit(30000) Then program.Kill()
                Assert.Equal(0, program.ExitCode)
            End Using
            ' Both regedit runs are awaited before the program ends.
            Dim handed As String() = {}
            For i As Integer = 1 To 50
                If File.Exists(log) Then handed = File.ReadAllText(log).Split({"<end>"}, StringSplitOptions.RemoveEmptyEntries)
                If handed.Length = 2 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal(2, handed.Length)

            Assert.Contains("REGEDIT4", handed(0))
            Assert.Contains("[-HKEY_CLASSES_ROOT\CLSID\{618FEE16-55BD-44CE-9D44-952EB5860588}]", handed(0))
            Assert.Contains("[-HKEY_CLASSES_ROOT\Priderex.TelteVex.XmlInterface]", handed(0))
            ' The temp file is removed afterwards.
            Assert.Empty(Directory.GetFiles(Path.Combine(folder, "tmp")))
            Dim written As String = handed(1).TrimStart(ChrW(&HFEFF))
            Assert.StartsWith("REGEDIT4", written)
            Assert.Contains("[HKEY_CLASSES_ROOT\Priderex.TelteVex.XmlInterface\CLSID]" & vbCrLf & "@=""{618FEE16-55BD-44CE-9D44-952EB5860588}""", written)
            Assert.Contains("[HKEY_CLASSES_ROOT\CLSID\{618FEE16-55BD-44CE-9D44-952EB5860588}\InprocServer32]" & vbCrLf & "@=""mscoree.dll""" & vbCrLf &
                            """Assembly""=""Priderex.TelteVex.Interface, Version=", written)
            Assert.Contains("""CodeBase""=""file:///" & Path.GetDirectoryName(exe).Replace("\", "/") & "/Priderex.TelteVex.Interface.dll""", written)
            Assert.DoesNotContain("[#", written)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
