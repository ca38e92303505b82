Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Xunit

''' <summary>
''' SmsWatcher's two jobs against the gateway: the reminder of an appointment due for an SMS
''' (number in international form, text with date and time, then marked sent) and the offer of
''' a free group place to the first on the waiting list (noted with the gateway's SMS id).
''' </summary>
Public Class SmsWatcherTests
    Implements IDisposable

    Public Sub New()
        TelteVexDatabase.Open()
        ' SmsSettings reads connect.ini from Application.StartupPath, the runner's folder here.
        File.WriteAllText(Path.Combine(Application.StartupPath, "connect.ini"),
            "[connection]" & vbCrLf & "provider=sql" & vbCrLf & "datasource=127.0.0.1,1433" & vbCrLf & "initialcatalog=" & DbCommand.DefaultConnection.InitialCatalog & vbCrLf & "userid=sa" & vbCrLf & "password=sa" & vbCrLf)
        ReadSettings()
    End Sub

    ' A method of its own: compiling it starts SmsWatcher's Settings, which need the provider
    ' that Open sets. Reading them also makes their connection the default one.
    Private Shared Sub ReadSettings()
        SmsWatcher.Settings = New SmsSettings()
    End Sub

    ' The runner's folder is shared by every test assembly.
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path.Combine(Application.StartupPath, "connect.ini"))
    End Sub

    Private Shared Function Scalar(sql As String, ParamArray values() As Object) As Object
        Using c As New SqlConnection("Data Source=127.0.0.1,1433;User ID=sa;Password=sa;Initial Catalog=" & DbCommand.DefaultConnection.InitialCatalog)
            c.Open()
            Dim cmd As New SqlCommand(sql, c)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i.ToString, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>The SMS gateway: answers one request with status 0 and hands on its query.</summary>
    Private Shared Function StartGateway(ByRef listener As HttpListener) As Threading.Tasks.Task(Of Specialized.NameValueCollection)
        Dim port As Integer = 18000 + Process.GetCurrentProcess.Id Mod 1000
        Dim l As New HttpListener
        l.Prefixes.Add("http://127.0.0.1:" & port.ToString & "/")
        l.Start()
        listener = l
        SmsWatcher.Settings.Command = "http://127.0.0.1:" & port.ToString & "/sms"
        Return Threading.Tasks.Task.Run(Function()
                                            Dim ctx As HttpListenerContext = l.GetContext()
                                            Dim query = Web.HttpUtility.ParseQueryString(ctx.Request.Url.Query, Text.Encoding.Default)
                                            Dim body As Byte() = Text.Encoding.ASCII.GetBytes("<response><status>0</status><smsid>777</smsid></response>")
                                            ctx.Response.OutputStream.Write(body, 0, body.Length)
                                            ctx.Response.Close()
                                            Return query
                                        End Function)
    End Function

    <Fact>
    Public Sub ReminderGoesToGatewayInInternationalForm()
        Dim settings As New DbShortMessageSettings With {.Benutzer = "praxis", .Passwort = "geheim", .Kundennummer = "42", .Absender = "Praxis", .Vorlauf = 1,
                                                         .Inhalt = "Ihr Termin am {Datum} um {Uhrzeit}"}
        Dim pat As Integer = CInt(Scalar("insert into ST_PATIENT (PAT_NACHNAME, PAT_VORNAME, PAT_MOBIL, PAT_SMSEINZEL, PAT_STATUS) values ('SmsMuster', 'Eva', '0171 1234567', true, 'A') returning PAT_ID"))
        Dim adr As Integer = CInt(Scalar("insert into ST_ADRESSE (ADR_STATUS, ADR_MOBIL) values ('A', @p0) returning ADR_ID", "+49 (171) 123-4567"))
        Scalar("insert into ST_PATIENT_ADRESSE (PAD_PAT_ID, PAD_ADR_ID, PAD_FOLGE) values (@p0, @p1, 1)", pat, adr)
        ' Due within the one day of lead time.
        Dim beginn As Date = Date.Today.AddHours(Date.Now.Hour + 2).AddMinutes(30)
        Dim ter As Integer = CInt(Scalar("insert into ST_TERMIN (TER_TYP, TER_PAT_ID, TER_BEGINN, TER_ENDE, TER_SMS) values (0, @p0, @p1, @p2, 1) returning TER_ID", pat, beginn, beginn.AddMinutes(30)))

        Dim gateway As HttpListener = Nothing
        Dim request = StartGateway(gateway)
        Dim key As Integer, time As Date
        SmsWatcher.Login("SMS", "SMS", key, time)
        Assert.NotEqual(0, key)
        Try
            Call New SmsTerminReader("SMS", time).CheckAppointments()
            Assert.True(request.Wait(5000))
        Finally
            gateway.Stop()
        End Try
        Dim query As Specialized.NameValueCollection = request.Result

        Assert.Equal("491711234567", query("handynr"))
        Assert.Equal("Ihr Termin am " & beginn.ToString("dd.MM.yyyy") & " um " & beginn.ToString("HH:mm"), query("text"))
        Assert.Equal("42", query("kdnr"))
        ' State 2: sent, so the next pass leaves it.
        Assert.Equal(2, CInt(Scalar("select TER_SMS from ST_TERMIN where TER_ID = @p0", ter)))
    End Sub

    <Fact>
    Public Sub WaitlistOfferGoesToGatewayAndIsNoted()
        Dim pat As Integer = CInt(Scalar("insert into ST_PATIENT (PAT_NACHNAME, PAT_VORNAME, PAT_MOBIL, PAT_STATUS) values ('SmsWarte', 'Udo', '491701234567', 'A') returning PAT_ID"))
        Dim gru As Integer = CInt(Scalar("insert into ST_GRUPPE (GRU_NAME, GRU_WARTELISTE) values ('Rückenschule', 1) returning GRU_ID"))
        Dim beginn As Date = Date.Today.AddDays(2).AddHours(9)
        Dim ter As Integer = CInt(Scalar("insert into ST_TERMIN (TER_TYP, TER_BEGINN, TER_ENDE, TER_GRU_ID, TER_GRU_MAXIMUM) values (1, @p0, @p1, @p2, 1) returning TER_ID", beginn, beginn.AddHours(1), gru))
        ' The one place is taken, so the patient goes on the waiting list (as 020 adds a patient);
        ' a second place then gives the first on the waiting list the offer.
        Scalar("insert into ST_TERMIN_GRUPPE (TER_ID, TER_GRU_ID, TER_PAT_ID, TER_BEGINN) values (@p0, @p1, 0, @p2)", ter, gru, beginn)
        TelteVexDatabase.Insert("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", ter, "@gru_id", gru, "@pat_id", pat)
        Scalar("update ST_TERMIN set TER_GRU_MAXIMUM = 2 where TER_ID = @p0", ter)
        SmsWatcher.Settings.Text = "Platz frei am %DATUM% in %GRUPPE%"

        Dim gateway As HttpListener = Nothing
        Dim request = StartGateway(gateway)
        Try
            Call New SmsWatcher().Import()
            Assert.True(request.Wait(5000))
        Finally
            gateway.Stop()
        End Try

        Assert.Equal("491701234567", request.Result("handynr"))
        Assert.Equal("Platz frei am " & beginn.ToString("dd.MM.yyyy HH:mm") & " in ""Rückenschule""", request.Result("text"))
        Assert.Equal("777", Scalar("select TER_SMSID from ST_TERMIN_WARTELISTE where TER_ID = @p0 and TER_PAT_ID = @p1", ter, pat))
    End Sub

End Class
