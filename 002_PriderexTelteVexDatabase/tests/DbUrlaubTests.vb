Imports Xunit

Public Class DbUrlaubTests

    <Fact>
    Public Sub LeaveDaysAreTheWorkingDaysOfThePlanWithoutHolidays()
        TelteVexDatabase.Open()
        ' An employee working Monday to Friday 8 to 12 (weekly plan, status 201 ARBEITSZEIT), and
        ' Ascension Day (Thursday 9 May 2024) as a holiday.
        Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "UR", "@nachname", "Urlaub", "@vorname", "Uta")
        For tag As Integer = 1 To 5
            TelteVexDatabase.Insert("PRC_INSERT_PLAN", "@typ", 1, "@wochentag", tag, "@beginn", #1/1/1900 8:00:00 AM#, "@ende", #1/1/1900 12:00:00 PM#,
                                    "@mit_id", mitId, "@wert", 201, "@status", "ARBEITSZEIT", "@timestamp", #1/1/2024#)
        Next
        TelteVexDatabase.Insert("PRC_INSERT_TERMIN_FEIERTAG", "@datum", #5/9/2024#, "@text", "Christi Himmelfahrt")

        Dim urlaub As New DbUrlaub With {.Id = mitId}
        Assert.Equal("Urlaub, Uta", urlaub.Name)
        ' Monday 6 to Sunday 12 May, given either way round.
        Assert.Equal(4, urlaub.GetAnzahlTage(#5/12/2024#, #5/6/2024#))
        Assert.Equal(1, urlaub.GetAnzahlTage(#5/10/2024#, #5/10/2024#))
    End Sub

End Class
