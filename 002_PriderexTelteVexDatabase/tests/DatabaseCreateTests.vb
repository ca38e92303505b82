Imports System.IO
Imports Priderex.Common
Imports Xunit

''' <summary>
''' Runs against the SQL Server stand-in (stubs/SqlServer) on 127.0.0.1,1433, which CI starts
''' before the tests.
''' </summary>
Public Class DatabaseCreateTests

    <Fact>
    Public Sub CheckCreatesTheDatabaseAndTheUserLogsIn()
        Dim messages As New List(Of String)
        Dim closer As Timer = Check("teltevex_" & Guid.NewGuid().ToString("N").Substring(0, 8), messages)
        Try
            ' The login as 020's MainModule.Login makes it: SUPER with an empty password.
            Dim login As DbCommand = InsertAnmeldung("SUPER", "")
            Assert.False(login.HasErrors, login.GetLastError().Text)
            Dim anmeldung As Integer = DataConvert.ReadInteger(login.GetParameter("@id").ValueObject)
            Assert.True(anmeldung > 0)

            DbConnection.UserName = login.GetParameter("@ben_kurz").Value
            Assert.Equal("SUPER", DbConnection.UserName)
            DbConnection.LoginTime = DataConvert.ReadDateTime(login.GetParameter("@anm_zeit").ValueObject)
            Assert.Equal(anmeldung, DataConvert.ReadInteger(DbConnection.LoginKey))
            Assert.Equal("", String.Join(vbLf, messages))

            ' A wrong password gets no login and no outputs, but no error: error 1 is
            ' DbCommand.LoginError, a login taken over at another computer.
            Dim refused As DbCommand = InsertAnmeldung("SUPER", "falsch")
            Assert.False(refused.HasErrors)
            Assert.Null(refused.GetParameter("@ben_kurz").Value)
            Assert.Equal(Date.MinValue, DataConvert.ReadDateTime(refused.GetParameter("@anm_zeit").ValueObject))
        Finally
            closer.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' A restart on a database that was dropped once the program had ended (as the try harness and
    ''' StartTests drop theirs) and is made again under its name: the ended program holds no session
    ''' on it, and Check creates it anew as the first time.
    ''' </summary>
    <Fact>
    Public Sub DatabaseDroppedAfterTheProgramEndedIsCreatedAgain()
        Dim catalog As String = "teltevex_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim messages As New List(Of String)
        Check(catalog, messages).Stop()
        ' The program ends: its connection closes.
        DbCommand.DefaultConnection.Close()
        SqlClient.SqlConnection.ClearAllPools()
        Using dropdb As Process = Process.Start(New ProcessStartInfo("dropdb", "-h 127.0.0.1 -p 5433 -U postgres " & catalog) With {.UseShellExecute = False})
            dropdb.WaitForExit()
            Assert.Equal(0, dropdb.ExitCode)
        End Using
        Check(catalog, messages).Stop()
        ' T-SQL's + on text, as MainModule joins the names of its staff, room and device lists.
        Assert.Equal("SUPER - Administrator", DbCommand.ExecuteScalar("select BEN_KURZ + ' - ' + BEN_NACHNAME from ST_BENUTZER where BEN_KURZ = 'SUPER'", False))
    End Sub

    ''' <summary>In Azure mode (/AZURE) the scripts are read from Database.zip in memory; the Call steps have none.</summary>
    <Fact>
    Public Sub CheckCreatesTheDatabaseInAzureMode()
        Database.AzureFlag = 1
        Try
            Check("teltevex_" & Guid.NewGuid().ToString("N").Substring(0, 8), New List(Of String)).Stop()
        Finally
            Database.AzureFlag = 0
        End Try
    End Sub

    ''' <summary>The program started from another folder than its own (here the root) finds Database.zip beside it.</summary>
    <Fact>
    Public Sub CheckCreatesTheDatabaseWhenStartedFromAnotherFolder()
        Dim current As String = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(Path.GetPathRoot(current))
        Try
            Check("teltevex_" & Guid.NewGuid().ToString("N").Substring(0, 8), New List(Of String)).Stop()
        Finally
            Directory.SetCurrentDirectory(current)
        End Try
    End Sub

    ''' <summary>
    ''' A login that no longer exists, in a program that sets no DbCommand.LoginError: error 1 is of
    ''' type 3 in ST_FEHLER, fatal, and ends the program with its text.
    ''' </summary>
    <Fact>
    Public Sub ALoginThatNoLongerExistsIsFatal()
        TelteVexDatabase.Open()
        Dim login As DbCommand = TelteVexDatabase.Procedure("PRC_GET_LOGIN", "@ben_kurz", "SUPER", "@anm_zeit", #1/2/2003#)
        login.Parameters.Add(New DbParameter("@anm_id", GetType(Integer), ParameterDirection.Output))
        Dim fatal As Exception = Assert.Throws(Of UnauthorizedAccessException)(Sub() login.Execute())
        Assert.Equal("Die Anmeldung ist ungültig." & vbCrLf & "Die Anwendung wird jetzt beendet.", fatal.Message)
    End Sub

    ''' <summary>
    ''' Database.Check on a new catalog named in a connection file, as the program keeps it (the
    ''' scripts go to "database\" beside that file; MONO_IOMAP maps the backslashes). Every message
    ''' box stands for a failure: the timer returned closes each one and adds its text to messages.
    ''' </summary>
    Private Shared Function Check(catalog As String, messages As List(Of String)) As Timer
        TelteVexDatabase.ForgetLogin()
        Dim folder As String = Path.Combine(Path.GetTempPath(), catalog)
        Directory.CreateDirectory(folder)
        File.WriteAllLines(Path.Combine(folder, "connect.ini"), {
            "[Connection]", "Provider=sql", "DataSource=127.0.0.1,1433", "InitialCatalog=" & catalog, "UserId=sa", "Password=test"})
        Database.ConnectionFileName = folder & "\connect.ini"
        ' Create reads Database.zip from beside 002's assembly, as from the program's folder; 002's
        ' build puts it in its own build folder.
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(DatabaseCreateTests).Assembly.Location), "..", "..", "..", "src", "bin", "Debug", "Database.zip"),
                  Path.Combine(Path.GetDirectoryName(GetType(DbVersion).Assembly.Location), "Database.zip"), True)

        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        Dim text = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(form)
                                        messages.Add(form.Text & ": " & CStr(text))
                                        form.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            Assert.True(Database.Check("TelteVex", "TelteVex"))
            Assert.Equal("", String.Join(vbLf, messages))
            Assert.Equal(0, CInt(DbCommand.ExecuteScalar("select count(*) from ST_VERSION where VER_ERLEDIGT = 0", False)))
            Assert.True(Database.Exists("ST_TERMIN"))
        Catch
            closer.Stop()
            Throw
        Finally
            Directory.Delete(folder, True)
        End Try
        Return closer
    End Function

    Private Shared Function InsertAnmeldung(kurz As String, passwort As String) As DbCommand
        Dim login As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ANMELDUNG")
        login.HasResult = False
        login.ShowErrors = False
        login.Parameters.Add(New DbParameter("@kurz", kurz))
        login.Parameters.Add(New DbParameter("@passwort", passwort))
        login.Parameters.Add(New DbParameter("@id", GetType(Integer), ParameterDirection.Output))
        login.Parameters.Add(New DbParameter("@ben_id", GetType(Integer), ParameterDirection.Output))
        login.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), ParameterDirection.Output, 20))
        login.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date), ParameterDirection.Output))
        login.Execute()
        Return login
    End Function

End Class
