Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class ToolbarSuchenTests

    ''' <summary>
    ''' A list in the main window (Leistungen): the toolbar shows its "Suchen:" box, and a text
    ''' typed there selects the first row it begins.
    ''' </summary>
    <Fact>
    Public Sub TextTypedInTheToolbarsSearchBoxSelectsItsRow()
        Using boxes As New MessageBoxes
            Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "ZUE", "@name", "Zügeltherapie", "@dauer", 20)
            Using window As New MainForm
                MainModule.MainWindow = window
                window.Show()
                ' As the calendar view (ShowHeute) leaves it: hidden, until a list shows it again.
                window.ToolBarForm.LocatorVisible = False
                window.ShowForm("Leistungen", Nothing)
                Dim toolbar As ToolBarForm = window.ToolBarForm
                Dim box As DotNetWidgets.DotNetToolbarTextBoxItem = toolbar.LocatorControl
                Assert.True(box.Control.Visible AndAlso box.Control.Parent Is box.Owner AndAlso box.Bounds.Width = box.ControlWidth, "no search box in the toolbar")

                toolbar.ActiveControl = box.Control
                box.Text = "ZU"
                Assert.Equal("ZUE", Control(Of GridExBase)(window.LeistungGrid, "grdLeistung").SelectedText)
                MainModule.MainWindow = Nothing
            End Using
            ' A new database has no opening hours yet, which the main window's calendar asks for.
            Assert.All(boxes.Texts, Sub(text) Assert.StartsWith("Öffnungszeiten prüfen:", text))
        End Using
    End Sub

End Class
