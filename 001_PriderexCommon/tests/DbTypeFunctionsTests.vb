Imports Xunit

Public Class DbTypeFunctionsTests

    <Fact>
    Public Sub MapsTypesToDbTypes()
        ' String maps to AnsiString, not DbType.String. A byte array, which has no mapping of its
        ' own, falls back to DbType.Object.
        Assert.Equal(DbType.AnsiString, GetDbType(GetType(String)))
        Assert.Equal(DbType.DateTime, GetDbType(GetType(Date)))
        Assert.Equal(DbType.Int32, GetDbType(GetType(Integer)))
        Assert.Equal(DbType.Boolean, GetDbType(GetType(Boolean)))
        Assert.Equal(DbType.Object, GetDbType(GetType(Byte())))
    End Sub

    <Fact>
    Public Sub ParsesAndFormatsValuesByDbType()
        Assert.Equal(42, ParseDbType(DbType.Int32, "42"))
        Assert.Equal(True, ParseDbType(DbType.Boolean, "True"))
        Assert.Equal("True", DbTypeToString(DbType.Boolean, True))
        ' DbType.Object returns the text unchanged.
        Assert.Equal("text", ParseDbType(DbType.Object, "text"))
        Dim g As Guid = Guid.NewGuid
        Assert.Equal(g, ParseDbType(DbType.Guid, DbTypeToString(DbType.Guid, g)))
        Dim d As New Date(2024, 3, 5, 14, 5, 30)
        ' Parsing as DbType.Date drops the time of a full date-time string, while DbType.DateTime
        ' brings back 14:05:30 to the second.
        Assert.Equal(d.Date, ParseDbType(DbType.Date, DbTypeToString(DbType.DateTime, d)))
        Assert.Equal(d, ParseDbType(DbType.DateTime, DbTypeToString(DbType.DateTime, d)))
    End Sub

    <Fact>
    Public Sub TimeKeepsHoursAndMinutesOnToday()
        ' Time keeps only hours and minutes, so 14:05:30 becomes 14:05, and parsing puts that time
        ' on today's date.
        Assert.Equal("14:05", DbTypeToString(DbType.Time, New Date(2024, 3, 5, 14, 5, 30)))
        Assert.Equal(Today.AddHours(14).AddMinutes(5), ParseDbType(DbType.Time, "14:05"))
    End Sub

    <Fact>
    Public Sub BadTextThrows()
        ' Parse errors are not caught: 300 overflows a Byte, whose range is 0 to 255, and
        ' non-numeric text throws FormatException.
        Assert.Throws(Of OverflowException)(Function() ParseDbType(DbType.Byte, "300"))
        Assert.Throws(Of FormatException)(Function() ParseDbType(DbType.Int32, "abc"))
    End Sub

End Class
