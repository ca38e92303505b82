Imports Xunit

''' <summary>
''' Runs against a TelteVex database on the SQL Server stand-in (TelteVexDatabase, from 002's tests).
''' </summary>
Public Class HtmlTemplateParserTests

    ' The stencil of the mail settings: one "name=SQL" line per field, @ter_id as the parser's id.
    Private Const Stencil As String =
        "VORNAME=select PAT_VORNAME from ST_PATIENT where PAT_ID = @ter_id" & vbCrLf &
        "BEGIN_TIME_SHORT=select convert(varchar, min(TER_BEGINN), 108) from ST_TERMIN where TER_PAT_ID = @ter_id" & vbCrLf &
        "TERMINE=select convert(varchar, TER_BEGINN, 104) as DATUM, TER_TEXT from ST_TERMIN where TER_PAT_ID = @ter_id order by TER_BEGINN"

    Private Const Template As String =
        "<p>Hallo %%VORNAME%%, ab %%BEGIN_TIME_SHORT%%:</p><ul>%%%REPEAT_BEGIN:TERMINE%%%<li>%%TERMINE.DATUM%% %%TERMINE.TER_TEXT%%</li>%%%REPEAT_END%%%</ul>"

    <Fact>
    Public Sub TemplateIsFilledFromTheStencilQueries()
        TelteVexDatabase.Open()
        Dim patId As Integer = TelteVexDatabase.Insert("PRC_INSERT_PATIENT", "@nachname", "Vorlage", "@vorname", "Vera")
        TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@beginn", #6/4/2024 9:00:00 AM#, "@dauer", 30, "@pat_id", patId, "@text", "KG")
        TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@beginn", #6/3/2024 8:15:00 AM#, "@dauer", 30, "@pat_id", patId, "@text", "MT")
        Dim ohne As Integer = TelteVexDatabase.Insert("PRC_INSERT_PATIENT", "@nachname", "Vorlage", "@vorname", "Otto")

        Assert.Equal("<p>Hallo Vera, ab 08:15:00:</p><ul><li>03.06.2024 MT</li><li>04.06.2024 KG</li></ul>",
                     New HtmlTemplateParser(patId).ParseTemplate(Template, Stencil))
        ' Without appointments (no start time) there is nothing to send.
        Assert.Equal("", New HtmlTemplateParser(ohne).ParseTemplate(Template, Stencil))
    End Sub

End Class
