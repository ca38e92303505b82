Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

''' <summary>
''' Printing as a user prints, to the machine's printer (CUPS; CI sets up its "PDF" printer), with
''' the printer stored as Mono writes it (Printing.PrinterSettings' text).
''' </summary>
<Collection("Database")>
Public Class PrintTests
    Implements IDisposable

    ''' <summary>An appointment in the day view paints once: drawing it asks for no new paint.</summary>
    <Fact>
    Public Sub ShownAppointmentIsNotRepaintedWithoutEnd()
        ' On by default (MainForm: setCellTerminZahl).
        CalendarGridCell.DisplayImage = True
        Using boxes As New MessageBoxes, form As CalendarForm = DayWithAppointment()
            ' A cell that keeps asking is hidden after 100 requests, so that the messages run dry.
            Dim grid As CalendarGrid = Control(Of CalendarGrid)(form, "CalendarGrid")
            Dim requests As Integer = 0
            AddHandler grid.ControlAdded, Sub(sender, e)
                                              AddHandler e.Control.Invalidated, Sub()
                                                                                    requests += 1
                                                                                    If requests = 100 Then e.Control.Hide()
                                                                                End Sub
                                          End Sub
            Dim until As Date = Date.Now.AddSeconds(1)
            Do While Date.Now < until
                Application.DoEvents()
            Loop
            Assert.NotEmpty(grid.Cells.Values)
            Assert.True(requests < 5, requests & " repaints asked for in a second")
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>The day with its appointment, twice (the PDF printer's text).</summary>
    <Fact>
    Public Sub CalendarDayPrintsEachTime()
        Dim since As Date = Date.Now
        Using boxes As New MessageBoxes, printouts As New Printouts, form As CalendarForm = DayWithAppointment()
            Control(Of DbSetting)(form, "setCalendarPrinterDevice").SetValue(New PrinterSettings().ToString())
            form.Print()
            form.Print()
            Assert.True(printouts.Jobs >= 2, printouts.Jobs & " jobs")
            Assert.Contains("Rückenschule", PdfPrinter.PrintedText(since, "11. März 2030"))
            ' As the preview shows it: the header's two lines one below the other, the appointment in
            ' the row of 9 o'clock.
            Dim words = PdfPrinter.PrintedWords(since, "11. März 2030")
            Assert.InRange(words("März").First().Top, words("Tagesansicht").Single().Bottom, 841)
            Assert.InRange(words("Rückenschule").First().Top, words("09").Single().Top - 6, words("10").Single().Top)
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub LeaveTimelinePrints()
        Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "UT", "@nachname", "Urlaubsplan")
        TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@typ", 6, "@beginn", Today.AddDays(7), "@ende", Today.AddDays(21), "@mit_id", mitId, "@text", "Sommerurlaub")
        Dim since As Date = Date.Now
        Using boxes As New MessageBoxes, printouts As New Printouts, form As New UrlaubTimeLineForm
            form.Show()
            Control(Of MenuItem)(form, "menPrint").PerformClick()
            Assert.True(printouts.Jobs >= 1, printouts.Jobs & " jobs")
            ' As text where the preview shows it: the year over the scale at the top margin, the
            ' employee's row at the left margin (72 points to the inch).
            Dim words = PdfPrinter.PrintedWords(since, "Urlaubsplan")
            Assert.InRange(words(Today.Year.ToString()).First().Top, 72, 80)
            Assert.InRange(words("Urlaubsplan").Single().Left, 72, 90)
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' The appointment slip (Terminzettel) of a patient with a coming appointment, twice, on the
    ''' printer that Einstellungen shows for it.
    ''' </summary>
    <Fact>
    Public Sub AppointmentSlipPrintsEachTime()
        Dim patId As Integer = TelteVexDatabase.Insert("PRC_INSERT_PATIENT", "@nachname", "Zettel", "@vorname", "Zora")
        TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@beginn", Today.AddDays(7).AddHours(9), "@ende", Today.AddDays(7).AddHours(10),
                                "@pat_id", patId, "@status", "TERMINIERT")
        TerminPrint2Dialog.WritePrivateProfileString("Printer", "Terminzettel", New PrinterSettings().ToString(), Database.Database.GetConnectionFile())
        Dim since As Date = Date.Now
        Using boxes As New MessageBoxes, printouts As New Printouts
            For i As Integer = 1 To 2
                Using dialog As New TerminPrint2Dialog With {.Patient = patId}
                    dialog.Show()
                    Control(Of Button)(dialog, "btnOK").PerformClick()
                    Assert.True(dialog.IsDisposed, "the slip stays open")
                End Using
            Next
            Assert.True(printouts.Jobs >= 2, printouts.Jobs & " jobs")
            ' What the slip shows, on the right half of the paper: the heading, the appointment's
            ' date and time.
            Dim words = PdfPrinter.PrintedWords(since, "Zettel, Zora")
            Dim paper As Single = New PrinterSettings().DefaultPageSettings.PaperSize.Width * 0.72F
            For Each word As String In {"Zettel,", "T", Today.AddDays(7).ToString("dd.MM.yyyy"), "09:00"}
                Assert.InRange(words(word).First().Left, paper / 2, paper)
                Assert.InRange(words(word).First().Right, paper / 2, paper)
            Next
            Using einstellungen As New EinstellungenDialog
                einstellungen.Show(False)
                Assert.Equal(New PrinterSettings().PrinterName, Control(Of Label)(einstellungen, "lblTerminzettel").Text)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Kalender → Termine printed as a grid (ST_AUSWAHL GridPrinting): Drucken in the list's
    ''' preview prints its rows.
    ''' </summary>
    <Fact>
    Public Sub AppointmentListPrintsFromItsPreview()
        ' On the Wednesday of the week that the list opens on (Monday to Friday).
        Dim patId As Integer = TelteVexDatabase.Insert("PRC_INSERT_PATIENT", "@nachname", "Gitterdruck", "@vorname", "Greta")
        TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@beginn", Today.AddDays(3 - Today.DayOfWeek).AddHours(8), "@ende", Today.AddDays(3 - Today.DayOfWeek).AddHours(9), "@pat_id", patId, "@status", "TERMINIERT")
        Dim since As Date = Date.Now
        Using boxes As New MessageBoxes, printouts As New Printouts, liste As New TerminGrid
            liste.Show()
            Dim setting As DbSetting = Control(Of DbSetting)(liste, "setGridPrinting")
            setting.SetValue(True)
            liste.Print()
            setting.SetValue(False)
            Assert.True(printouts.Jobs >= 1, printouts.Jobs & " jobs")
            Assert.Contains("Gitterdruck", PdfPrinter.PrintedText(since, "Gitterdruck"))
            Assert.Equal("", boxes.ToString())
            DataSetFactory.RemoveHandler("PatientUnique", CType([Delegate].CreateDelegate(GetType(DataSetFactory.DataSetFactoryChangeHandler), liste, "PatientDataSetChangedHandler"), DataSetFactory.DataSetFactoryChangeHandler))
        End Using
    End Sub

    ''' <summary>The system calendar on Monday 11 March 2030, an appointment of an employee at 9:00.</summary>
    Private Shared Function DayWithAppointment() As CalendarForm
        Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "KD", "@nachname", "Kalenderdruck", "@tagesansicht", "1")
        Dim tag As Date = #3/11/2030#
        TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@beginn", tag.AddHours(9), "@ende", tag.AddHours(10), "@mit_id", mitId, "@text", "Rückenschule")
        ' The calendar takes its category icons from the main window and enables its Drucken.
        MainWindow = New MainForm With {.ToolBarForm = New ToolBarForm(New MenuItem)}
        Dim form As New CalendarForm(DbCommand.ExecuteScalar("select KAL_ID from ST_KALENDER where KAL_SYSTEM = 1", False), False)
        ' As the main window shows a calendar (ShowKalender).
        form.AutoRefresh = True
        form.Datum = tag
        form.Show()
        Return form
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CalendarGridCell.DisplayImage = False
        MainWindow?.ToolBarForm.Dispose()
        MainWindow?.Dispose()
        MainWindow = Nothing
    End Sub

End Class

''' <summary>
''' While it lives, answers the print windows as a user who prints: Drucken in a preview, OK in
''' the print dialog. Jobs: the jobs that reached the printer since (CUPS' job ids, lpstat; a
''' program printing meanwhile adds its own).
''' </summary>
Public Class Printouts
    Implements IDisposable

    Private ReadOnly m_First As Integer = LastJob()
    Private ReadOnly m_Printed As New List(Of Form)
    Private ReadOnly m_Answerer As New Timer With {.Interval = 200}

    Public Sub New()
        AddHandler m_Answerer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToArray()
                                            If m_Printed.Contains(f) Then Continue For
                                            ' Clicked after the tick: the print dialog's modal loop must not hold the timer.
                                            If TypeOf f Is CalendarPrinter Then
                                                m_Printed.Add(f)
                                                f.BeginInvoke(Sub() CType(f, CalendarPrinter).btnPrint.PerformClick())
                                            ElseIf TypeOf f Is TimelinePrinter Then
                                                m_Printed.Add(f)
                                                f.BeginInvoke(Sub() CType(f, TimelinePrinter).btnPrint.PerformClick())
                                            ElseIf TypeOf f Is PrintPreviewDialog Then
                                                ' Mono's own preview: Drucken is its toolbar's first button. Closed then, also where it prints nothing.
                                                m_Printed.Add(f)
                                                Dim bar As ToolBar = f.Controls.OfType(Of ToolBar)().Single()
                                                f.BeginInvoke(Sub()
                                                                  GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(0))})
                                                                  f.Close()
                                                              End Sub)
                                            ElseIf f.Text = "Print" AndAlso f.AcceptButton IsNot Nothing Then
                                                f.AcceptButton.PerformClick()
                                            End If
                                        Next
                                    End Sub
        m_Answerer.Start()
    End Sub

    Public ReadOnly Property Jobs As Integer
        Get
            Return LastJob() - m_First
        End Get
    End Property

    Private Shared Function LastJob() As Integer
        Using lpstat As Process = Process.Start(New ProcessStartInfo("lpstat", "-W all -o") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim ids = Regex.Matches(lpstat.StandardOutput.ReadToEnd(), "^\S+-(\d+) ", RegexOptions.Multiline).Cast(Of Match).Select(Function(m) CInt(m.Groups(1).Value)).ToArray()
            lpstat.WaitForExit()
            Return If(ids.Length = 0, 0, ids.Max())
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Answerer.Dispose()
    End Sub
End Class
