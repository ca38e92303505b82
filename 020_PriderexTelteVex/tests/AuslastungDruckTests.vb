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
                preview.Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem)().Single(Function(item) PrintingSystemCommand.PrintDirect.Equals(item.Tag)).PerformClick()
                preview.Close()
            End Using
            Dim text As String = PdfPrinter.PrintedText(since, "Auswertung der Auslastung")
            Assert.Contains("Zeitraum: ", text)
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class

''' <summary>What the prints of a test left on CUPS' printer "PDF" (cups-pdf, README), as text.</summary>
Public Module PdfPrinter
    ''' <summary>The text (pdftotext) of the first PDF printed since that time that holds the line; "" after a minute without one.</summary>
    Public Function PrintedText(since As Date, line As String) As String
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim deadline As Date = Date.Now.AddMinutes(1)
        Do
            If Directory.Exists(folder) Then
                For Each file As String In Directory.GetFiles(folder, "*.pdf").Where(Function(f) IO.File.GetLastWriteTime(f) >= since.AddSeconds(-1))
                    Using pdftotext As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                        Dim text As String = pdftotext.StandardOutput.ReadToEnd()
                        pdftotext.WaitForExit()
                        If text.Contains(line) Then Return text
                    End Using
                Next
            End If
            Threading.Thread.Sleep(500)
        Loop While Date.Now < deadline
        Return ""
    End Function
End Module
