Imports Xunit

''' <summary>
''' Runs against a TelteVex database on the SQL Server stand-in (TelteVexDatabase, from 002's tests),
''' one test of the collection at a time.
''' </summary>
<Collection("Database")>
Public Class XmlKategorieServerTests

    ''' <summary>
    ''' Starke Praxis reads a category under the name it knows, whatever its case: TelteVex finds it,
    ''' as SQL Server's default collation compares text without regard to case.
    ''' </summary>
    <Fact>
    Public Sub CategoryIsReadUnderItsNameInAnyCase()
        TelteVexDatabase.Open()
        TelteVexDatabase.Insert("PRC_INSERT_MANDANT", "@kurz", "KATEGORIE", "@name", "Praxis Kategorie", "@ik", "260000001")
        Dim newKey As String = Nothing
        Assert.True(XmlKategorie.WriteXml(XmlKategorie.FormatKey("260000001", "Massage"), "<kategorie mandant=""260000001"" name=""Massage"" text="""" />", newKey, 0) > 0)
        Dim data As String = Nothing
        Assert.True(XmlKategorie.ReadXml(XmlKategorie.FormatKey("260000001", "MASSAGE"), data, 0) > 0)
        Assert.Contains("name=""Massage""", data)
    End Sub

    ''' <summary>A key from the list that FillXml writes reads its category back, and its tariff.</summary>
    <Fact>
    Public Sub KeyFromTheListIsReadBack()
        TelteVexDatabase.Open()
        TelteVexDatabase.Insert("PRC_INSERT_MANDANT", "@kurz", "LISTE", "@name", "Praxis Liste", "@ik", "260000003")
        Dim newKey As String = Nothing, data As String = Nothing
        Assert.True(XmlKategorie.WriteXml(XmlKategorie.FormatKey("260000003", "Liste"), "<kategorie mandant=""260000003"" name=""Liste"" text="""" />", newKey, 0) > 0)
        Assert.True(XmlTarif.WriteXml(XmlTarif.FormatKey("260000003", "LT"), "<tarif mandant=""260000003"" name=""LT"" />", newKey, 0) > 0)
        Dim file As String = IO.Path.GetTempFileName()
        Try
            Dim list As New Xml.XmlDocument
            XmlKategorie.FillXml(file) : list.Load(file)
            Assert.True(XmlKategorie.ReadXml(list.SelectSingleNode("/keys/kategorie[@name='Liste']").OuterXml, data, 0) > 0)
            XmlTarif.FillXml(file) : list.Load(file)
            Assert.True(XmlTarif.ReadXml(list.SelectSingleNode("/keys/tarif[@name='LT']").OuterXml, data, 0) > 0)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
