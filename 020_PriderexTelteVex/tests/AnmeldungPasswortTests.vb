Imports System.Reflection
Imports Priderex.Common
Imports Xunit

<Collection("Database")>
Public Class AnmeldungPasswortTests

    ''' <summary>
    ''' With a password on SUPER, the start's login without one (MainModule.Login) opens
    ''' AnmeldungDialog; cancelled there, the login is invalid. It does not say that SUPER is
    ''' logged in at another computer and end the program (DbCommand.LoginError).
    ''' </summary>
    <Fact>
    Public Sub StartAsksForThePasswordOfSuper()
        Dim saved As Object() = {DbConnection.LoginKey, DbConnection.UserName, DbConnection.LoginTime, DbConnection.UserRights, DbConnection.UserAuto}
        ' As Main sets it before the login.
        DbCommand.LoginError = 1
        DbCommand.ExecuteNonQuery("update ST_BENUTZER set BEN_PASSWORT = '" & Password.Encrypt("geheim") & "' where BEN_KURZ = 'SUPER'", False)
        Try
            Using boxes As New MessageBoxes, asked As New DialogAnswer(Of AnmeldungDialog)(Sub(d) d.DialogResult = DialogResult.Cancel)
                Dim login As Exception = Assert.Throws(Of TargetInvocationException)(
                    Sub() GetType(MainModule).GetMethod("Login", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing))
                Assert.Equal("LoginException", login.InnerException.GetType().Name)
                Assert.Equal(1, asked.Count)
                Assert.Equal("Anmeldung: Ungültige Anmeldung." & vbLf & vbLf & "Die Anwendung wird jetzt beendet.", boxes.ToString().Replace(vbCr, ""))
            End Using
        Finally
            DbCommand.ExecuteNonQuery("update ST_BENUTZER set BEN_PASSWORT = '' where BEN_KURZ = 'SUPER'", False)
            DbConnection.LoginKey = saved(0)
            DbConnection.UserName = CStr(saved(1))
            DbConnection.LoginTime = CDate(saved(2))
            DbConnection.UserRights = CStr(saved(3))
            DbConnection.UserAuto = CBool(saved(4))
            DbCommand.LoginError = 0
        End Try
    End Sub

End Class
