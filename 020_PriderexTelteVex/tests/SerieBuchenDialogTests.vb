Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Xunit

<Collection("Database")>
Public Class SerieBuchenDialogTests

    <Fact>
    Public Sub SeriesOfThreeDatesListsItsThreeBookedAppointments()
        Using boxes As New MessageBoxes
            Dim start As Date = Today.AddDays(1)
            Using dialog As New SerieBuchenDialog With {.Serie = Serien.Define(start, 3)}
                dialog.Show(False)
                Dim termine As DataTable = CType(Control(Of GridExBase)(dialog, "grdTermin").DataSource, DataSet).Tables(0)
                Assert.Equal({start.AddHours(9), start.AddDays(7).AddHours(9), start.AddDays(14).AddHours(9)},
                             termine.Rows.Cast(Of DataRow).Select(Function(row) CDate(row("TER_BEGINN"))))
                Assert.Equal("3 Termine gebucht", Control(Of Label)(dialog, "lblAnzahl").Text)
                Assert.True(Control(Of Button)(dialog, "btnOK").Enabled)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>Dates beyond the appointment horizon are not booked yet: nothing to keep.</summary>
    <Fact>
    Public Sub OkIsDisabledWhenNothingIsBooked()
        Using boxes As New MessageBoxes
            Using dialog As New SerieBuchenDialog With {.Serie = Serien.Define(Today.AddDays(200), 3)}
                dialog.Show(False)
                Assert.Equal("0 Termine gebucht", Control(Of Label)(dialog, "lblAnzahl").Text)
                Assert.False(Control(Of Button)(dialog, "btnOK").Enabled)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class

Public Module Serien
    ''' <summary>
    ''' Defines an administrative series (or one of type typ) as SerieDialog does (AppointmentPattern →
    ''' PRC_INSERT_SERIE_DEFINITION): weekly on start's weekday at 9:00 for 30 minutes, ending after count
    ''' dates (0: without end), the end date left empty as in SerieDialog's designer. Returns its SER_ID.
    ''' </summary>
    Public Function Define(start As Date, count As Integer, Optional typ As TerminTyp = TerminTyp.VERWALTUNG) As Integer
        Using pattern As New AppointmentPattern With {.StartDate = start, .Beginn = start.AddHours(9), .Dauer = 30, .EndCount = count, .EndDate = New Date(0)}
            pattern.Create()
            Return -Procedure("PRC_INSERT_SERIE_DEFINITION", "@typ", CInt(typ), "@muster", pattern.GetValues(),
                              "@farbe", 0, "@beginn", pattern.Beginn, "@dauer", 30, "@ende", pattern.EndDate.Add(pattern.Beginn.TimeOfDay),
                              "@hausbesuch", False, "@betreff", "Serie", "@text", "Teamsitzung", "@force", False, "@sms", 0)
        End Using
    End Function

    ''' <summary>Runs a procedure for the logged-in user and returns its return value (a new id is negative).</summary>
    Public Function Procedure(name As String, ParamArray values() As Object) As Integer
        Dim command As DbCommand = TelteVexDatabase.Procedure(name, New Object() {"@ben_kurz", DbConnection.UserName, "@anm_zeit", DbConnection.LoginTime}.Concat(values).ToArray())
        command.HasResult = True
        command.ShowErrors = True
        command.Execute()
        Return command.RetValue
    End Function
End Module
