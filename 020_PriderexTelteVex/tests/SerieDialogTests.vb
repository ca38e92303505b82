Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Xunit

''' <summary>
''' The Database collection keeps this class from running in parallel with the other classes in that
''' collection.
''' </summary>
<Collection("Database")>
Public Class SerieDialogTests

    ''' <summary>
    ''' An existing series of a patient, whose service asks for no professional group,
    ''' qualification, room or device, opens with its own time, length and number of dates; a later
    ''' start time (Serie bearbeiten) moves its service by as much.
    ''' </summary>
    <Fact>
    Public Sub ExistingSeriesOpensWithItsValues()
        Using boxes As New MessageBoxes
            Dim start As Date = Today.AddDays(3)
            ' A new id is returned negative, so it is negated.
            Dim lei As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "KG-SD", "@name", "Krankengymnastik", "@dauer", 30)
            Dim pat As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Serie", "@vorname", "Sabine")
            ' The rows registered for PRC_INSERT_SERIE supply the patient (order 0) and the
            ' service (order 1) for the series Define creates next.
            Serien.Procedure("PRC_INSERT_PARAMETER", "@bereich", "PRC_INSERT_SERIE", "@folge", 0, "@name", "@pat_id", "@wert", pat.ToString)
            Serien.Procedure("PRC_INSERT_PARAMETER", "@bereich", "PRC_INSERT_SERIE", "@folge", 1, "@name", "@lei_id", "@wert", lei.ToString)
            ' The series runs weekly at 9:00 for 30 minutes and ends after 4 dates.
            Dim ser As Integer = Serien.Define(start, 4)
            ' The parameters are deleted right after Define, so later series are not tied to this
            ' patient and service.
            Serien.Procedure("PRC_DELETE_PARAMETER", "@bereich", "PRC_INSERT_SERIE")
            Using dialog As New SerieDialog With {.IndexValue = ser}
                dialog.Show()
                ' Define's values are expected back, here 9:00 and 9:30.
                Assert.Equal({start.AddHours(9), start.AddHours(9).AddMinutes(30)}, {dialog.Beginn, dialog.Beginn.AddMinutes(dialog.Dauer)})
                Assert.Equal(4, Control(Of Priderex.Control.AppointmentPattern)(dialog, "patSerie").EndCount)
                ' 10.25 hours is 10:15, a start 75 minutes later than 9:00.
                Control(Of DateTimePicker)(Control(Of Priderex.Control.AppointmentPattern)(dialog, "patSerie"), "dtpBeginn").Value = start.AddHours(10.25)
                ' The service's SER_BEGINN must follow the new start from 9:00 to 10:15.
                Assert.Equal(start.AddHours(10.25), CDate(Control(Of DbDataSet)(dialog, "dtsLeistung").Rows(0)("SER_BEGINN")))
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' An existing meeting series lists its participant and takes a further one picked in
    ''' TerminRessourceDialog (Teilnehmer hinzufügen).
    ''' </summary>
    <Fact>
    Public Sub MeetingSeriesTakesAParticipant()
        Using boxes As New MessageBoxes
            Dim erste As Integer = CalendarFormTests.Mitarbeiter("TA")
            Dim zweite As Integer = CalendarFormTests.Mitarbeiter("TB")
            ' Only the first member is registered, so the series opens with exactly one
            ' participant.
            Serien.Procedure("PRC_INSERT_PARAMETER", "@bereich", "PRC_INSERT_SERIE", "@folge", 1, "@name", "@mit_id", "@wert", erste.ToString)
            Dim ser As Integer = Serien.Define(Today.AddDays(5), 2, TerminTyp.BESPRECHUNG)
            Serien.Procedure("PRC_DELETE_PARAMETER", "@bereich", "PRC_INSERT_SERIE")
            ' The lambda plays the user in the TerminRessourceDialog that btnAddTeilnehmer opens:
            ' it picks the second member and confirms with OK.
            Using dialog As New SerieDialog With {.IndexValue = ser},
                  teilnehmer As New DialogAnswer(Of TerminRessourceDialog)(Sub(ressourcen)
                                                                          ressourcen.Mitarbeiter = zweite
                                                                          Control(Of Button)(ressourcen, "btnOK").PerformClick()
                                                                      End Sub)
                dialog.Show()
                Control(Of Button)(dialog, "btnAddTeilnehmer").PerformClick()
                Dim rows = CType(Control(Of Priderex.Control.GridExBase)(dialog, "grdBesprechung").DataSource, DataSet).Tables(0).Rows.Cast(Of DataRow)
                ' The existing participant comes first and the added one second. Each is shown as
                ' SER_ART followed by SER_KURZ.
                Assert.Equal({"Mitarbeiter TA", "Mitarbeiter TB"}, rows.Select(Function(row) CStr(row("SER_ART")) & " " & CStr(row("SER_KURZ"))))
            End Using
            ' The box text is checked only after the dialog is disposed.
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
