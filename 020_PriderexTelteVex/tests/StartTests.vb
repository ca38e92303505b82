Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Priderex.Control
Imports Xunit

Public Class StartTests

    ''' <summary>
    ''' The start as 020's start.sh runs it on a new database: the program with CREATE=create.ini
    ''' creates the database from Database.zip (opening hours, one employee) and ends with 0; the
    ''' next start (MainModule.Main, connect.ini named as CONNECT= names it) finds the database,
    ''' logs SUPER in without a dialog, keeps the licence check (LizenzDialog, cancelled: read-only)
    ''' and shows the main window with today's calendar, the folder tree, the toolbar and the
    ''' navigator; Datei → Beenden offers the backup of this machine's server, writes it and ends
    ''' Main with 0.
    ''' </summary>
    <Fact(Timeout:=600000)>
    Public Async Function StartsOnANewDatabaseToTheMainWindowWithTodaysCalendar() As Task
        ' Main sets the program's shared state (connection, login, commands kept on their
        ' connection, read-only mode): in an application domain of its own, as in a process of
        ' its own, the start neither meets the state of the other tests nor leaves its own to them.
        Dim folder As String = Path.GetDirectoryName(GetType(StartTests).Assembly.Location)
        Dim failure As String = Await Task.Run(
            Function()
                Dim domain As AppDomain = AppDomain.CreateDomain("TelteVex", Nothing, New AppDomainSetup With {.ApplicationBase = folder})
                Try
                    Return CType(domain.CreateInstanceAndUnwrap(GetType(Start).Assembly.FullName, GetType(Start).FullName), Start).Run()
                Finally
                    AppDomain.Unload(domain)
                End Try
            End Function)
        Assert.True(failure Is Nothing, failure)
    End Function

    ''' <summary>Runs the start in the new domain; a failure comes back as its text.</summary>
    Public Class Start
        Inherits MarshalByRefObject

        Public Function Run() As String
            Try
                StartsToTheMainWindow()
                Return Nothing
            Catch ex As Exception
                Return ex.ToString()
            End Try
        End Function
    End Class

    Private Shared Sub StartsToTheMainWindow()
        Dim folder As String = Path.GetDirectoryName(GetType(MainForm).Assembly.Location)
        Dim catalog As String = "T020_" & Date.Now.ToString("yyyyMMddHHmmss")
        Dim connect As String = Path.Combine(Path.GetTempPath(), catalog & "_connect.ini")
        Dim create As String = Path.Combine(Path.GetTempPath(), catalog & "_create.ini")
        File.WriteAllText(connect, File.ReadAllText(Path.Combine(folder, "connect.ini")).Replace("TELTEVEX", catalog))
        File.WriteAllText(create, File.ReadAllText(Path.Combine(folder, "create.ini")).Replace("TELTEVEX", catalog))
        Try
            Using first As Process = Process.Start(New ProcessStartInfo("mono", "Priderex.TelteVex.exe CREATE=" & create) With {
                                                       .WorkingDirectory = folder, .UseShellExecute = False})
                Assert.True(first.WaitForExit(300000), "CREATE= did not end")
                Assert.Equal(0, first.ExitCode)
            End Using

            Database.ConnectionFileName = connect
            Config.Config.ConfigFileName = Path.Combine(folder, "config.ini")
            Environment.CurrentDirectory = folder
            Dim main As MethodInfo = GetType(MainModule).GetMethod("Main", BindingFlags.NonPublic Or BindingFlags.Static)
            Dim result As Integer = -1
            Dim program As New Thread(Sub() result = CInt(main.Invoke(Nothing, Nothing)))
            program.SetApartmentState(ApartmentState.STA)
            program.IsBackground = True
            program.Start()

            ' Answers the dialogs of the start as a user without a licence code does, until the
            ' main window shows a calendar.
            Dim dialogs As New List(Of String)
            Dim window As MainForm = Nothing
            Dim calendar As CalendarForm = Nothing
            Dim deadline As Date = Date.Now.AddMinutes(3)
            Do While calendar Is Nothing AndAlso program.IsAlive AndAlso Date.Now < deadline
                Thread.Sleep(1000)
                ' Only the dialog opened last is answered, as a user answers the one in front.
                Dim f As Form = OpenForms().LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                If f IsNot Nothing Then
                    dialogs.Add(f.GetType().Name & ": " & Texts(f))
                    If TypeOf f Is DialogBase Then
                        f.Invoke(Sub() CType(f, DialogBase).Cancel())
                    Else
                        f.Invoke(Sub() f.DialogResult = If(TypeOf f Is ExceptionDialog, DialogResult.Abort, DialogResult.Cancel))
                    End If
                Else
                    window = OpenForms().OfType(Of MainForm)().FirstOrDefault(Function(x) x.Visible)
                    ' The navigator's panel is shown after the calendar, in the same call.
                    If window IsNot Nothing Then calendar = CType(window.Invoke(Function() If(window.Heute IsNot Nothing AndAlso window.Heute.Visible AndAlso
                        Find(Of Janus.Windows.Schedule.Calendar)(window).Visible, window.Heute, Nothing)), CalendarForm)
                End If
            Loop
            Dim shown As String = String.Join(vbLf, dialogs)
            Assert.True(calendar IsNot Nothing, "no calendar in the main window; dialogs:" & vbLf & shown)
            Assert.Contains("LizenzDialog", shown)
            Assert.DoesNotContain("ConnectionDialog", shown)
            Assert.DoesNotContain("AnmeldungDialog", shown)
            Assert.DoesNotContain("ExceptionDialog", shown)
            Assert.True(Config.Config.IsReadOnly)

            Dim seen As Object() = CType(window.Invoke(Function() New Object() {
                calendar.Datum, Find(Of Janus.Windows.Schedule.Calendar)(window).Visible,
                Find(Of DotNetWidgets.DotNetToolbar)(window.ToolBarForm).Visible,
                window.FolderForm.StandardName = Find(Of TreeView)(window.FolderForm).Nodes(0).Text}), Object())
            Assert.Equal(New Object() {Date.Today, True, True, True}, seen)

            ' A day clicked in the navigator, the month calendar at the top right, moves the calendar to it.
            Dim picked As Date = CDate(window.Invoke(Function() Click(Find(Of Janus.Windows.Schedule.Calendar)(window))))
            Assert.NotEqual(Date.MinValue, picked)
            Assert.Equal(picked, CDate(window.Invoke(Function() calendar.Datum)))

            Dim datei As MenuItem = window.Menu.MenuItems(0)
            window.BeginInvoke(Sub() datei.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "&Beenden").PerformClick())
            ' connect.ini names this machine's server: Beenden offers the backup, Ja writes it into
            ' the folder the user picks, and the message of its success is answered.
            Dim sicherung As SicherungDialog = Nothing
            deadline = Date.Now.AddMinutes(1)
            Do While sicherung Is Nothing AndAlso program.IsAlive AndAlso Date.Now < deadline
                Thread.Sleep(500)
                sicherung = OpenForms().OfType(Of SicherungDialog)().FirstOrDefault(Function(x) x.Visible)
            Loop
            Assert.True(sicherung IsNot Nothing, "Datei → Beenden offered no backup")
            sicherung.Invoke(Sub()
                                 Control(Of TextBoxBase)(sicherung, "txtOrdner").Text = Path.GetTempPath()
                                 Control(Of Button)(sicherung, "btnYes").PerformClick()
                             End Sub)
            Do Until program.Join(500) OrElse Date.Now > deadline
                For Each box As Form In OpenForms().Where(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso x.Visible)
                    dialogs.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                    box.Invoke(Sub() box.Close())
                Next
            Loop
            Assert.True(program.Join(60000), "Datei → Beenden did not end the program")
            Assert.Equal(0, result)
            Dim backup As String = Directory.GetFiles(Path.GetTempPath(), catalog & "_*.bak").Single()
            File.Delete(backup)
            Assert.Equal("Die Sicherung wurde erfolgreich durchgeführt.", dialogs.Last())
        Finally
            File.Delete(connect)
            File.Delete(create)
            Try
                Process.Start("dropdb", "-h 127.0.0.1 -p 5433 -U postgres --force " & catalog).WaitForExit()
            Catch ex As ComponentModel.Win32Exception
            End Try
        End Try
    End Sub

    Private Shared Function OpenForms() As List(Of Form)
        Try
            Return Application.OpenForms.Cast(Of Form)().ToList()
        Catch ex As InvalidOperationException
            Return New List(Of Form)
        End Try
    End Function

    Private Shared Function Find(Of T As System.Windows.Forms.Control)(ByVal c As System.Windows.Forms.Control) As T
        For Each x As System.Windows.Forms.Control In c.Controls
            Dim found As T = If(TypeOf x Is T, CType(x, T), Find(Of T)(x))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Clicks the month calendar at the middle day of its last week (the pointer is put there, as a
    ''' user's hand puts it) and returns the day under the pointer, as the calendar names it.
    ''' </summary>
    Private Shared Function Click(ByVal navigator As Janus.Windows.Schedule.Calendar) As Date
        Dim point As New Point(navigator.Width \ 2, navigator.Height - 3)
        Cursor.Position = navigator.PointToScreen(point)
        Dim day As Date = navigator.GetDateAt()
        For Each code As Integer In {&H201, &H202}   ' WM_LBUTTONDOWN, WM_LBUTTONUP
            Dim m As Message = Message.Create(navigator.Handle, code, New IntPtr(If(code = &H201, 1, 0)), New IntPtr(point.Y << 16 Or point.X))
            GetType(System.Windows.Forms.Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(navigator, New Object() {m})
        Next
        Return day
    End Function

    Private Shared Function Texts(ByVal c As System.Windows.Forms.Control) As String
        Return c.Text & " " & String.Join(" ", c.Controls.Cast(Of System.Windows.Forms.Control)().Select(Function(x) Texts(x)))
    End Function

End Class
