Imports System.IO
Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class SicherungTests

    ''' <summary>
    ''' Datei → Sichern on the server's own machine: the backup dialog writes the database into the
    ''' folder chosen there.
    ''' </summary>
    <Fact>
    Public Sub BackupIsWrittenIntoTheChosenFolder()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "sicherung_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(folder)
        Using boxes As New MessageBoxes, answer As New Timer With {.Interval = 200}, window As New MainForm()
            ' The user picks the folder and answers Ja; a dialog still open after that is left with Nein.
            Dim answered As Boolean = False
            AddHandler answer.Tick, Sub()
                                        For Each dialog As SicherungDialog In Application.OpenForms.OfType(Of SicherungDialog)().ToArray()
                                            If Not Control(Of TextBoxBase)(dialog, "txtOrdner").Enabled Then Continue For
                                            If answered Then dialog.DialogResult = DialogResult.No : Continue For
                                            answered = True
                                            Control(Of TextBoxBase)(dialog, "txtOrdner").Text = folder
                                            Control(Of Button)(dialog, "btnYes").PerformClick()
                                        Next
                                    End Sub
            answer.Start()
            Control(Of MenuItem)(window, "menSichern").PerformClick()
            Assert.Equal("Datensicherung: Die Sicherung wurde erfolgreich durchgeführt.", boxes.ToString())
        End Using
        Dim backup As String = Directory.GetFiles(folder, DbCommand.DefaultConnection.InitialCatalog & "_*.bak").Single()
        Assert.True(New FileInfo(backup).Length > 0)
        Directory.Delete(folder, True)
    End Sub

End Class
