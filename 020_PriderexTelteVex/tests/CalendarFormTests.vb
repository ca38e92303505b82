Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Xunit

''' <summary>
''' The calendar as the main window shows it (CalendarForm on a calendar picked in the folder tree),
''' filled, painted and moved through its own code.
''' </summary>
<Collection("Database")>
Public Class CalendarFormTests
    Inherits Hauptfenster

    Private Shared ReadOnly Montag As New Date(2031, 3, 3)

    ''' <summary>
    ''' A week calendar (a column a weekday) shows each day's appointments in that day's column,
    ''' whichever day of the week is picked.
    ''' </summary>
    <Fact>
    Public Sub WeekViewShowsEveryDayInItsColumn()
        Using boxes As New MessageBoxes
            Dim mit As Integer = Mitarbeiter("WO")
            Dim kal As Integer = -Serien.Procedure("PRC_INSERT_KALENDER", "@name", "Woche WO")
            For tag As Integer = 1 To 5
                Serien.Procedure("PRC_INSERT_KALENDERSPALTE", "@kal_id", kal, "@mit_id", mit, "@wochentag", tag, "@folge", tag)
            Next
            Dim dienstag As Integer = Termin(Montag.AddDays(1).AddHours(9), 30, "@mit_id", mit)
            Dim freitag As Integer = Termin(Montag.AddDays(4).AddHours(11), 30, "@mit_id", mit)
            Assert.Equal({dienstag & "_1", freitag & "_4"}, Zellen(Kalender(kal, Montag.AddDays(2))))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' An appointment of an employee in a room, on a day calendar with a column for each, shows in
    ''' both columns, also after the calendar is refreshed.
    ''' </summary>
    <Fact>
    Public Sub AppointmentOfEmployeeAndRoomShowsInBothColumns()
        Using boxes As New MessageBoxes
            Dim kal As Integer = Tageskalender("ER")
            Dim rau As Integer = -Serien.Procedure("PRC_INSERT_RAUM", "@kurz", "R-ER", "@name", "Raum ER")
            Serien.Procedure("PRC_INSERT_KALENDERSPALTE", "@kal_id", kal, "@rau_id", rau, "@wochentag", 0, "@folge", 2)
            Dim id As Integer = Termin(Montag.AddHours(10), 45, "@mit_id", Spalte(kal), "@rau_id", rau)
            Dim form As CalendarForm = Kalender(kal, Montag)
            form.Refresh()
            Assert.Equal({id & "_0", id & "_1"}, Zellen(form))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>A moved appointment keeps its length, also when it is moved again.</summary>
    <Fact>
    Public Sub MovedAppointmentKeepsItsLength()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim kal As Integer = Tageskalender("MV")
            Dim id As Integer = Termin(Montag.AddHours(9), 20, "@mit_id", Spalte(kal))
            Dim form As CalendarForm = Kalender(kal, Montag)
            Assert.True(form.Move(id, Montag.AddHours(8), DBNull.Value, DBNull.Value, DBNull.Value), boxes.ToString())
            Assert.True(form.Move(id, Montag.AddHours(11.5), DBNull.Value, DBNull.Value, DBNull.Value), boxes.ToString())
            Dim row As DataRow = Gespeichert(id)
            Assert.Equal({20, Montag.AddHours(11.5).AddMinutes(20).Ticks}, {CLng(row("TER_DAUER")), CDate(row("TER_ENDE")).Ticks})
        End Using
    End Sub

    ''' <summary>
    ''' An appointment booked over another of its employee, kept when asked, is among the conflicts
    ''' (the Konflikte tab) until it is moved to a free time.
    ''' </summary>
    <Fact>
    Public Sub MoveToAFreeTimeClearsTheConflict()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim kal As Integer = Tageskalender("KO")
            Termin(Montag.AddHours(9), 30, "@mit_id", Spalte(kal))
            Dim id As Integer = Termin(Montag.AddHours(9), 20, "@mit_id", Spalte(kal))
            Assert.Equal(DialogBaseResult.OK, DbTermin.CheckKonfliktAfterInsert(id, True))
            Assert.Equal(1, Konflikte(id))
            Assert.True(Kalender(kal, Montag).Move(id, Montag.AddHours(10), DBNull.Value, DBNull.Value, DBNull.Value), boxes.ToString())
            Assert.Equal(0, Konflikte(id))
        End Using
    End Sub

    ''' <summary>
    ''' An appointment of a weekly series of the employee is painted with its series' time and
    ''' length (the series or exception icon).
    ''' </summary>
    <Fact>
    Public Sub SeriesAppointmentIsPaintedWithItsSeries()
        Using boxes As New MessageBoxes
            Dim kal As Integer = Tageskalender("SE")
            Dim form As CalendarForm = Kalender(kal, Serie(kal, 2))
            Zellen(form)
            Dim cell As CalendarCell = Control(Of CalendarGrid)(form, "CalendarGrid").Cells.Values().Single()
            cell.Refresh()
            Assert.Equal({30, 9 * 60}, {cell.SerieDauer, CInt(cell.SerieBeginn.TimeOfDay.TotalMinutes)})
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Cancelling (Abgesagt) the first date of a series of three dates offers to complete the series,
    ''' and completing it books a date after its last one.
    ''' </summary>
    <Fact>
    Public Sub CancelledDateOfASeriesIsReplacedAfterItsLast()
        Using boxes As New MessageBoxes(DialogResult.Yes), info As New DialogAnswer(Of SerieInfoDialog)(Sub(dialog) dialog.Close())
            Dim kal As Integer = Tageskalender("VS")
            Dim tag As Date = Serie(kal, 3)
            Dim form As CalendarForm = Kalender(kal, tag)
            Dim grid As CalendarGrid = Control(Of CalendarGrid)(form, "CalendarGrid")
            form.SelectedCalendar = grid
            grid.SelectedIndex = Zellen(form).Single().Split("_"c)(0)
            Control(Of MenuItem)(form, "menAbgesagt").PerformClick()
            Assert.Contains("Serie vervollständigen", boxes.ToString())
            Assert.Equal(tag.AddDays(21).AddHours(9), CDate(DbCommand.ExecuteScalar("select max(TER_BEGINN) from ST_TERMIN where TER_MIT_ID = " & Spalte(kal), False)))
        End Using
    End Sub

    ''' <summary>
    ''' A meeting of two participants (a meeting series of two parts) is moved whole: the calendar
    ''' hands it to TerminMultiDialog, which moves both parts.
    ''' </summary>
    <Fact>
    Public Sub MeetingOfTwoParticipantsIsMovedWhole()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim kal As Integer = Tageskalender("BA")
            Dim tag As Date = Serie(kal, 1, TerminTyp.BESPRECHUNG, Mitarbeiter("BB"))
            Dim form As CalendarForm = Kalender(kal, tag)
            Assert.True(form.Move(Zellen(form).Single().Split("_"c)(0), tag.AddHours(10), DBNull.Value, DBNull.Value, DBNull.Value), boxes.ToString())
            Assert.Contains("gesamte Besprechung", boxes.ToString())
            Assert.Equal({tag.AddHours(10), tag.AddHours(10)}, Werte(Of Date)("select TER_BEGINN from ST_TERMIN where TER_GUID = (select TER_GUID from ST_TERMIN where TER_MIT_ID = " & Spalte(kal) & ")"))
        End Using
    End Sub

    ''' <summary>
    ''' Wahrgenommen on the second appointment of a prescription with an unpaid co-payment asks
    ''' "Zuzahlung prüfen", and Ja previews the practice software's request for the prescription
    ''' that was written back to it (the order, then its patient, side by side).
    ''' </summary>
    <Fact>
    Public Sub ZuzahlungPruefenPreviewsTheRequestOfAWrittenBackPrescription()
        Dim dll As StarkePraxis.IXmlDll = XmlInterface.XmlDll
        XmlInterface.XmlDll = StarkePraxis.XmlDllFactory.GetDll("dll", False, IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "sp_" & Guid.NewGuid().ToString("N"))).FullName)
        Database.XmlDll = XmlInterface.XmlDll
        Try
            Using boxes As New MessageBoxes(DialogResult.Yes), preview As New DialogAnswer(Of PrintPreviewDialog)(Sub(dialog) dialog.Close())
                Dim kal As Integer = Tageskalender("ZZ")
                Dim pat As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Zahler", "@vorname", "Zora")
                Dim auf As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "VO-ZZ", "@pat_id", pat, "@anzahl", 6, "@typ", 1, "@voranschlag", 10D)
                Dim book = Function(stunde As Integer) -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.AUFTRAG), "@beginn", Montag.AddHours(stunde),
                                                                         "@dauer", 30, "@auf_id", auf, "@pat_id", pat, "@mit_id", Spalte(kal), "@checkpast", False)
                book(8)
                Dim zweiter As Integer = book(9)
                ' As a status change writes the prescription back while the interface is on.
                Assert.True(DbTermin.UpdateAuftrag(auf))
                Dim form As CalendarForm = Kalender(kal, Montag)
                Zellen(form)
                form.SelectedCalendar = Control(Of CalendarGrid)(form, "CalendarGrid")
                form.SelectedCalendar.SelectedIndex = zweiter
                Control(Of MenuItem)(form, "menWahrgenommen").PerformClick()
                Assert.Contains("Zuzahlung prüfen", boxes.ToString())
                Assert.NotEqual(0, preview.Count)
            End Using
        Finally
            XmlInterface.XmlDll = dll
        End Try
    End Sub

    ''' <summary>
    ''' "In Kalender anzeigen" on a patient's appointment in PatientDialog, while a calendar of its
    ''' employee is shown on another week: that calendar moves to the appointment's day and keeps it
    ''' selected.
    ''' </summary>
    <Fact>
    Public Sub GotoFromThePatientSelectsTheAppointmentInTheShownCalendar()
        Using boxes As New MessageBoxes
            Dim kal As Integer = Tageskalender("GZ")
            Dim pat As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Sprung", "@vorname", "Sina")
            Dim id As Integer = Termin(Montag.AddHours(10), 30, "@mit_id", Spalte(kal), "@pat_id", pat)
            Dim form As CalendarForm = Kalender(kal, Montag.AddDays(-7))
            Using dialog As New PatientDialog With {.IndexValue = New Object() {pat, ""}}
                dialog.Show(False)
                Control(Of MenuItem)(dialog, "menTerminGoto").PerformClick()
                Assert.Equal(DialogResult.OK, dialog.DialogResult)
            End Using
            Assert.Same(form, MainModule.MainWindow.Calendar)
            Assert.Equal({Montag, CObj(id)}, {form.Datum, Control(Of CalendarGrid)(form, "CalendarGrid").SelectedIndex})
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' A weekly series of the employee of calendar kal (and of a further employee, each a part),
    ''' 9:00 for 30 minutes, from a week ahead for anzahl dates, defined and booked; returns its
    ''' first day.
    ''' </summary>
    Private Shared Function Serie(kal As Integer, anzahl As Integer, Optional typ As TerminTyp = TerminTyp.VERWALTUNG, Optional weiterer As Integer = 0) As Date
        Dim tag As Date = Today.AddDays(7)
        Dim teile As Integer() = If(weiterer = 0, {Spalte(kal)}, {Spalte(kal), weiterer})
        For i As Integer = 0 To teile.Length - 1
            Serien.Procedure("PRC_INSERT_PARAMETER", "@bereich", "PRC_INSERT_SERIE", "@folge", If(weiterer = 0, 0, i + 1), "@name", "@mit_id", "@wert", teile(i).ToString)
        Next
        Dim ser As Integer = Serien.Define(tag, anzahl, typ)
        Serien.Procedure("PRC_DELETE_PARAMETER", "@bereich", "PRC_INSERT_SERIE")
        For Each teil As Integer In Werte(Of Integer)("select SER_ID from ST_SERIE where SER_GUID = (select SER_GUID from ST_SERIE where SER_ID = " & ser & ")")
            Serien.Procedure("PRC_INIT_SERIE", "@ser_id", teil)
        Next
        Return tag
    End Function

    ''' <summary>
    ''' Calendar kal on day datum, as the main window shows it when it is picked in the folder tree.
    ''' </summary>
    Friend Shared Function Kalender(kal As Integer, datum As Date) As CalendarForm
        MainModule.MainWindow.ShowKalender(kal, False)
        Dim form As CalendarForm = MainModule.MainWindow.Calendar
        form.Datum = datum
        Return form
    End Function

    ''' <summary>The grid's cells as appointment_column, by column, once it is painted.</summary>
    Friend Shared Function Zellen(form As CalendarForm) As String()
        Dim grid As CalendarGrid = Control(Of CalendarGrid)(form, "CalendarGrid")
        grid.Refresh()
        Return grid.Cells.Values().OrderBy(Function(c) c.ColumnIndex).Select(Function(c) c.IndexValue.ToString & "_" & c.ColumnIndex).ToArray()
    End Function

    ''' <summary>A day calendar with one column, of a new employee kurz.</summary>
    Friend Shared Function Tageskalender(kurz As String) As Integer
        Dim kal As Integer = -Serien.Procedure("PRC_INSERT_KALENDER", "@name", "Tag " & kurz)
        Serien.Procedure("PRC_INSERT_KALENDERSPALTE", "@kal_id", kal, "@mit_id", Mitarbeiter(kurz), "@wochentag", 0, "@folge", 1)
        Return kal
    End Function

    ''' <summary>The employee of the calendar's first column.</summary>
    Friend Shared Function Spalte(kal As Integer) As Integer
        Return CInt(DbCommand.ExecuteScalar("select min(KSP_MIT_ID) from ST_KALENDERSPALTE where KSP_KAL_ID = " & kal, False))
    End Function

    Friend Shared Function Mitarbeiter(kurz As String) As Integer
        Return -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", kurz, "@nachname", "Kalender " & kurz)
    End Function

    ''' <summary>An administrative appointment from beginn, dauer minutes long, at the named resources.</summary>
    Friend Shared Function Termin(beginn As Date, dauer As Integer, ParamArray ressourcen As Object()) As Integer
        Dim werte As New List(Of Object) From {"@typ", CInt(TerminTyp.VERWALTUNG), "@beginn", beginn, "@ende", beginn.AddMinutes(dauer), "@dauer", dauer, "@checkpast", False}
        werte.AddRange(ressourcen)
        Return -Serien.Procedure("PRC_INSERT_TERMIN", werte.ToArray())
    End Function

    Friend Shared Function Gespeichert(id As Integer) As DataRow
        Dim result As New DataSet
        DbCommand.Fill(result, "select * from ST_TERMIN where TER_ID = " & id, False)
        Return result.Tables(0).Rows(0)
    End Function

    ''' <summary>The first column of the rows of sql.</summary>
    Friend Shared Function Werte(Of T)(sql As String) As T()
        Dim result As New DataSet
        DbCommand.Fill(result, sql, False)
        Return result.Tables(0).Rows.Cast(Of DataRow).Select(Function(row) CType(row(0), T)).ToArray()
    End Function

    Private Shared Function Konflikte(id As Integer) As Integer
        Return CInt(DbCommand.ExecuteScalar("select count(*) from ST_TERMIN_KONFLIKT where TER_ID = " & id, False))
    End Function

End Class

''' <summary>
''' The main window for each test, made as the program's start makes it, and closed again; its
''' question for the opening hours, which the test database has none of, is cancelled.
''' </summary>
Public Class Hauptfenster
    Implements IDisposable

    Public Sub New()
        Using New MessageBoxes
            MainModule.MainWindow = New MainForm With {.Size = New Size(1200, 900)}
            MainModule.MainWindow.Show()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MainModule.MainWindow.Dispose()
        MainModule.MainWindow = Nothing
    End Sub
End Class
