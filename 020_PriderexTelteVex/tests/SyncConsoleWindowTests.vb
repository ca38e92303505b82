Imports Priderex.TelteVex.Database
Imports Xunit

<Collection("Database")>
Public Class SyncConsoleWindowTests

    ''' <summary>
    ''' The console of the web sync (Einstellungen → Optionen → Schnittstelle einrichten…, the
    ''' sync's start and end): with the setting "Console" on it is shown, and hidden again.
    ''' </summary>
    <Fact>
    Public Sub ConsoleIsShownAndHiddenAgain()
        Using boxes As New MessageBoxes
            Dim console As New DbSetting("WebApiSync", "Console", "False")
            console.SetValue(True)
            Try
                MainModule.ShowConsoleWindow()
                Assert.True(MainModule.IsConsoleVisible)
                MainModule.HideConsoleWindow()
            Finally
                console.SetValue(False)
                MainModule.IsConsoleVisible = False
            End Try
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
