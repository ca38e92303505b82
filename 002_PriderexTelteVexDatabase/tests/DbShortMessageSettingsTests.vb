Imports Xunit

''' <summary>
''' Checks DbShortMessageSettings.IsValid: German mobile numbers pass with +49, 0049 or 0 in front
''' and with separators, while a landline, a short number and an Austrian number fail.
''' </summary>
Public Class DbShortMessageSettingsTests

    <Fact>
    Public Sub OnlyGermanMobileNumbersAreValid()
        Assert.True(DbShortMessageSettings.IsValid("+49 171 1234567"))
        Assert.True(DbShortMessageSettings.IsValid("0049 (0)171/123 4567"))
        Assert.True(DbShortMessageSettings.IsValid("0171-1234567"))
        Assert.False(DbShortMessageSettings.IsValid("030 12345678"))
        Assert.False(DbShortMessageSettings.IsValid("0171 12345"))
        Assert.False(DbShortMessageSettings.IsValid("+43 664 1234567"))
    End Sub

End Class
