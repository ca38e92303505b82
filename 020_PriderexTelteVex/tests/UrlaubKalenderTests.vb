Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class UrlaubKalenderTests

    ''' <summary>
    ''' Leave booked from Monday to Wednesday marks each of its days in the calendar
    ''' (MainForm.GetVacations), and stays one leave of three days in the leave list.
    ''' </summary>
    <Fact>
    Public Sub EveryDayOfALeaveIsMarkedInTheCalendar()
        Using boxes As New MessageBoxes
            Dim mitarbeiter As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "UK", "@nachname", "Urlaub", "@vorname", "Ulf")
            Dim urlaub As New DbUrlaub With {.Id = mitarbeiter}
            urlaub.Insert(#7/1/2030#, #7/3/2030#)
            Using window As New MainForm
                window.GetVacations()
            End Using
            For Each tag As Date In {#7/1/2030#, #7/2/2030#, #7/3/2030#}
                Assert.Contains(mitarbeiter & " " & tag.ToShortDateString, CalendarBase.Vacations.Cast(Of String))
            Next
            Dim von, bis As Date
            urlaub.GetUrlaubszeitraum(#7/2/2030#, von, bis)
            Assert.Equal({#7/1/2030#, #7/3/2030#}, {von, bis})
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
