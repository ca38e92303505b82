Imports Priderex.Common
Imports Xunit

<Collection("Database")>
Public Class SerieGridTests

    ''' <summary>
    ''' Kalender → Serien once a series exists: the list's own query keys its rows by SER_ID;ID and
    ''' names the series' weekdays (TAG); grouped by weekday (Wochentage) there is a row per weekday.
    ''' </summary>
    <Fact>
    Public Sub SeriesIsKeyedAndNamesItsWeekday()
        Dim start As New Date(2031, 3, 5)
        Dim serie As Integer = Serien.Define(start, 3)
        Using grid As New SerieGrid
            For Each wochentage As Boolean In {False, True}
                Dim serien As DataTable = Listed(grid, start, wochentage)
                Dim row As DataRow = serien.Rows.Find({serie, If(wochentage, 3, 0)})
                Assert.Equal("Mittwoch", CStr(row("TAG")))
            Next
        End Using
    End Sub

    ''' <summary>The rows of the list from start on, as SerieGrid.Fill asks for them.</summary>
    Private Shared Function Listed(grid As SerieGrid, start As Date, wochentage As Boolean) As DataTable
        Dim command As DbCommand = Control(Of DbCommand)(grid, "dbcSelect")
        command.GetParameter("@ben_kurz").Value = DbConnection.UserName
        command.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        command.GetParameter("@beginn").ValueObject = start
        command.GetParameter("@ende").ValueObject = start.AddDays(30)
        command.GetParameter("@wochentage").ValueObject = wochentage
        Dim data As New DataSet
        command.Fill(data)
        Assert.False(command.HasErrors)
        Return data.Tables("ST_SERIE")
    End Function

End Class
