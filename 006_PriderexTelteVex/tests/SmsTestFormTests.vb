Imports System.IO
Imports System.Windows.Forms
Imports Priderex.Common
Imports Xunit

''' <summary>
''' The test button of the Sms-Test program: it lists the waiting-list entries that would get an
''' offer (TerminId, PatientId, Mobil) without sending or noting anything.
''' </summary>
Public Class SmsTestFormTests
    Implements IDisposable

    Public Sub New()
        TelteVexDatabase.Open()
        ' SmsSettings reads connect.ini from Application.StartupPath, the runner's folder here. The
        ' countdown is long, so the watcher does not start on its own.
        File.WriteAllText(Path.Combine(Application.StartupPath, "connect.ini"),
            "[sms]" & vbCrLf & "autostart=600" & vbCrLf &
            "[connection]" & vbCrLf & "provider=sql" & vbCrLf & "datasource=127.0.0.1,1433" & vbCrLf & "initialcatalog=" & DbCommand.DefaultConnection.InitialCatalog & vbCrLf & "userid=sa" & vbCrLf & "password=sa" & vbCrLf)
        ReadSettings()
    End Sub

    ' A method of its own: compiling it starts SmsWatcher's Settings, which need the provider
    ' that Open sets.
    Private Shared Sub ReadSettings()
        SmsWatcher.Settings = New SmsSettings()
    End Sub

    ' The runner's folder is shared by every test assembly.
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path.Combine(Application.StartupPath, "connect.ini"))
    End Sub

    Private Shared Function Scalar(sql As String, ParamArray values() As Object) As Object
        Dim command As New DbCommand(CommandType.Text, sql)
        For i As Integer = 0 To values.Length - 1
            command.Parameters.Add(New DbParameter("@p" & i.ToString, values(i).GetType, values(i)))
        Next
        Return command.ExecuteScalar()
    End Function

    <Fact>
    Public Sub TestListsWaitlistCandidatesWithoutSending()
        Dim pat As Integer = CInt(Scalar("insert into ST_PATIENT (PAT_NACHNAME, PAT_VORNAME, PAT_STATUS) values ('SmsListe', 'Ina', 'A') returning PAT_ID"))
        Dim gru As Integer = CInt(Scalar("insert into ST_GRUPPE (GRU_NAME, GRU_WARTELISTE) values ('Pilates', 1) returning GRU_ID"))
        Dim beginn As Date = Date.Today.AddDays(2).AddHours(9)
        Dim ter As Integer = CInt(Scalar("insert into ST_TERMIN (TER_TYP, TER_BEGINN, TER_ENDE, TER_GRU_ID, TER_GRU_MAXIMUM) values (1, @p0, @p1, @p2, 2) returning TER_ID", beginn, beginn.AddHours(1), gru))
        ' One of two places taken, and the patient is first on the waiting list.
        Scalar("insert into ST_TERMIN_GRUPPE (TER_ID, TER_GRU_ID, TER_PAT_ID, TER_BEGINN) values (@p0, @p1, 0, @p2)", ter, gru, beginn)
        Scalar("insert into ST_TERMIN_WARTELISTE (TER_ID, TER_PAT_ID, TER_GRU_ID, TER_FOLGE, TER_MOBIL) values (@p0, @p1, @p2, 1, '491709876543')", ter, pat, gru)

        Dim log As String = TestLog()
        Assert.StartsWith("Verbinde...OK.", log)
        Assert.Contains(vbCrLf & ter & ", " & pat & ", 491709876543" & vbCrLf, log)
        ' Nothing was sent: the entry is still waiting for its offer.
        Assert.Equal(DBNull.Value, Scalar("select TER_SMSDATUM from ST_TERMIN_WARTELISTE where TER_ID = @p0 and TER_PAT_ID = @p1", ter, pat))
    End Sub

    ''' <summary>
    ''' A group of two places, patients 3 and 4 on its waiting list: when 3 leaves it (a place freed
    ''' and filled from the list in 020's Termine list, or 3 taken out of the group in GruppeDialog),
    ''' 4 moves up to the first place and is offered the next freed place.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub NextOnTheWaitingListMovesUpAndIsOffered(ausGruppe As Boolean)
        Dim gru As Integer = CInt(Scalar("insert into ST_GRUPPE (GRU_NAME, GRU_WARTELISTE) values ('Yoga', 2) returning GRU_ID"))
        Dim beginn As Date = Date.Today.AddDays(2).AddHours(9)
        Dim ter As Integer = CInt(Scalar("insert into ST_TERMIN (TER_TYP, TER_BEGINN, TER_ENDE, TER_GRU_ID, TER_GRU_MAXIMUM) values (1, @p0, @p1, @p2, 2) returning TER_ID", beginn, beginn.AddHours(1), gru))
        ' As 020 adds them: patients 1 and 2 take the places, 3 and 4 go on the waiting list.
        Dim pat(3) As Integer
        For i As Integer = 0 To 3
            pat(i) = CInt(Scalar("insert into ST_PATIENT (PAT_NACHNAME, PAT_VORNAME, PAT_STATUS) values ('Yoga', 'Ina', 'A') returning PAT_ID"))
            TelteVexDatabase.Insert("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", ter, "@gru_id", gru, "@pat_id", pat(i))
        Next
        If ausGruppe Then
            TelteVexDatabase.Insert("PRC_DELETE_TERMIN_PATIENT", "@gru_id", gru, "@pat_id", pat(2))
        Else
            TelteVexDatabase.Insert("PRC_DELETE_TERMIN_GRUPPE", "@ter_id", ter, "@pat_id", pat(0))
            TelteVexDatabase.Insert("PRC_CREATE_TERMIN_WARTELISTE", "@ter_id", ter)
        End If
        Assert.Equal(1, CInt(Scalar("select TER_FOLGE from ST_TERMIN_WARTELISTE where TER_ID = @p0 and TER_PAT_ID = @p1", ter, pat(3))))
        TelteVexDatabase.Insert("PRC_DELETE_TERMIN_GRUPPE", "@ter_id", ter, "@pat_id", pat(1))
        Assert.Contains(vbCrLf & ter & ", " & pat(3) & ", " & vbCrLf, TestLog())
    End Sub

    ''' <summary>The log of the test button.</summary>
    Private Shared Function TestLog() As String
        Dim form As New SmsTestForm
        form.Show()
        Try
            CType(form.Controls("btnTest"), Button).PerformClick()
            Return form.Controls("txtLog").Text
        Finally
            CType(form.Controls("btnClose"), Button).PerformClick()
        End Try
    End Function

End Class
