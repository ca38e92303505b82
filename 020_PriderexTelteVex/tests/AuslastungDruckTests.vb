Imports System.IO
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Preview
Imports Xunit

<Collection("Database")>
Public Class AuslastungDruckTests

    ''' <summary>
    ''' Extras → Auslastung → Drucken → Schnelldruck: the printed page (CUPS' printer "PDF") holds
    ''' every line of the report header, not only the first.
    ''' </summary>
    <Fact>
    Public Sub QuickPrintKeepsEveryLineOfTheHeader()
        Using boxes As New MessageBoxes
            Dim since As Date = Date.Now
            Using form As New AuslastungForm
                form.Show()
                Control(Of Button)(form, "btnPrint").PerformClick()
                Dim preview As PrintPreviewFormEx = Application.OpenForms.OfType(Of PrintPreviewFormEx)().Single()
                ' The preview's page is the paper that is printed on (1 pixel to 1/100 inch).
                Dim page As Image = preview.Controls.OfType(Of Panel)().Single().Controls.OfType(Of PictureBox)().Single().Image
                Assert.Equal(New Printing.PrinterSettings().DefaultPageSettings.PaperSize.Width, page.Width)
                preview.Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem)().Single(Function(item) PrintingSystemCommand.PrintDirect.Equals(item.Tag)).PerformClick()
                preview.Close()
            End Using
            Dim text As String = PdfPrinter.PrintedText(since, "Auswertung der Auslastung")
            Assert.Contains("Zeitraum: ", text)
            ' Where the preview shows them (72 points to the inch): the title at the top margin, the
            ' table's first cell at the left margin.
            Dim words = PdfPrinter.PrintedWords(since, "Auswertung der Auslastung")
            Assert.InRange(words("Auswertung").Single().Top, 71, 74)
            Assert.InRange(words("Ressource").Single().Left, 72, 76)
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class

''' <summary>What the prints of a test left on CUPS' printer "PDF" (cups-pdf, README), as text.</summary>
Public Module PdfPrinter
    ''' <summary>The text (pdftotext) of the first PDF printed since that time that holds the line; "" after a minute without one.</summary>
    Public Function PrintedText(since As Date, line As String) As String
        Dim file As String = PrintedFile(since, line)
        Return If(file Is Nothing, "", Pdftotext("-layout", file))
    End Function

    ''' <summary>The words of that PDF (pdftotext -bbox), each with its box in points from the paper's top left corner.</summary>
    Public Function PrintedWords(since As Date, line As String) As ILookup(Of String, RectangleF)
        Dim file As String = PrintedFile(since, line)
        Dim n = Function(m As Text.RegularExpressions.Match, i As Integer) Single.Parse(m.Groups(i).Value, Globalization.CultureInfo.InvariantCulture)
        Return Text.RegularExpressions.Regex.Matches(If(file Is Nothing, "", Pdftotext("-bbox", file)), "<word xMin=""([\d.]+)"" yMin=""([\d.]+)"" xMax=""([\d.]+)"" yMax=""([\d.]+)"">([^<]*)</word>") _
            .Cast(Of Text.RegularExpressions.Match)().ToLookup(Function(m) Net.WebUtility.HtmlDecode(m.Groups(5).Value), Function(m) RectangleF.FromLTRB(n(m, 1), n(m, 2), n(m, 3), n(m, 4)))
    End Function

    Private Function PrintedFile(since As Date, line As String) As String
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim deadline As Date = Date.Now.AddMinutes(1)
        Do
            If Directory.Exists(folder) Then
                For Each file As String In Directory.GetFiles(folder, "*.pdf").Where(Function(f) IO.File.GetLastWriteTime(f) >= since.AddSeconds(-1))
                    If Pdftotext("-layout", file).Contains(line) Then Return file
                Next
            End If
            Threading.Thread.Sleep(500)
        Loop While Date.Now < deadline
        Return Nothing
    End Function

    Private Function Pdftotext(options As String, file As String) As String
        Using process As Process = Process.Start(New ProcessStartInfo("pdftotext", options & " """ & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim text As String = process.StandardOutput.ReadToEnd()
            process.WaitForExit()
            Return text
        End Using
    End Function
End Module
