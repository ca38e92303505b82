Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Newtonsoft.Json.Linq
Imports Priderex.Common
Imports WebApiSyncClient.Models
Imports Xunit

<Collection("Database")>
Public Class WebApiSyncTests

    ''' <summary>
    ''' The web sync as "Schnittstelle einrichten…" starts it (MainModule.StartWebApiSync: 023's
    ''' SyncWorker) on the sync API stand-in with its data (stubs/SyncApi/data: resource AM and its
    ''' user, and a resource NEU with its user that TelteVex doesn't have): the employee AM is linked to
    ''' the API's resource at the first load and NEU is made an employee, a patient and an appointment
    ''' made in TelteVex while it runs go up, and a booking made at the API comes down into AM's
    ''' calendar, then its cancellation.
    ''' </summary>
    <Fact>
    Public Sub PatientAndAppointmentGoUpBookingAndCancellationComeDown()
        Dim stubs As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(WebApiSyncTests).Assembly.Location), "..", "..", "..", "..", "stubs", "SyncApi"))
        Dim data As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        File.Copy(Path.Combine(stubs, "data", "lookups.json"), Path.Combine(data, "lookups.json"))
        For Each table As String In {"resources", "users"}
            Dim rows As JArray = JArray.Parse(File.ReadAllText(Path.Combine(stubs, "data", table & ".json")))
            rows.Add(JObject.Parse(If(table = "users", "{name: 'nneumann', resourceId: 2, isActive: true}",
                                      "{id: 2, resourceId: '" & Guid.NewGuid().ToString() & "', resourceTypeId: 1, name: 'Nora.Neumann', shortName: 'NEU', defaultDuration: 20}")))
            File.WriteAllText(Path.Combine(data, table & ".json"), rows.ToString())
        Next
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim api As String = "http://127.0.0.1:" & CType(free.LocalEndpoint, IPEndPoint).Port & "/"
        free.Stop()
        Dim zone As String = Environment.GetEnvironmentVariable("TZ")
        Dim status As WebSyncStatus = DbConnection.WebSyncActive
        Using boxes As New MessageBoxes, window As New MainForm,
              server As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(stubs, "bin", "Debug", "SyncApi.exe") & """ --port " & New Uri(api).Port & " --data """ & data & """") With {.UseShellExecute = False})
            Try
                ' The worker runs only in Berlin's time zone (SyncWorker.CheckTimeZone).
                Environment.SetEnvironmentVariable("TZ", "Europe/Berlin")
                TimeZoneInfo.ClearCachedData()
                Dim errors As Integer = CInt(DbCommand.ExecuteScalar("select count(*) from ErrorLog"))
                Dim mitarbeiter As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "AM", "@nachname", "Muster", "@vorname", "Anna")

                ' As the dialog leaves it: the addresses, the sign-in, and the sync started.
                Call New DbSetting("WebApiSync", "IdSrvBaseUrl", "").SetValue(api)
                Call New DbSetting("WebApiSync", "ApiBaseUrl", "").SetValue(api & "api/v1/")
                MainModule.Credentials = New UserCredentialsModel With {.UserName = "praxis", .Password = "praxis"}
                MainModule.TestInterval = 1000
                MainModule.MainWindow = window
                window.Show()
                MainModule.StartWebApiSync(True)
                WaitFor(Function() window.ToolBarForm.SyncProgressBar.Done, "the first load", boxes)
                Assert.Equal("Nora", DbCommand.ExecuteScalar("select MIT_VORNAME from ST_MITARBEITER where MIT_KURZ = 'NEU' and MIT_STATUS = 'A'"))

                ' Made while the sync runs.
                Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Sommer", "@vorname", "Paul")
                Dim beginn As Date = Today.AddDays(1).AddHours(8)
                Assert.True(Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.PATIENT), "@beginn", beginn, "@dauer", 30, "@pat_id", patient, "@mit_id", mitarbeiter) < 0)
                Dim contact As Integer = 0
                WaitFor(Function() Web(api, "patients").Any(Function(c) CStr(c("lastName")) = "Sommer"), "the patient", boxes)
                WaitFor(Function()
                            contact = CInt(DbCommand.ExecuteScalar("select coalesce(ContactId, 0) from ST_PATIENT where PAT_ID = " & patient))
                            Return contact > 0 AndAlso Web(api, "appointments").Any(
                                Function(a) CStr(a.SelectToken("appointmentContacts[0].contactId")) = CStr(contact) AndAlso
                                            a.Value(Of Date)("beginDateTime") = beginn AndAlso
                                            CStr(a.SelectToken("appointmentTasks[0].appointmentTaskResources[0].resourceId")) = "1")
                        End Function, "the appointment", boxes)

                ' A booking at the API, and then its cancellation.
                Dim booking As JObject = JObject.Parse("{appointmentId: '" & Guid.NewGuid().ToString() & "', description: 'Online gebucht', status: 'Terminiert',
                    appointmentContacts: [{contactId: " & contact & ", attend: true}], appointmentTasks: [{appointmentTaskId: '" & Guid.NewGuid().ToString() & "',
                    taskName: 'KG', appointmentTaskResources: [{resourceId: 1}]}]}")
                For Each item As JToken In {booking, booking("appointmentTasks")(0), booking("appointmentTasks")(0)("appointmentTaskResources")(0)}
                    item("beginDateTime") = New DateTimeOffset(beginn.AddHours(2)).ToString("o")
                    item("endDateTime") = New DateTimeOffset(beginn.AddHours(2.5)).ToString("o")
                Next
                For Each state As String In {"Terminiert", "Abgesagt"}
                    booking("status") = state
                    Web(api, "appointments", New JArray(booking))
                    WaitFor(Function() CStr(DbCommand.ExecuteScalar("select TER_STATUS from ST_TERMIN where TER_TEXT = 'Online gebucht' and TER_MIT_ID = " & mitarbeiter &
                                                                     " and TER_PAT_ID = " & patient & " and TER_BEGINN = '" & beginn.AddHours(2).ToString("yyyy-MM-dd HH:mm") & "'")) = state.ToUpper(),
                            "the booking " & state, boxes)
                Next
                Assert.Equal(errors, CInt(DbCommand.ExecuteScalar("select count(*) from ErrorLog")))
            Finally
                MainModule.StopWebApiSync()
                For i As Integer = 1 To 100
                    If MainModule.SyncWorker Is Nothing Then Exit For
                    Application.DoEvents()
                    Thread.Sleep(100)
                Next
                MainModule.MainWindow = Nothing
                MainModule.Credentials = New UserCredentialsModel()
                MainModule.TestInterval = 0
                Priderex.TelteVex.Database.Database.WebSyncActive = False
                DbConnection.WebSyncActive = status
                server.Kill()
                server.WaitForExit()
                Directory.Delete(data, True)
                Environment.SetEnvironmentVariable("TZ", zone)
                TimeZoneInfo.ClearCachedData()
            End Try
            ' A new database has no opening hours or resources yet, which the main window's calendar asks for.
            Assert.All(boxes.Texts, Sub(text) Assert.Matches("^(Öffnungszeiten|Ressourcen) prüfen:", text))
        End Using
    End Sub

    ''' <summary>Waits up to two minutes, the program's messages going on, for what the sync is to do.</summary>
    Private Shared Sub WaitFor(done As Func(Of Boolean), what As String, boxes As MessageBoxes)
        Dim deadline As Date = Date.Now.AddMinutes(2)
        Do Until done()
            Assert.True(Date.Now < deadline, what & " did not arrive; " & boxes.ToString())
            For i As Integer = 1 To 5
                Application.DoEvents()
                Thread.Sleep(100)
            Next
        Loop
    End Sub

    ''' <summary>The web side: one call of the sync API under the practice's account.</summary>
    Private Shared Function Web(api As String, table As String, Optional upload As JArray = Nothing) As JArray
        Using client As New WebClient()
            Dim token As String = CStr(JObject.Parse(client.UploadString(api & "connect/token", "grant_type=password&username=praxis&password=praxis&acr_values=tenant:teltevex"))("access_token"))
            client.Headers("Authorization") = "Bearer " & token
            client.Headers("Content-Type") = "application/json"
            Return JArray.Parse(If(upload Is Nothing, client.DownloadString(api & "api/v1/sync/" & table), client.UploadString(api & "api/v1/sync/" & table, upload.ToString())))
        End Using
    End Function

End Class
