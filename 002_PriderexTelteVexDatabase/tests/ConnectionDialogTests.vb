Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Priderex.Common
Imports Xunit

''' <summary>
''' Checks that ConnectionDialog applies a connection file (provider, server, catalog, Debug, Inbox,
''' Spxml) even when its connection check fails, keeps the program's default connection, and that
''' Update writes a changed server back while the other keys and sections stay.
''' </summary>
Public Class ConnectionDialogTests

    <Fact>
    Public Sub ConnectionFileSelectsProviderAndConnectionAndIsWrittenBack()
        ' A server that closes each connection at once makes the check fail fast after the file
        ' has been applied (a refused port is retried for the whole connect timeout).
        Dim server As New TcpListener(IPAddress.Loopback, 0)
        server.Start()
        ' Only one accept is started; if Stop in the Finally ends it first, EndAcceptSocket throws
        ' ObjectDisposedException, which is ignored.
        server.BeginAcceptSocket(Sub(ar)
                                     Try
                                         server.EndAcceptSocket(ar).Close()
                                     Catch ex As ObjectDisposedException
                                     End Try
                                 End Sub, Nothing)
        Dim dataSource As String = "127.0.0.1," & CType(server.LocalEndpoint, IPEndPoint).Port
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllLines(path, {
            "[Connection]", "Provider=sql", "DataSource=" & dataSource, "InitialCatalog=PRAXIS", "UserId=sa", "Password=geheim",
            "[Options]", "Debug=1", "Inbox=/tmp/inbox",
            "[Starke Praxis]", "Spxml=exe",
            "[sms]", "User=praxis"})
        ' The connection the program works on stays when the one in the file is refused.
        Dim working As DbConnection = DbCommand.DefaultConnection
        Try
            Using dialog As New ConnectionDialog With {.Path = path}
                ' Check returns False, but the provider and the file's values below are already
                ' set by then.
                Assert.False(dialog.Check())
                Assert.Equal(DataProvider.SqlClient, DbConnection.DefaultProvider)
                Assert.Equal(DataProvider.SqlClient, DbConnection.Provider)
                Assert.Same(working, DbCommand.DefaultConnection)
                Assert.Equal(dataSource, dialog.Server)
                Assert.Equal("PRAXIS", dialog.Datenbank)
                Assert.True(dialog.Debug)
                Assert.False(dialog.ForceUpdate)
                Assert.Equal("/tmp/inbox", dialog.Inbox)
                Assert.Equal("exe", ConnectionDialog.Spxml)

                dialog.Server = "127.0.0.1,1433"
                dialog.Update()
            End Using
            ' The file is read after the Using block has disposed the dialog; User=praxis from
            ' [sms] shows that sections the test never changed are written back too.
            Dim lines As String() = File.ReadAllLines(path)
            Assert.Contains("DataSource=127.0.0.1,1433", lines)
            Assert.Contains("Provider=sql", lines)
            Assert.Contains("User=praxis", lines)
        Finally
            File.Delete(path)
            server.Stop()
        End Try
    End Sub

End Class
