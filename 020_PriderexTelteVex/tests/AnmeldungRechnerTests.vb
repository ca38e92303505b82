Imports System.Reflection
Imports Priderex.Common
Imports Xunit

<Collection("Database")>
Public Class AnmeldungRechnerTests

    ''' <summary>
    ''' The start's login (MainModule.Login) takes the computer's name from the login's row, under
    ''' which MainForm keeps that computer's window layout; the same user logged in once more (as at
    ''' a second computer) gets a login of its own, and the first one stays valid.
    ''' </summary>
    <Fact>
    Public Sub TheUsersLoginAtAnotherComputerIsItsOwnAndNamesTheComputer()
        Dim saved As Object() = {DbConnection.LoginKey, DbConnection.UserName, DbConnection.LoginTime, DbConnection.UserRights, DbConnection.HostName}
        Dim second As Object = Nothing
        Try
            Using boxes As New MessageBoxes
                DbConnection.HostName = ""
                GetType(MainModule).GetMethod("Login", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
                second = DbConnection.LoginKey
                Assert.Equal(Environment.MachineName, DbConnection.HostName)
                Assert.Equal("SUPER", DbConnection.UserName)
                Assert.NotEqual(CInt(saved(0)), CInt(second))

                Dim check As New DbCommand(CommandType.StoredProcedure, "PRC_CHECK_ANMELDUNG") With {.HasResult = False}
                check.Parameters.Add(New DbParameter("@id", CInt(saved(0))))
                check.Parameters.Add(New DbParameter("@ben_kurz", CStr(saved(1))))
                check.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)) With {.ValueObject = saved(2)})
                Assert.True(New DbDataSet With {.DataSet = check.Execute()}.GetBoolean("VALID"))
                Assert.Equal("", boxes.ToString())
            End Using
        Finally
            ' The second login signs out as the program's close does (PRC_DELETE_ANMELDUNG).
            If second IsNot Nothing AndAlso Not second.Equals(saved(0)) Then
                Dim logout As New DbCommand(CommandType.StoredProcedure, "PRC_DELETE_ANMELDUNG") With {.HasResult = False}
                logout.Parameters.Add(New DbParameter("@id", second))
                logout.Execute()
            End If
            DbConnection.UserName = CStr(saved(1))
            DbConnection.LoginTime = CDate(saved(2))
            DbConnection.LoginKey = saved(0)
            DbConnection.UserRights = CStr(saved(3))
            DbConnection.HostName = CStr(saved(4))
        End Try
    End Sub

End Class
