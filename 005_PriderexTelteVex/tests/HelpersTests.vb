Imports Xunit

''' <summary>
''' Helpers shape the values the imports pass on: the watermark literal of the AOK query
''' (LastChange > ...) and the field lengths of the patient records.
''' </summary>
Public Class HelpersTests

    <Fact>
    Public Sub WatermarkBecomesDatetimeLiteral()
        Assert.Equal("CONVERT(datetime, '2023-03-15T10:15:30.123', 126)", Helpers.WriteDateTime(New Date(2023, 3, 15, 10, 15, 30, 123)))
        ' No watermark yet: the smallest SQL Server datetime, so every row is newer.
        Assert.Equal("CONVERT(datetime, '1753-01-01T00:00:00.000', 126)", Helpers.WriteDateTime(Date.MinValue))
        Assert.Equal("null", Helpers.WriteDateTime(Nothing))
    End Sub

    <Fact>
    Public Sub FieldsAreCutToTheirLength()
        Assert.Equal("Mustermann", Helpers.Delimit("Mustermann-Lüdenscheid", 10))
        Assert.Equal("Ort", Helpers.Delimit("Ort", 50))
        Assert.Equal("", Helpers.Delimit(Nothing, 50))
    End Sub

End Class
