Imports System.Reflection
Imports Priderex.Common
Imports Xunit

<Collection("Database")>
Public Class SerienVerlaengernTests

    ''' <summary>
    ''' A weekly series without end whose booked appointments stop after two weeks gets its next
    ''' dates booked at start, up to the appointment horizon (42 days from today).
    ''' </summary>
    <Fact>
    Public Sub SeriesEndingSoonIsExtendedAtStart()
        Using boxes As New MessageBoxes
            Dim start As Date = Today.AddDays(1)
            Dim serie As Integer = Serien.Define(start, 0)
            For Each datum As Date In {start, start.AddDays(7)}
                Assert.True(Serien.Procedure("PRC_INSERT_SERIE_TERMIN", "@ser_id", serie, "@datum", datum) < 0)
            Next
            Using splash As New SplashForm
                MainModule.SplashWindow = splash
                GetType(MainModule).GetMethod("SerienVerlaengern", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
                MainModule.SplashWindow = Nothing
            End Using
            Dim termine As New DataSet
            DbCommand.Fill(termine, "select TER_BEGINN from ST_TERMIN where TER_SER_ID = " & serie & " and TER_DELETED = 0 order by TER_BEGINN", False)
            Assert.Equal(Enumerable.Range(0, 6).Select(Function(week) start.AddDays(7 * week).AddHours(9)),
                         termine.Tables(0).Rows.Cast(Of DataRow).Select(Function(row) CDate(row("TER_BEGINN"))))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
