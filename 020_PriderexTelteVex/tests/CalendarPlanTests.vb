Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class CalendarPlanTests

    ''' <summary>
    ''' An employee's standard week (Monday to Friday 8:00-16:00 working time) shows in the day view,
    ''' in a week calendar of Monday and Saturday, and in PlanDialog's week; Saturday stays closed.
    ''' </summary>
    <Fact>
    Public Sub WorkingHoursShowInTheDayAndWeekViewsAndInPlanDialog()
        Dim mitId As Integer = Plaene.Mitarbeiter("PL")
        Dim woche As Integer = -Serien.Procedure("PRC_INSERT_KALENDER", "@typ", 1, "@name", "Woche PL")
        Serien.Procedure("PRC_INSERT_KALENDERSPALTE", "@kal_id", woche, "@mit_id", mitId, "@wochentag", 1, "@folge", 1)
        Serien.Procedure("PRC_INSERT_KALENDERSPALTE", "@kal_id", woche, "@mit_id", mitId, "@wochentag", 6, "@folge", 2)
        Dim tagesansicht As Integer = CInt(DbCommand.ExecuteScalar("select KAL_ID from ST_KALENDER where KAL_SYSTEM = 1", False))
        Dim montag As New Date(2031, 4, 7)
        Using boxes As New MessageBoxes, window As New MainWindowScope
            Assert.Equal({201}, Status(tagesansicht, montag, mitId))
            Assert.Equal({201, 102}, Status(woche, montag, mitId))
            Using dialog As New PlanDialog With {.Datum = montag, .Mitarbeiter = mitId}
                dialog.Show(False)
                Assert.Equal(5 * 480, Control(Of TimeStatusGrid)(dialog, "grdPlan").GetValueMinutes(201))
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' The plan status at 8:00 of each of the calendar's columns of the employee, found as
    ''' CalendarGrid finds it: the first plan row of the column's weekday and employee that holds the
    ''' time (102, closed, without one).
    ''' </summary>
    Private Shared Function Status(kalId As Integer, datum As Date, mitId As Integer) As Integer()
        Dim form As New CalendarForm(kalId, False) With {.Datum = datum}
        Dim grid As CalendarGrid = Control(Of CalendarGrid)(form, "CalendarGrid")
        Return Enumerable.Range(0, grid.Columns).Select(Function(i) grid.GetColumnInfo(i)).
            Where(Function(info) DataConvert.ReadInteger(info.Employee) = mitId).
            Select(Function(info) grid.PlanDataTable.Rows.Cast(Of DataRow).
                Where(Function(row) CInt(row("PLA_WOCHENTAG")) = info.WeekDay AndAlso DataConvert.ReadInteger(row("PLA_MIT_ID")) = mitId AndAlso
                                    CDate(row("PLA_BEGINN")).Hour <= 8 AndAlso CDate(row("PLA_ENDE")).Hour > 8).
                Select(Function(row) CInt(row("PLA_WERT"))).DefaultIfEmpty(102).First()).ToArray()
    End Function

End Class

Public Module Plaene
    ''' <summary>
    ''' An employee with a column in the day view and the standard week that the program's first
    ''' start writes (MainModule.AzureCreateMitarbeiter), here Monday to Friday 8:00-16:00 working
    ''' time, valid from 2020. Returns its MIT_ID.
    ''' </summary>
    Public Function Mitarbeiter(kurz As String) As Integer
        Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", kurz, "@nachname", "Plan " & kurz, "@tagesansicht", "1")
        For wochentag As Integer = 1 To 5
            Serien.Procedure("PRC_INSERT_PLAN", "@typ", 1, "@wochentag", wochentag, "@beginn", New Date(1900, 1, 1, 8, 0, 0), "@ende", New Date(1900, 1, 1, 16, 0, 0),
                             "@mit_id", mitId, "@wert", 201, "@status", "ARBEITSZEIT", "@timestamp", New Date(2020, 1, 1))
        Next
        Return mitId
    End Function
End Module
