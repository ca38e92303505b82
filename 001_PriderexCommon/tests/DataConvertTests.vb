Imports Xunit

Public Class DataConvertTests

    <Fact>
    Public Sub ReadsDatabaseValuesNullSafe()
        ' DBNull and Nothing become the empty value of the type read: "", 0, False, Date.MinValue
        ' or Guid.Empty. Trailing blanks are cut from strings, and text such as "42" is converted.
        Assert.Equal("Text", DataConvert.ReadString("Text   "))
        Assert.Equal("", DataConvert.ReadString(DBNull.Value))
        Assert.Equal(0, DataConvert.ReadInteger(DBNull.Value))
        Assert.Equal(42, DataConvert.ReadInteger("42"))
        Assert.False(DataConvert.ReadBoolean(""))
        Assert.True(DataConvert.ReadBoolean(True))
        Assert.Equal(Date.MinValue, DataConvert.ReadDateTime(DBNull.Value))
        Assert.Equal(Guid.Empty, DataConvert.ReadGuid(Nothing))
    End Sub

    <Fact>
    Public Sub ReadDateTimeMapsTheTimeBaseOf1753OntoYearOne()
        ' The year 1753 is read as year 1 and 1754 as year 2, with the time kept; 1853 comes back
        ' unchanged, so not every date is shifted.
        Assert.Equal(New Date(1, 1, 1, 8, 30, 0), DataConvert.ReadDateTime(New Date(1753, 1, 1, 8, 30, 0)))
        Assert.Equal(New Date(2, 1, 1, 8, 30, 0), DataConvert.ReadDateTime(New Date(1754, 1, 1, 8, 30, 0)))
        Assert.Equal(New Date(1853, 6, 1), DataConvert.ReadDateTime(New Date(1853, 6, 1)))
        ' Quote writes the mapped date back on the 1753 base.
        Assert.Equal("""01.01.1753""", DataConvert.Quote(New Date(1, 1, 1, 8, 30, 0)))
    End Sub

    <Fact>
    Public Sub WritesSqlLiterals()
        ' Write gives SQL literal text. Nothing, DBNull and Guid.Empty become null, each ' in a
        ' string is doubled inside the quotes, booleans become 1 and 0, and other guids are quoted
        ' in upper case.
        Assert.Equal("null", DataConvert.Write(Nothing))
        Assert.Equal("null", DataConvert.Write(DBNull.Value))
        Assert.Equal("'O''Neil'", DataConvert.Write("O'Neil"))
        Assert.Equal("''", DataConvert.Write(""))
        Assert.Equal("1", DataConvert.Write(True))
        Assert.Equal("0", DataConvert.Write(False))
        Assert.Equal("null", DataConvert.Write(Guid.Empty))
        Dim g As New Guid("0f8fad5b-d9cb-469f-a165-70867728950e")
        Assert.Equal("'0F8FAD5B-D9CB-469F-A165-70867728950E'", DataConvert.Write(g))
        ' WriteDate drops the clock time, so 17:45 becomes 00:00:00. WriteTime keeps only the time
        ' and puts it on 1753-01-01. Both return a style 120 convert call, and Nothing gives null.
        Assert.Equal("convert(datetime, '2024-03-05 00:00:00', 120)", DataConvert.WriteDate(New Date(2024, 3, 5, 17, 45, 0)))
        Assert.Equal("convert(datetime, '1753-01-01 17:45:30', 120)", DataConvert.WriteTime(New Date(2024, 3, 5, 17, 45, 30)))
        Assert.Equal("null", DataConvert.WriteTime(Nothing))
    End Sub

    ''' <summary>The programs run under de_DE, whose decimal separator is a comma.</summary>
    <Fact>
    Public Sub WritesNumbersWithAPointUnderAGermanCulture()
        ' The thread's culture is saved and put back in Finally, so the German setting cannot
        ' reach other tests that run on this thread.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            ' Decimal and Double are written with a point where de-DE would write 12,5, so the
            ' text is still a valid SQL number.
            Assert.Equal("12.5", DataConvert.Write(12.5D))
            Assert.Equal("0.25", DataConvert.Write(0.25))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub WriteDateTimeKeepsMillisecondsForStyle126WhateverTheKind()
        ' Write and WriteDateTime give the same ISO 8601 text with milliseconds. The Kind is not
        ' converted, so Local and Utc values with the same clock reading write alike.
        Dim expected As String = "CONVERT(datetime, '2024-03-05T10:30:15.123', 126)"
        Assert.Equal(expected, DataConvert.Write(New DateTime(2024, 3, 5, 10, 30, 15, 123)))
        Assert.Equal(expected, DataConvert.WriteDateTime(New DateTime(2024, 3, 5, 10, 30, 15, 123, DateTimeKind.Local)))
        Assert.Equal(expected, DataConvert.WriteDateTime(New DateTime(2024, 3, 5, 10, 30, 15, 123, DateTimeKind.Utc)))
        Assert.Equal("null", DataConvert.WriteDateTime(Nothing))
    End Sub

    <Fact>
    Public Sub QuoteBuildsEscapedXmlAttributeText()
        ' Quote puts the value in double quotes and writes &, <, >, ', " and CR and LF as entity
        ' or character references, which makes the result usable as an XML attribute value.
        Assert.Equal("""a &amp; b &lt;c&gt; &apos;d&apos; &quot;e&quot;&#13;&#10;f""", DataConvert.Quote("a & b <c> 'd' ""e""" & vbCrLf & "f"))
        ' DBNull and Date.MinValue both give an empty quoted value. Booleans become 1, dates the
        ' dd.MM.yyyy form without time, and numbers their plain text.
        Assert.Equal("""""", DataConvert.Quote(DBNull.Value))
        Assert.Equal("""""", DataConvert.Quote(Date.MinValue))
        Assert.Equal("""1""", DataConvert.Quote(True))
        Assert.Equal("""05.03.2024""", DataConvert.Quote(New Date(2024, 3, 5, 10, 0, 0)))
        Assert.Equal("""17""", DataConvert.Quote(17))
    End Sub

    <Theory>
    <InlineData("0123 45-6", "49123456")>
    <InlineData("0049 (171) 123", "49171123")>
    <InlineData("+49 171 123", "49171123")>
    <InlineData("", "")>
    Public Sub FormatTelefonSmsGivesInternationalDigits(number As String, expected As String)
        ' Blanks, dashes and brackets are dropped. A single leading 0 is replaced by 49, while a
        ' leading 00 or + is just removed, so all three forms end as the same digits. Empty input
        ' stays empty.
        Assert.Equal(expected, DataConvert.FormatTelefonSms(number))
    End Sub

    <Fact>
    Public Sub ImageSurvivesTheBase64RoundTripByteForByte()
        ' A 3×2 bitmap with one red pixel checks that both the size and a pixel colour survive
        ' ImageToString followed by StringToImage.
        Dim bmp As New Bitmap(3, 2)
        bmp.SetPixel(1, 1, Color.Red)
        Dim text As String = DataConvert.ImageToString(bmp)
        Dim back As Bitmap = CType(DataConvert.StringToImage(text), Bitmap)
        Assert.Equal(New Size(3, 2), back.Size)
        Assert.Equal(Color.Red.ToArgb, back.GetPixel(1, 1).ToArgb)
        ' The text holds the saved file exactly: a PNG ends with the IEND chunk's CRC.
        Dim bytes As Byte() = Convert.FromBase64String(text)
        Assert.Equal(New Byte() {&HAE, &H42, &H60, &H82}, bytes.Skip(bytes.Length - 4).ToArray)
        ' Nothing turns into an empty string, and text that is not an image gives Nothing rather
        ' than an exception.
        Assert.Equal("", DataConvert.ImageToString(Nothing))
        Assert.Null(DataConvert.StringToImage("kein Bild"))
    End Sub

    ''' <summary>An icon file (Kategorien → Symbol offers *.ico first) is kept, as PNG.</summary>
    <Fact>
    Public Sub IconFileSurvivesTheBase64RoundTrip()
        Dim file As String = IO.Path.GetTempFileName()
        Using stream As IO.Stream = IO.File.Create(file)
            ' The icon goes through a temporary file and Image.FromFile, so ImageToString gets a
            ' bitmap loaded from the .ico format.
            SystemIcons.Application.Save(stream)
        End Using
        Using icon As Bitmap = CType(Image.FromFile(file), Bitmap)
            Dim back As Bitmap = CType(DataConvert.StringToImage(DataConvert.ImageToString(icon)), Bitmap)
            ' back?.Size makes a failed conversion fail this assertion rather than throw a
            ' NullReferenceException.
            Assert.Equal(icon.Size, back?.Size)
            Assert.Equal(icon.GetPixel(10, 10), back.GetPixel(10, 10))
        End Using
        ' The file is deleted only after the Using block, because Image.FromFile keeps the file
        ' locked until the image is disposed.
        IO.File.Delete(file)
    End Sub

End Class
