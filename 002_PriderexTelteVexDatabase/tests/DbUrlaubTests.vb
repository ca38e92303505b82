Imports Priderex.Common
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

    ''' <summary>A new year copies the entitlement of the employee's last year with a row.</summary>
    <Fact>
    Public Sub CopyLastEntryAddsTheNewYearWithLastYearsDays()
        TelteVexDatabase.Open()
        Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "UK", "@nachname", "Urlaub", "@vorname", "Kai")
        DbCommand.ExecuteNonQuery("insert into ST_MITARBEITER_URLAUB (MUR_MIT_ID, MUR_JAHR, MUR_ANZAHL, MUR_VERFALL) values (" & mitId & ", 2024, 28, '2025-03-31')", False)
        Dim urlaub As New DbUrlaub With {.Id = mitId}
        Assert.True(CBool(GetType(DbUrlaub).GetMethod("CopyLastEntry", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(urlaub, {2025})))
        Assert.Equal(28, DataConvert.ReadInteger(DbCommand.ExecuteScalar("select MUR_ANZAHL from ST_MITARBEITER_URLAUB where MUR_MIT_ID = " & mitId & " and MUR_JAHR = 2025", False)))
    End Sub

End Class
