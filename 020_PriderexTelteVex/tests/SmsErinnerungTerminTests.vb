Imports System.Net
Imports System.Net.Sockets
Imports System.Threading.Tasks
Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

''' <summary>
''' SMS reminders in Azure mode (DbSms) on the SMS service stand-in (stubs/SmsService, 019's services):
''' the settings saved in Einstellungen reach the service, two appointments booked through "Neuer
''' Termin" for a patient with consent and a mobile number are flagged and held there, the one moved in
''' TerminDialog with its new times, the one deleted no more.
''' </summary>
<Collection("Database")>
Public Class SmsErinnerungTerminTests

    <Fact>
    Public Sub RemindersFollowBookingMovingAndDeleting()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        ' The site of the catalog "<Kundennummer>_<StandortId>", one of its own for every run.
        Dim site As Integer = New Random().Next(1000, Integer.MaxValue)
        Dim service As New SmsClient.Services.SmsService(New SmsClient.BaseConfig("http://127.0.0.1:" & port & "/"))
        Using server = SmsServiceHost.Server.Start(port, "Data Source=127.0.0.1,1433;Initial Catalog=SMSDB_TESTS;User Id=sa;Password=sa"),
              boxes As New MessageBoxes
            Database.Database.AzureFlag = 1
            DbSms.StandortId = site
            DbSms.Service = service
            Try
                Using dialog As New EinstellungenDialog
                    dialog.Show(False)
                    Control(Of TextBoxBase)(dialog, "txtSmsUser").Text = "praxis"
                    Control(Of TextBoxBase)(dialog, "txtSMSPassword").Text = "geheim"
                    Control(Of TextBoxBase)(dialog, "txtSMSClientNumber").Text = "4711"
                    Control(Of CheckBoxBase)(dialog, "chkSMSSingleAppointment").Checked = True
                    Control(Of DbComboBox)(dialog, "cboSmsVorlauf").SelectedItem = "1"
                    Assert.True(dialog.Update())
                End Using
                Assert.Equal(2, CInt(Until(Function() Task.Run(Function() service.GetKundeAsync(site)).Result, Function(k) k IsNot Nothing).SMSVorlauf))
                Assert.True(DbSms.IsActive)
                ' DbSms then uploads the reminders the practice already has.
                Pump(Now.AddSeconds(2))

                Dim patient As Integer = PatientSmsErinnerungTests.NewPatient("Termin", "Sina")

                Dim tag As Date = Today.AddDays(3)
                ' The patient's calendar (PatientTask), where "Neuer Termin" books for the patient; the
                ' main window only lends it the toolbar.
                MainModule.MainWindow = New MainForm With {.ToolBarForm = New ToolBarForm(New MenuItem)}
                Dim calendar As New CalendarForm(patient, True) With {.AuftragTask = New AuftragTask, .GruppeTask = New GruppeTask, .TerminTask = New TerminTask}
                calendar.Show()
                Dim erster As Integer = Book(calendar, patient, tag.AddHours(10))
                Dim zweiter As Integer = Book(calendar, patient, tag.AddHours(12))
                Assert.Equal(2, CInt(DbCommand.ExecuteScalar("select count(*) from ST_TERMIN where TER_SMS = 1 and TER_PAT_ID = " & patient, False)))
                Dim held = Function() Task.Run(Function() service.GetTermineAsync(site, "")).Result.Where(Function(x) x.PatientId = patient).ToList()
                Assert.Equal(2, Until(held, Function(t) t.Count = 2).Count)

                Using dialog As New TerminDialog With {.IndexValue = erster, .PromptOnDelete = False}
                    dialog.Show(False)
                    Control(Of CalendarComboBase)(dialog, "calDatum").Value = tag.AddDays(1)
                    Assert.True(dialog.Update())
                End Using
                Using dialog As New TerminDialog With {.IndexValue = zweiter, .PromptOnDelete = False}
                    dialog.Show(False)
                    Assert.True(dialog.Delete())
                End Using

                Dim termin = Until(held, Function(t) t.Count = 1 AndAlso t(0).Beginn.Date > tag).Single()
                Assert.Equal({erster, 1}, {termin.TerminId, termin.Status})
                Assert.Equal(tag.AddDays(1).AddHours(10), termin.Beginn)
                Assert.Equal(tag.AddDays(-1).AddHours(10), termin.Sollzeit)
                Assert.Equal("", boxes.ToString())
            Finally
                MainModule.MainWindow = Nothing
                Database.Database.AzureFlag = 0
                DbSms.Service = Nothing
                DbSms.StandortId = 0
            End Try
        End Using
    End Sub

    ''' <summary>The calendar's "Neuer Termin" for the patient at beginn, booked as OK books it.</summary>
    Private Shared Function Book(calendar As CalendarForm, patient As Integer, beginn As Date) As Integer
        Using answer As New DialogAnswer(Of TerminInsertDialog)(Sub(d)
                                                                    Control(Of CalendarComboBase)(d, "calDatum").Value = beginn.Date
                                                                    Control(Of CalendarComboBase)(d, "calBeginn").Value = beginn
                                                                    d.Dirty = True
                                                                    d.Accept()
                                                                End Sub)
            calendar.Insert()
            Assert.Equal(1, answer.Count)
        End Using
        Return CInt(DbCommand.ExecuteScalar("select max(TER_ID) from ST_TERMIN where TER_PAT_ID = " & patient, False))
    End Function

    ''' <summary>Lets the program's awaited service calls go on until the service answers as wanted.</summary>
    Private Shared Function Until(Of T)(read As Func(Of T), done As Func(Of T, Boolean)) As T
        Dim ende As Date = Now.AddSeconds(30)
        Do
            Dim value As T = read()
            If done(value) OrElse Now > ende Then Return value
            Pump(Now.AddMilliseconds(200))
        Loop
    End Function

    Private Shared Sub Pump(bis As Date)
        While Now < bis
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

End Class
