Imports System.Drawing.Printing
Imports Xunit

Public Class PrintSettingsTests

    <Fact>
    Public Sub WrittenFontAndMarginsParseBack()
        ' Uses the system default font's name so the font exists on any machine. The text gives
        ' the size, then pt, then the name.
        Dim font As Font = PrintSettings.ParseFont("12 pt " & SystemFonts.DefaultFont.Name)
        Dim read As Font = PrintSettings.ParseFont(PrintSettings.WriteFont(font))
        Assert.Equal(font.Name, read.Name)
        Assert.Equal(12.0F, read.SizeInPoints)

        Dim margins As New Margins(10, 20, 30, 40)
        Dim parsed As New Margins(0, 0, 0, 0)
        ' ParseMargins fills the Margins object passed in from the text that Margins.ToString
        ' writes.
        PrintSettings.ParseMargins(margins.ToString, parsed)
        Assert.Equal(margins, parsed)
    End Sub

    <Fact>
    Public Sub FontTextWithoutSizeTakesTheDefaultSize()
        Dim name As String = SystemFonts.DefaultFont.Name
        ' The second argument is the fallback text. A text without a size takes the fallback's 9
        ' pt, and an empty text takes the fallback whole.
        Assert.Equal(9.0F, PrintSettings.ParseFont(name, "9 pt X").SizeInPoints)
        Assert.Equal(name, PrintSettings.ParseFont("", "9 pt " & name).Name)
        Assert.Equal(SystemFonts.DefaultFont.SizeInPoints, PrintSettings.ParseFont(name).SizeInPoints)
    End Sub

End Class
