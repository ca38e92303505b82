Imports System.Globalization
Imports System.Threading
Imports Xunit

Public Class XmlPatientTests

    Public Sub New()
        ' The interface writes and reads dates as dd.MM.yyyy, as Starke Praxis does.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
    End Sub

    <Fact>
    Public Sub KeyRoundTripsThroughParseKey()
        ' The fifth argument True adds anonym="1"; the ampersand is escaped as &amp; and the date
        ' written day first as 05.03.1980.
        Dim key As String = XmlPatient.FormatKey("123456789", "Müller & Söhne", "Anna", #3/5/1980#, True)
        Assert.Equal("<patient mandant=""123456789"" nachname=""Müller &amp; Söhne"" vorname=""Anna"" geburtsdatum=""05.03.1980"" anonym=""1"" />", key)
        Dim nachname As String = Nothing, vorname As String = Nothing, geburtsdatum As Date, anonym As Boolean, pid As Guid
        ' ParseKey fills its ByRef arguments; this key has no guid attribute, so pid comes back as
        ' Guid.Empty.
        XmlPatient.ParseKey(key, nachname, vorname, geburtsdatum, anonym, pid)
        Assert.Equal({"Müller & Söhne", "Anna"}, {nachname, vorname})
        Assert.Equal(#3/5/1980#, geburtsdatum)
        Assert.True(anonym)
        Assert.Equal(Guid.Empty, pid)
    End Sub

    ''' <summary>
    ''' FormatKeyOnlyName puts the whole name in one field, and ParseKey splits it at the comma or
    ''' else at the first space: "Doe, Jane" gives Doe and Jane without the blank, "Doe Jane Ann"
    ''' gives Doe and "Jane Ann", and "Doe" gives Doe and an empty first name.
    ''' </summary>
    <Theory>
    <InlineData("Doe, Jane", "Doe", "Jane")>
    <InlineData("Doe Jane Ann", "Doe", "Jane Ann")>
    <InlineData("Doe", "Doe", "")>
    Public Sub NameOnlyKeySplitsAtCommaOrSpace(name As String, nachname As String, vorname As String)
        Dim n As String = Nothing, v As String = Nothing, d As Date, anonym As Boolean, pid As Guid
        XmlPatient.ParseKey(XmlPatient.FormatKeyOnlyName("1", name, Nothing), n, v, d, anonym, pid)
        Assert.Equal({nachname, vorname}, {n, v})
        ' A key without a birth date parses to Date.MinValue.
        Assert.Equal(Date.MinValue, d)
    End Sub

    <Fact>
    Public Sub ParseKeyReadsGuidRenameAndNummer()
        Dim g As Guid = Guid.NewGuid
        ' anonym starts True, and the assert below expects it still True after parsing a key that
        ' has no anonym attribute.
        Dim n As String = Nothing, v As String = Nothing, d As Date, anonym As Boolean = True, pid As Guid
        XmlPatient.ParseKey("<patient nachname=""A"" guid=""" & g.ToString & """ />", n, v, d, anonym, pid)
        Assert.Equal(g, pid)
        Assert.True(anonym)
        Dim nn As String = Nothing, nv As String = Nothing, nd As Date
        ' This overload also reads the rename attributes: the missing newVorname comes back empty,
        ' not Nothing, and newGeburtsdatum "02.02.1970" is read day first as 2 February.
        XmlPatient.ParseKey("<patient nachname=""Alt"" vorname=""B"" geburtsdatum=""01.02.1970"" newNachname=""Neu"" newGeburtsdatum=""02.02.1970"" />", n, v, d, nn, nv, nd)
        Assert.Equal({"Alt", "B", "Neu", ""}, {n, v, nn, nv})
        Assert.Equal(#2/2/1970#, nd)
        Dim nummer As String = Nothing
        ' This overload reads the nummer attribute alone.
        XmlPatient.ParseKey("<patient nummer=""P-17"" />", nummer)
        Assert.Equal("P-17", nummer)
    End Sub

    <Fact>
    Public Sub DataCarriesEveryFieldAndTheFirmAsTelefon2()
        Dim data As String = XmlPatient.FormatData("", "Meier", "Eva", #12/24/1960#, "W", "Dr.", "von", "0301", "Kassenpatient", "AOK", "Notiz", "Fr.", "Frau", "Eva Meier", "c/o", "Weg 1", "D", "10115", "Berlin", "0171", "Firma X", "0302", "e@x.de", "A123", "1", "109", "Kasse")
        ' The empty first argument gives no mandant attribute. The 21st argument "Firma X" is
        ' written as telefon2, ahead of mobil "0171", the 20th argument, so the attribute order is
        ' not the argument order.
        Assert.Equal("<patient nachname=""Meier"" vorname=""Eva"" geburtsdatum=""24.12.1960"" geschlecht=""W"" titel=""Dr."" namenszusatz=""von"" telefon=""0301"" kategorie=""Kassenpatient"" tarif=""AOK"" text=""Notiz"" anredekurz=""Fr."" anredelang=""Frau"" adressname=""Eva Meier"" zusatz=""c/o"" strasse=""Weg 1"" land=""D"" plz=""10115"" ort=""Berlin"" telefon2=""Firma X"" mobil=""0171"" fax=""0302"" email=""e@x.de"" vnummer=""A123"" vstatus=""1"" kas_ik=""109"" kas_name=""Kasse"" />", data)
    End Sub

End Class
