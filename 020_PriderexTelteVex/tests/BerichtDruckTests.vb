Imports Xunit

<Collection("Database")>
Public Class BerichtDruckTests

    ''' <summary>
    ''' A print template stored in the database (Berichte), shown in the program's report viewer
    ''' and printed as the Terminzettel is printed (Document.Print without dialogs): the printed
    ''' page (CUPS' printer "PDF") holds every line, the title and each row's text.
    ''' </summary>
    <Fact>
    Public Sub PrintedReportKeepsEveryLine()
        Using boxes As New MessageBoxes
            Serien.Procedure("PRC_INSERT_BERUFSGRUPPE", "@kurz", "DRU", "@name", "Druckprobe Alpha")
            Serien.Procedure("PRC_INSERT_BERUFSGRUPPE", "@kurz", "DRV", "@name", "Druckprobe Beta")
            Serien.Procedure("PRC_INSERT_REPORT", "@name", "druckprobe.rpx", "@datum", Today, "@status", "A", "@text",
                "<ActiveReportsLayout Name=""druckprobe""><DataSource Type=""SqlDB""><SQL>select BER_NAME from ST_BERUFSGRUPPE where BER_NAME like 'Druckprobe%' order by BER_NAME</SQL></DataSource><Sections>" &
                "<Section Type=""ReportHeader"" Height=""0.5""><Control Type=""Label"" Name=""lblTitel"" Left=""0"" Top=""0"" Width=""5"" Height=""0.3"" Text=""Berufsgruppen zur Druckprobe"" /></Section>" &
                "<Section Type=""Detail"" Height=""0.3""><Control Type=""TextBox"" Name=""txtName"" Left=""0"" Top=""0"" Width=""3"" Height=""0.25"" DataField=""BER_NAME"" /></Section>" &
                "</Sections></ActiveReportsLayout>")
            Dim since As Date = Date.Now
            Using viewer As New ReportViewer With {.ReportName = "druckprobe.rpx", .PreviewMode = True}
                viewer.Show()
                Assert.True(viewer.Report.Document.Print(False, False))
            End Using
            Dim text As String = PdfPrinter.PrintedText(since, "Berufsgruppen zur Druckprobe")
            Assert.Contains("Druckprobe Alpha", text)
            Assert.Contains("Druckprobe Beta", text)
            ' Where the layout and the viewer put them (72 points to the inch): the title at the 1 inch
            ' margins, the rows 0.5 and 0.8 inch below it.
            Dim words = PdfPrinter.PrintedWords(since, "Berufsgruppen zur Druckprobe")
            Assert.Equal(New Point(72, 72), Point.Round(words("Berufsgruppen").Single().Location))
            Assert.Equal(108, CInt(words("Alpha").Single().Top))
            Assert.Equal(130, CInt(words("Beta").Single().Top))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
