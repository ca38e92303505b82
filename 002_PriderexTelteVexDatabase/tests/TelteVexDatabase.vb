Imports System.IO
Imports Priderex.Common

''' <summary>
''' A new TelteVex database on the SQL Server stand-in (stubs/SqlServer, 127.0.0.1,1433, started by
''' CI before the tests), created once per test run by Database.Create from Database.zip, as the
''' program does on its first start. A message box on the way stands for a failure.
''' </summary>
Public Class TelteVexDatabase

    Private Shared m_Connection As DbConnection

    Public Shared Sub Open()
        ForgetLogin()
        If m_Connection Is Nothing Then
            ' As ConnectionDialog does for Provider=sql, and Database.Check before its first query.
            DbConnection.DefaultProvider = DataProvider.SqlClient
            DbConnection.Provider = DataProvider.SqlClient
            DbCommand.ErrorMember = "ST_FEHLER"
            DbCommand.ErrorNumberMember = "FEH_ID"
            DbCommand.ErrorTypeMember = "FEH_TYP"
            DbCommand.ErrorTitleMember = "FEH_TITEL"
            DbCommand.ErrorTextMember = "FEH_TEXT"
            Dim message As String = ""
            Dim closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                            message &= form.Text & ": " & CStr(form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(form))
                                            form.Close()
                                        Next
                                    End Sub
            closer.Start()
            Dim catalog As String = "teltevex_" & Guid.NewGuid().ToString("N").Substring(0, 8)
            Dim connection As New DbConnection() With {.DataSource = "127.0.0.1,1433", .InitialCatalog = catalog, .UserId = "sa", .Password = "test"}
            Try
                If Not connection.Create() Then Throw New InvalidOperationException("The SQL Server stand-in does not answer: " & message)
                DbCommand.DefaultConnection = connection
                ' The scripts go to "database\" beside the connection file (MONO_IOMAP maps the
                ' backslashes); Database.zip is read from beside 002's assembly, as from the program's
                ' folder, so it is copied there from 002's build folder (NNN_Part/tests/bin/Debug →
                ' 002_PriderexTelteVexDatabase/src/bin/Debug).
                Dim folder As String = Path.Combine(Path.GetTempPath(), catalog)
                Directory.CreateDirectory(folder)
                File.WriteAllText(Path.Combine(folder, "connect.ini"), "")
                Priderex.TelteVex.Database.Database.ConnectionFileName = folder & "\connect.ini"
                File.Copy(Path.Combine(Path.GetDirectoryName(GetType(TelteVexDatabase).Assembly.Location), "..", "..", "..", "..", "002_PriderexTelteVexDatabase", "src", "bin", "Debug", "Database.zip"),
                          Path.Combine(Path.GetDirectoryName(GetType(Priderex.TelteVex.Database.DbVersion).Assembly.Location), "Database.zip"), True)
                Priderex.TelteVex.Database.Database.Create()
                ' Create leaves the connection open; readers that open it themselves (009's ST reader) expect it closed.
                connection.Close()
            Finally
                closer.Stop()
            End Try
            ForgetLogin()
            If message > "" Then Throw New InvalidOperationException(message)
            m_Connection = connection
        End If
        DbCommand.DefaultConnection = m_Connection
    End Sub

    ''' <summary>
    ''' Nobody is logged in on this database (Create's licence step and other tests log in on their
    ''' own). DbConnection keeps its PRC_GET_LOGIN command on the connection of the first login, so
    ''' with a second database in the same run it is made anew.
    ''' </summary>
    Public Shared Sub ForgetLogin()
        DbConnection.UserName = ""
        DbConnection.LoginTime = Date.MinValue
        DbConnection.LoginKey = Nothing
        GetType(DbConnection).GetField("dbcLogin", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    ''' <summary>A call of the procedure with @name, value pairs, as the program's commands make it.</summary>
    Public Shared Function Procedure(ByVal name As String, ParamArray values As Object()) As DbCommand
        Dim command As New DbCommand(CommandType.StoredProcedure, name) With {.HasResult = False, .ShowErrors = False}
        For i As Integer = 0 To values.Length - 1 Step 2
            command.Parameters.Add(New DbParameter(CStr(values(i)), values(i + 1).GetType, values(i + 1)))
        Next
        Return command
    End Function

    ''' <summary>Runs a PRC_INSERT_* procedure and gives the new id (its negated return value).</summary>
    Public Shared Function Insert(ByVal name As String, ParamArray values As Object()) As Integer
        Dim command As DbCommand = Procedure(name, values)
        command.Execute()
        If command.HasErrors Then Throw New InvalidOperationException(name & ": " & command.GetLastError().Text)
        Return -command.RetValue
    End Function

End Class
