Imports Xunit

Public Class DbCommandTests

    ''' <summary>
    ''' Sets both the default and the current provider to SqlClient before the command is built; the
    ''' test below checks command.Provider against it. A default connection is made only if none is
    ''' set. Each name becomes a String DbParameter.
    ''' </summary>
    Private Shared Function SqlClientCommand(text As String, ParamArray names As String()) As DbCommand
        DbConnection.DefaultProvider = DataProvider.SqlClient
        DbConnection.Provider = DataProvider.SqlClient
        If DbCommand.DefaultConnection Is Nothing Then DbCommand.DefaultConnection = New DbConnection()
        Dim command As New DbCommand(text)
        For Each name As String In names
            command.Parameters.Add(New DbParameter(name, GetType(String)))
        Next
        Return command
    End Function

    <Fact>
    Public Sub QuestionMarksBecomeParameterNamesInOrder()
        Dim command As DbCommand = SqlClientCommand("select * from ST_KATEGORIE where MAN_IK = ? and KAT_NAME = ?", "@ik", "@name")
        Assert.Equal(DataProvider.SqlClient, command.Provider)
        ' Each ? is replaced, from left to right, by the name of the next parameter in the
        ' collection, giving the @-named text SqlClient uses.
        Assert.Equal("select * from ST_KATEGORIE where MAN_IK = @ik and KAT_NAME = @name", command.GetNativeCommand().CommandText)
        ' The native command is rebuilt from the DbCommand's text each time.
        Assert.Equal("select * from ST_KATEGORIE where MAN_IK = @ik and KAT_NAME = @name", command.GetNativeCommand().CommandText)
    End Sub

    <Fact>
    Public Sub MoreMarkersThanParametersThrow()
        Dim command As DbCommand = SqlClientCommand("select * from T where a = ? and b = ?", "@a")
        ' Two markers and one parameter: the second ? finds no parameter, and GetNativeCommand
        ' throws IndexOutOfRangeException.
        Assert.Throws(Of IndexOutOfRangeException)(Function() command.GetNativeCommand())
    End Sub

End Class
