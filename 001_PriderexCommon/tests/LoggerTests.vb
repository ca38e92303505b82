Imports Xunit

Public Class LoggerTests

    <Fact>
    Public Sub ActiveLoggerAppendsStampedLinesUnderTheLoginKey()
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData))
        Dim name As String = "LoggerTest" & Guid.NewGuid.ToString("N") & ".log"
        DbConnection.LoginKey = 7
        ' The login key is read when the Logger is constructed and inserted before .log, so
        ' resetting it afterwards still leaves _7 in the path.
        Dim logger As New Logger(name, True)
        DbConnection.LoginKey = Nothing
        Assert.EndsWith(name.Replace(".log", "_7.log"), logger.Path)
        ' WriteLine with a category and a number stamps date and time, then [Start] and (3). Write
        ' adds text with no stamp and no line break, and the next WriteLine puts its stamp after
        ' that text.
        logger.WriteLine("Start", 3, "erste Zeile")
        logger.Write("ohne Zeit ")
        logger.WriteLine("zweite Zeile")
        ' Once inactive, the logger drops lines, so the file holds two.
        logger.Active = False
        logger.WriteLine("nicht geschrieben")
        Dim lines As String() = IO.File.ReadAllLines(logger.Path)
        IO.File.Delete(logger.Path)
        Assert.Equal(2, lines.Length)
        Assert.Matches("^\d\d\.\d\d\.\d{4} \d\d:\d\d \[Start\] \(3\) erste Zeile$", lines(0))
        Assert.Matches("^ohne Zeit \d\d\.\d\d\.\d{4} \d\d:\d\d zweite Zeile$", lines(1))
    End Sub

    <Fact>
    Public Sub InactiveLoggerOpensNoFile()
        Dim logger As New Logger("LoggerInaktiv.log", False)
        logger.WriteLine("nichts")
        ' A logger made inactive opens no file, and Path stays Nothing even after a write.
        Assert.Null(logger.Path)
    End Sub

End Class
