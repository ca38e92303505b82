Imports Xunit

''' <summary>
''' Checks the letter helpers in Format: address names, short and long salutations by sex, age,
''' title and form of address, and the age-of-majority test, all measured from Today.
''' </summary>
Public Class FormatTests

    <Fact>
    Public Sub LetterHeadAndSalutationFollowSexAgeAndTitle()
        Dim adult As Date = Today.AddYears(-40)
        Assert.Equal("Dr. Anna von Berg", Format.Adressname("Berg", "Anna", "Dr.", "von"))
        Assert.Equal("Berg", Format.Adressname("Berg", Nothing, "", Nothing))

        Assert.Equal("Herrn", Format.AnredeKurz("M", adult))
        ' Date.MinValue as birth date still gives Frau, while a ten-year-old gets no short
        ' salutation.
        Assert.Equal("Frau", Format.AnredeKurz("W", Date.MinValue))
        Assert.Equal("", Format.AnredeKurz("W", Today.AddYears(-10)))

        ' Only Prof. and Dr. are kept from the title, Prof. written out; Dipl.-Ing. is dropped.
        Assert.Equal("Sehr geehrter Herr Professor Berg", Format.AnredeLang("Berg", "Prof. Dr.", "Herrn", "M"))
        Assert.Equal("Sehr geehrte Frau Dr. Berg", Format.AnredeLang("Berg", "Dr. med.", "Frau", "W"))
        Assert.Equal("Sehr geehrte Frau Berg", Format.AnredeLang("Berg", "Dipl.-Ing.", "Frau", "W"))
        Assert.Equal("Sehr geehrte Familie Berg", Format.AnredeLang("Berg", "Dr.", "Familie", ""))
        Assert.Equal("Sehr geehrte Damen und Herren", Format.AnredeLang("Berg", "", "", "W"))
        Assert.Equal("", Format.AnredeLang("Berg", "", "", "D"))
    End Sub

    <Fact>
    Public Sub AdultFromTheEighteenthBirthdayOn()
        ' The boundary is the eighteenth birthday itself, so someone born one day later is still a
        ' minor.
        Assert.True(Format.Volljaehrig(Today.AddYears(-18)))
        Assert.False(Format.Volljaehrig(Today.AddYears(-18).AddDays(1)))
        Assert.True(Format.Volljaehrig(Today.AddYears(-19).AddDays(1)))
    End Sub

End Class
