Imports System.IO
Imports Priderex.Common
Imports Priderex.Common.OnlineUpdate
Imports Xunit

''' <summary>
''' The test also writes settings rows into ST_AUSWAHL, so it runs in the serialised Database
''' collection.
''' </summary>
<Collection("Database")>
Public Class OnlineUpdateTests

    ''' <summary>
    ''' The update check against the update server's stand-in (stubs/UpdateServer, serving a folder
    ''' of the test's own): a higher version is found over http (/TEST) and https and shown in
    ''' UpdateInfoDialog, its setup is downloaded with progress, the start's CheckToggles writes the
    ''' Features and Config entries into the settings; the program's own version is no update.
    ''' </summary>
    <Fact>
    Public Sub NewerVersionIsShownItsSetupLoadedAndTheTogglesWritten()
        ' A GUID in "N" form gives each run its own folder under the temp path, and Finally
        ' deletes it again.
        Dim root As String = Path.Combine(Path.GetTempPath(), "update_" & Guid.NewGuid().ToString("N"))
        Dim folder As String = Path.Combine(root, "TelteVex")
        Directory.CreateDirectory(folder)
        ' The running program's own assembly version is the value each update check compares
        ' against.
        Dim version As String = GetType(MainModule).Assembly.GetName().Version.ToString()
        ' serve rewrites version.json each time it is called, so the same running server can offer
        ' 99.1.0 first and the program's own version at the end.
        Dim serve = Sub(served As String) File.WriteAllText(Path.Combine(folder, "version.json"),
            "{""Product"": ""TelteVex"", ""Version"": """ & served & """, ""DownloadLink"": ""http://download.updates.example/TelteVex/"", " &
            """SetupUrl"": ""https://download.updates.example/TelteVex/TelteVexSetup.exe"", " &
            """Features"": {""terminprotokoll"": false}, ""Config"": {""global_timer"": ""7""}}")
        serve("99.1.0")
        ' The path climbs four folders up from the test assembly's folder to reach
        ' stubs/UpdateServer, so it depends on the build output layout.
        Dim server As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(OnlineUpdateTests).Assembly.Location), "..", "..", "..", "..", "stubs", "UpdateServer"))
        ' UPDATESERVER_ROOT points the script at root, and exit code 0 must mean the server is
        ' running after the script itself has ended.
        Dim start As New ProcessStartInfo("bash", """" & Path.Combine(server, "start.sh") & """") With {.UseShellExecute = False}
        start.EnvironmentVariables("UPDATESERVER_ROOT") = root
        Using started As Process = Process.Start(start)
            started.WaitForExit()
            Assert.Equal(0, started.ExitCode)
        End Using
        Try
            Dim shown As New List(Of String)
            ' Every 200 ms the timer records each open UpdateInfoDialog's caption and closes it,
            ' which ends the modal ShowUpdateInfoDialog call so the loop can go on.
            Using closer As New Timer With {.Interval = 200}
                AddHandler closer.Tick, Sub()
                                            For Each dialog As UpdateInfoDialog In Application.OpenForms.OfType(Of UpdateInfoDialog).ToArray()
                                                shown.Add(Control(Of Label)(dialog, "lblCaption").Text)
                                                dialog.Close()
                                            Next
                                        End Sub
                closer.Start()
                ' Each of the two Updater configurations must find the higher version on its own.
                For Each testConfig As Boolean In {True, False}
                    Dim updater As New Updater(testConfig)
                    Assert.True(updater.NewVersionAvailable(version))
                    ShowUpdateInfoDialog(updater.VersionFile)
                Next
            End Using
            ' One caption per configuration shows that both checks found 99.1.0.
            Assert.Equal({"Neue TelteVex Version (99.1.0)", "Neue TelteVex Version (99.1.0)"}, shown)

            ' As UpdateInfoDialog's Download does, with its progress bar's values kept.
            Dim percent As New Percent
            ' Task.Run moves the download off the UI thread, and .Result blocks until it is done,
            ' while Percent keeps the progress it reports.
            Dim setup As SetupFile = Task.Run(Function() New Updater().DownloadSetup("https://download.updates.example/TelteVex/TelteVexSetup.exe", percent)).Result
            Assert.Equal("TelteVexSetup.exe", setup.FileName)
            Assert.Equal(File.ReadAllBytes(Path.Combine(folder, "TelteVexSetup.exe")), setup.Content)

            ' CheckToggles reads the version.json that is still served, with 99.1.0, and stores
            ' its Features entry as FeatureToggle/Terminprotokoll and its Config entry
            ' global_timer as Global/timer.
            CheckToggles(False)
            Assert.Equal("False", CStr(DbCommand.ExecuteScalar("select AUS_WERT from ST_AUSWAHL where AUS_GRUPPE = 'FeatureToggle' and AUS_NAME = 'Terminprotokoll'", False)))
            Assert.Equal("7", CStr(DbCommand.ExecuteScalar("select AUS_WERT from ST_AUSWAHL where AUS_GRUPPE = 'Global' and AUS_NAME = 'timer'", False)))

            serve(version)
            ' An equal version counts as no update.
            Assert.False(New Updater(True).NewVersionAvailable(version))
            ' The last progress report from the download above was 100.
            Assert.Equal(100, percent.Value)
        Finally
            ' nginx -s stop tells the nginx running with this config and prefix to quit, and it
            ' sits in Finally so the server stops even after a failed assert.
            Process.Start("nginx", "-c /var/tmp/teltevex-update/nginx.conf -p /var/tmp/teltevex-update -s stop").WaitForExit()
            Directory.Delete(root, True)
        End Try
    End Sub

    ''' <summary>
    ''' Percent keeps only the most recent value that was reported.
    ''' </summary>
    Private Class Percent
        Implements IProgress(Of Integer)
        Public Value As Integer
        Public Sub Report(value As Integer) Implements IProgress(Of Integer).Report
            Me.Value = value
        End Sub
    End Class

End Class
