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

End Class
