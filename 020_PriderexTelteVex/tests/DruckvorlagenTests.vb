Imports System.IO
Imports System.Reflection
Imports DataDynamics.ActiveReports
Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

''' <summary>
''' Printing from the templates in reports/ beside the program, which LoadReports stores in
''' ST_REPORT at the start: the views' Drucken, the appointment slip with and without a template,
''' the appointment list, "Vorlage drucken...", the import of a template, the designer and the PDF
''' export of the viewer. The data: a patient with appointments today, tomorrow and on this week's
''' Monday with an employee and today with another, another patient's prescription and a category.
''' </summary>
<Collection("Database")>
Public Class DruckvorlagenTests

    Private Shared m_Patient As Integer
    Private Shared m_Mitarbeiter As Integer

    <Fact>
    Public Sub TemplatesBesideTheProgramAreStoredWithTheirArea()
        Using boxes As New MessageBoxes
            Prepare()
            Dim stored As New DataSet
            DbCommand.Fill(stored, "select REP_NAME, REP_BEREICH from ST_REPORT where REP_STATUS = 'A'", False)
            Dim areas As Dictionary(Of String, String) = stored.Tables(0).Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("REP_NAME")), Function(r) DataConvert.ReadString(r("REP_BEREICH")))
            For Each file As String In Directory.GetFiles(Path.Combine(Folder(), "reports"), "*.rpx")
                Assert.Contains(Path.GetFileName(file), areas.Keys)
            Next
            Assert.Equal("Patienten", areas("patienten.rpx"))
            Assert.Equal("Räume", areas("räume.rpx"))
            Assert.Equal("Terminzettel", areas("terminzettel_a6.rpx"))
            Assert.Equal("Termine", areas("termine.rpx"))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub DruckenInEachViewShowsItsRows()
        Using boxes As New MessageBoxes
            Prepare()
            Assert.Contains("Druckprobe Paula " & New Date(1961, 2, 3).ToString("dd.MM.yyyy"), Printed(New PatientGrid))
            Assert.Contains("DRP Druckprobe Dora", Printed(New MitarbeiterGrid))
            Assert.Contains("VO-4711", Printed(New AuftragGrid))
            Assert.Contains(Monday.ToString("dd.MM.yyyy") & " 08:00 08:30 Druckprobe, Paula", Printed(New TerminGrid))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>The appointment list that the calendar's print adds when "Terminliste drucken" is set.</summary>
    <Fact>
    Public Sub CalendarListShowsThePatientsAppointments()
        Using boxes As New MessageBoxes
            Prepare()
            Dim printer As New CalendarPrinter With {.StartDate = Today, .EndDate = Today.AddDays(1), .CalendarName = "Druckprobe"}
            ' A calendar form needs the main window; PrintList reads only its patient.
            Dim calendar As CalendarForm = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(CalendarForm)), CalendarForm)
            calendar.Patient = m_Patient
            Dim text As String = Printed(Sub() GetType(CalendarForm).GetMethod("PrintList", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(calendar, New Object() {printer}))
            Assert.Contains(Today.AddDays(1).ToString("dd.MM.yyyy") & " 09:00 09:30 Druckprobe, Paula", text)
            If Monday < Today Then Assert.DoesNotContain(Monday.ToString("dd.MM.yyyy") & " 08:00", text)
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub TerminzettelWithTemplateShowsThePatientsNextAppointments()
        Using boxes As New MessageBoxes
            Prepare()
            Dim standard As New Priderex.TelteVex.Database.DbSetting("Terminzettel", "Standard", "True")
            standard.SetValue(False)
            ' The slip's printer, as Einstellungen → Drucken → Drucker... keeps it.
            MainModule.WritePrivateProfileString("Printer", "Terminzettel", New Printing.PrinterSettings().ToString(), Database.GetConnectionFile())
            Try
                Using dialog As New TerminPrintDialog
                    dialog.Parameters.Add("@PAT_ID", m_Patient)
                    dialog.Show()
                    Dim text As String = PagesText(dialog.Report.Document)
                    Assert.Contains("Druckprobe, Paula", text)
                    Assert.Contains(Today.AddDays(1).ToString("dd.MM.yyyy") & " 09:00 KGD DRP", text)
                End Using
            Finally
                standard.SetValue(True)
            End Try
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub TerminzettelWithoutTemplateListsThePatientsNextAppointments()
        Using boxes As New MessageBoxes
            Prepare()
            Using dialog As New TerminPrintDialog
                dialog.Parameters.Add("@PAT_ID", m_Patient)
                Dim text As String = Modal(Of TerminPrint2Dialog)(Sub() dialog.ShowDialog(), AddressOf Texts)
                Assert.Contains("Druckprobe, Paula", text)
                Assert.Contains(Today.AddDays(1).ToString("dd.MM.yyyy"), text)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub TerminlisteShowsTheDaysAppointmentsOfTheChosenStaff()
        Using boxes As New MessageBoxes
            Prepare()
            Using dialog As New TerminlisteDialog
                dialog.Show(False)
                ' "Heute", as the setting Terminliste/Tag keeps it.
                Assert.Equal(Today, CDate(Control(Of CalendarComboBase)(dialog, "calDatum").Value))
                Dim text As String = Modal(Of ReportViewer)(Sub() dialog.Print(m_Mitarbeiter.ToString), AddressOf ViewerText)
                Assert.Contains("DRP " & Today.ToString("dd.MM.yyyy") & " 14:00 14:45 Druckprobe, Paula", text)
                Assert.DoesNotContain(Today.AddDays(1).ToString("dd.MM.yyyy"), text)
                Assert.DoesNotContain("AND", text)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>TerminGrid's "Vorlage drucken...": the templates of the area Termine to choose from.</summary>
    <Fact>
    Public Sub VorlageDruckenPrintsTheChosenTemplate()
        Using boxes As New MessageBoxes
            Prepare()
            Dim grid As New TerminGrid
            Try
                Dim listed As String = Modal(Of ReportGrid)(Sub() grid.OnPrintReport(),
                                                            Function(picker)
                                                                Dim name As String = DataConvert.ReadString(Control(Of Janus.Windows.GridEX.GridEX)(picker, "grdReport").GetValue("REP_NAME"))
                                                                If name <> "termine.rpx" Then Return Nothing
                                                                picker.OnSelect()
                                                                Return name
                                                            End Function)
                Assert.Equal("termine.rpx", listed)
                Dim viewer As ReportViewer = Application.OpenForms.OfType(Of ReportViewer)().Single()
                Using viewer
                    Assert.Equal("termine.rpx", viewer.ReportName)
                    Assert.Contains("Druckprobe, Paula", ViewerText(viewer))
                End Using
            Finally
                Close(grid)
            End Try
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>A template chosen from a folder (a path with slashes) is stored under its file name.</summary>
    <Fact>
    Public Sub ImportedTemplateIsStoredUnderItsFileName()
        Using boxes As New MessageBoxes
            Prepare()
            Dim file As String = Path.Combine(Path.GetTempPath(), "sprechstunde.rpx")
            IO.File.WriteAllText(file, IO.File.ReadAllText(Path.Combine(Folder(), "reports", "termine.rpx")).Replace("Text=""Termine""", "Text=""Sprechstunde"""))
            Using dialog As New ReportImportDialog
                dialog.Show(False)
                GetType(ReportImportDialog).GetField("m_FileName", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(dialog, file)
                Control(Of TextBoxBase)(dialog, "txtBeschreibung").Text = "Sprechstunde"
                Control(Of Windows.Forms.CheckBox)(dialog, "chkTerminliste").Checked = True
                Control(Of Button)(dialog, "btnOK").PerformClick()
            End Using
            Dim stored As New DataSet
            DbCommand.Fill(stored, "select REP_BEREICH, REP_KOMMENTAR, REP_TEXT from ST_REPORT where REP_NAME = 'sprechstunde.rpx' and REP_STATUS = 'A'", False)
            Dim row As DataRow = stored.Tables(0).Rows.Cast(Of DataRow).Single()
            Assert.Equal("Termine", CStr(row("REP_BEREICH")))
            Assert.Equal("Sprechstunde", CStr(row("REP_KOMMENTAR")))
            Assert.Contains("Text=""Sprechstunde""", CStr(row("REP_TEXT")))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' The designer shows a stored template, previews and saves a change. It works in reports/
    ''' beside the program, here beside the test runner.
    ''' </summary>
    <Fact>
    Public Sub DesignerPreviewsAndSavesTheChangedTemplate()
        Using boxes As New MessageBoxes
            Prepare()
            Dim id As Integer = CInt(DbCommand.ExecuteScalar("select REP_ID from ST_REPORT where REP_NAME = 'kategorien.rpx' and REP_STATUS = 'A'", False))
            Using designer As New ReportDesigner With {.ReportId = id}
                designer.Show()
                Dim report As ActiveReport = Control(Of Design.Designer)(designer, "ardMain").Report
                report.Sections.OfType(Of PageHeader).Single().Controls.OfType(Of Label).Single(Function(l) l.Name = "lblTitel").Text = "Kategorienliste"
                Dim preview As String = Modal(Of ReportViewer)(Sub() Control(Of DotNetWidgets.DotNetToolbarButtonItem)(designer, "btnPreview").PerformClick(), AddressOf ViewerText)
                Assert.Contains("Kategorienliste", preview)
                Assert.Contains("Druckprobe-Kategorie", preview)
                Control(Of DotNetWidgets.DotNetToolbarButtonItem)(designer, "btnSave").PerformClick()
                Assert.Equal(DialogResult.OK, designer.DialogResult)
            End Using
            Assert.Contains("Text=""Kategorienliste""", CStr(DbCommand.ExecuteScalar("select REP_TEXT from ST_REPORT where REP_ID = " & id.ToString, False)))
            ' No message, a question to save again on closing aside.
            Assert.Equal("", String.Join(vbLf, boxes.Texts.Where(Function(t) Not t.Contains("Wollen Sie die Änderungen speichern?"))))
        End Using
    End Sub

    ''' <summary>
    ''' The designer's Vorschau runs a list with its parameters' defaults: its dates '' are read as
    ''' 1900-01-01, as SQL Server reads them, and the list shows without appointments.
    ''' </summary>
    <Fact>
    Public Sub DesignerPreviewsAListWithItsDefaultDates()
        Using boxes As New MessageBoxes
            Prepare()
            Dim id As Integer = CInt(DbCommand.ExecuteScalar("select REP_ID from ST_REPORT where REP_NAME = 'terminliste.rpx' and REP_STATUS = 'A'", False))
            Using designer As New ReportDesigner With {.ReportId = id}
                designer.Show()
                Dim preview As String = Modal(Of ReportViewer)(Sub() Control(Of DotNetWidgets.DotNetToolbarButtonItem)(designer, "btnPreview").PerformClick(), AddressOf ViewerText)
                Assert.Contains("Terminliste", preview)
                Assert.DoesNotContain("Druckprobe", preview)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' A new template saved from the designer is stored with its area, and the designer closes
    ''' without asking to save it again. It keeps the new template's id, so that a further save
    ''' updates that template instead of storing another.
    ''' </summary>
    <Fact>
    Public Sub DesignerSavesANewTemplateWithItsAreaOnce()
        Using boxes As New MessageBoxes
            Prepare()
            Dim text As String = CStr(DbCommand.ExecuteScalar("select REP_TEXT from ST_REPORT where REP_NAME = 'kategorien.rpx' and REP_STATUS = 'A'", False))
            Using designer As New ReportDesigner With {.ReportName = "kategorienneu.rpx", .ReportText = text, .ReportBereich = "Kategorien"}
                designer.Show()
                Control(Of DotNetWidgets.DotNetToolbarButtonItem)(designer, "btnSave").PerformClick()
                Assert.Equal(CInt(DbCommand.ExecuteScalar("select REP_ID from ST_REPORT where REP_NAME = 'kategorienneu.rpx'", False)), CInt(designer.ReportId))
            End Using
            Dim stored As New DataSet
            DbCommand.Fill(stored, "select REP_BEREICH from ST_REPORT where REP_NAME = 'kategorienneu.rpx'", False)
            Dim row As DataRow = stored.Tables(0).Rows.Cast(Of DataRow).Single()
            Assert.Equal("Kategorien", CStr(row("REP_BEREICH")))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub ViewerSavesThePagesAsPdf()
        Using boxes As New MessageBoxes
            Prepare()
            Dim file As String = Path.Combine(Path.GetTempPath(), "patienten-" & Guid.NewGuid().ToString("N") & ".pdf")
            Using grid As New PatientGrid, shown As ReportViewer = Viewer(Sub() grid.Print())
                Dim save As ToolStripItem = Control(Of Viewer.Viewer)(shown, "Viewer1").Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem).Single(Function(t) t.Text = "Als PDF-Dokument speichern")
                Modal(Of Form)(Sub() save.PerformClick(), Function(dialog) SaveAs(dialog, file))
            End Using
            Assert.True(IO.File.Exists(file))
            Dim pdf As String = Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(file))
            Assert.StartsWith("%PDF", pdf)
            Assert.Contains("Druckprobe", pdf)
            Assert.Equal("Der Report wurde erfolgreich gespeichert.", boxes.Texts.Select(Function(t) t.Substring(t.IndexOf(": ") + 2)).Single())
        End Using
    End Sub

#Region " Helpers "

    Private Shared ReadOnly Property Monday As Date
        Get
            Return Today.AddDays(1 - Today.DayOfWeek)
        End Get
    End Property

    ''' <summary>Stores the templates as the start does, and the data the prints show, once.</summary>
    Private Shared Sub Prepare()
        ' The designer works in reports/ beside the program, here beside the test runner.
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "reports"))
        ' The start stores the templates of reports/ from another current folder too.
        Dim current As String = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Try
            GetType(MainModule).GetMethod("LoadReports", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        Finally
            Directory.SetCurrentDirectory(current)
        End Try
        If m_Patient > 0 Then Return
        ' Stored as the program's dialogs store them.
        m_Patient = -Serien.Procedure("PRC_INSERT_PATIENT", "@nummer", "4711", "@nachname", "Druckprobe", "@vorname", "Paula", "@geburtsdatum", New Date(1961, 2, 3))
        m_Mitarbeiter = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "DRP", "@nachname", "Druckprobe", "@vorname", "Dora", "@takt", 15)
        Dim anders As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "AND", "@nachname", "Anders", "@vorname", "Anton", "@takt", 15)
        Dim leistung As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "KGD", "@name", "Krankengymnastik", "@dauer", 30)
        Dim verordnet As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Verordnet", "@vorname", "Vera")
        Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "VO-4711", "@pat_id", verordnet, "@anzahl", 6, "@datum", Today, "@typ", 1)
        Serien.Procedure("PRC_INSERT_KATEGORIE", "@name", "Druckprobe-Kategorie", "@ik", "")
        Dim book = Sub(beginn As Date, dauer As Integer, mitarbeiter As Integer) Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.PATIENT),
                       "@beginn", beginn, "@dauer", dauer, "@pat_id", m_Patient, "@lei_id", leistung, "@mit_id", mitarbeiter, "@checkpast", False)
        book(Monday.AddHours(8), 30, m_Mitarbeiter)
        book(Today.AddHours(14), 45, m_Mitarbeiter)
        book(Today.AddDays(1).AddHours(9), 30, m_Mitarbeiter)
        book(Today.AddHours(15), 30, anders)
    End Sub

    ''' <summary>The program's folder: the tests' output, which holds 020's reports/.</summary>
    Private Shared Function Folder() As String
        Return Path.GetDirectoryName(GetType(DruckvorlagenTests).Assembly.Location)
    End Function

    ''' <summary>The text on a report's pages, one item after the other.</summary>
    Private Shared Function PagesText(document As Document.Document) As String
        Return String.Join(" ", document.Pages.SelectMany(Function(p) p.Items.OfType(Of Document.TextItem)()).Select(Function(t) t.Text))
    End Function

    ''' <summary>The pages of a viewer once its report has run, else Nothing.</summary>
    Private Shared Function ViewerText(viewer As ReportViewer) As String
        Dim document As Document.Document = Control(Of Viewer.Viewer)(viewer, "Viewer1").Document
        Return If(document Is Nothing, Nothing, PagesText(document))
    End Function

    ''' <summary>The report viewer that print shows (not modal).</summary>
    Private Shared Function Viewer(print As Action) As ReportViewer
        Dim before As ReportViewer() = Application.OpenForms.OfType(Of ReportViewer)().ToArray()
        print()
        Return Application.OpenForms.OfType(Of ReportViewer)().Except(before).Single()
    End Function

    ''' <summary>The pages that a list's Drucken shows; the list and the viewer are closed then.</summary>
    Private Shared Function Printed(grid As GridBase) As String
        Try
            Return Printed(Sub() grid.Print())
        Finally
            Close(grid)
        End Try
    End Function

    ''' <summary>
    ''' Closes a list. A Termine list stays registered for the shared patient list (it lives as long
    ''' as the main window), so a later change of that list would still fill it: it is taken off.
    ''' </summary>
    Private Shared Sub Close(grid As GridBase)
        If TypeOf grid Is TerminGrid Then
            DataSetFactory.RemoveHandler("PatientUnique", CType([Delegate].CreateDelegate(GetType(DataSetFactory.DataSetFactoryChangeHandler), grid, "PatientDataSetChangedHandler"), DataSetFactory.DataSetFactoryChangeHandler))
        End If
        grid.Dispose()
    End Sub

    ''' <summary>The pages that print shows in a viewer, which is closed then.</summary>
    Private Shared Function Printed(print As Action) As String
        Using shown As ReportViewer = Viewer(print)
            Return ViewerText(shown)
        End Using
    End Function

    ''' <summary>
    ''' Runs show, which opens a window of type T modally; look reads it once it is ready (else
    ''' Nothing) and it is closed then. Returns what look read; Nothing when look read nothing
    ''' within a minute (the window is closed then too).
    ''' </summary>
    Private Shared Function Modal(Of T As Form)(show As Action, look As Func(Of T, String)) As String
        Dim seen As String = Nothing
        Dim deadline As Date = Date.Now.AddMinutes(1)
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   If seen IsNot Nothing OrElse Application.OpenForms.OfType(Of WaitForm)().Any() Then Return
                                   For Each f As T In Application.OpenForms.OfType(Of T)().Where(Function(x) x.Modal AndAlso x.Visible).ToArray()
                                       If Date.Now > deadline Then
                                           f.Close()
                                       Else
                                           seen = look(f)
                                           If seen IsNot Nothing AndAlso f.Visible Then f.Close()
                                       End If
                                       If seen IsNot Nothing Then Return
                                   Next
                               End Sub
        timer.Start()
        Try
            show()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>The texts of a window's controls.</summary>
    Private Shared Function Texts(c As System.Windows.Forms.Control) As String
        Return c.Text & " " & String.Join(" ", c.Controls.Cast(Of System.Windows.Forms.Control)().Select(Function(x) Texts(x)))
    End Function

    ''' <summary>Answers a save-file dialog with the file name, as a user types it and saves.</summary>
    Private Shared Function SaveAs(dialog As Form, file As String) As String
        If dialog.GetType().Name <> "DialogForm" Then Return Nothing
        dialog.Controls.OfType(Of ComboBox)().Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = file
        dialog.Controls.OfType(Of Windows.Forms.Button)().Single(Function(b) b.Text = "Save").PerformClick()
        Return file
    End Function

#End Region

End Class
