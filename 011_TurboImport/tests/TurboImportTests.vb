Imports System.IO
Imports System.Text
Imports Priderex.Common
Imports Xunit

''' <summary>
''' TurboImport.exe as the README runs it, from a folder of its own with the shipped TurboMed.ini
''' pointed at the test database: an import pass of a GDT file, and /Create of an appointment.
''' </summary>
Public Class TurboImportTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder named by a new
    ''' GUID.
    ''' </summary>
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), "turboimport_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        ' The connection that Open sets gives the InitialCatalog written into the ini below.
        TelteVexDatabase.Open()
        Dim bin As String = Path.GetDirectoryName(GetType(TurboImportTests).Assembly.Location)
        Directory.CreateDirectory(m_Folder)
        ' Every file of the test output folder is copied, the program and its TurboMed.ini among
        ' them, so files the program writes (import.gdt, spxml.xml) stay apart from other tests.
        For Each f As String In Directory.GetFiles(bin)
            File.Copy(f, Path.Combine(m_Folder, Path.GetFileName(f)))
        Next
        Dim ini As String = Path.Combine(m_Folder, "TurboMed.ini")
        ' Only the exact text "Database=TelteVex" is replaced; an ini that spells it another way
        ' would leave the program on its shipped database.
        File.WriteAllText(ini, File.ReadAllText(ini).Replace("Database=TelteVex", "Database=" & DbCommand.DefaultConnection.InitialCatalog))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete also removes the files the program wrote during the test.
        Directory.Delete(m_Folder, True)
    End Sub

    ''' <summary>Runs the program under a German locale and gives its exit code; a minute at most.</summary>
    Private Function Run(ByVal arguments As String) As Integer
        ' UseShellExecute must be False so that EnvironmentVariables can be set for the child
        ' process.
        Dim info As New ProcessStartInfo("mono", "TurboImport.exe " & arguments) With {.WorkingDirectory = m_Folder, .UseShellExecute = False}
        info.EnvironmentVariables("LANG") = "de_DE.UTF-8"
        Using p As Process = Process.Start(info)
            ' A program that waits for input never exits; it is killed after 60 seconds and the
            ' test fails instead of hanging.
            If Not p.WaitForExit(60000) Then p.Kill() : Throw New TimeoutException("TurboImport waits, a message box?")
            Return p.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub GdtFileWithTwoPatientsIsImported()
        Dim gdt As String = Path.Combine(m_Folder, "export.gdt")
        ' Two records of type 6301; field 3110 is "1" for the first patient and "2" for the
        ' second, which is expected as "W".
        File.WriteAllText(gdt, GdtTests.Record("6301", GdtTests.Line("3000", "301"), GdtTests.Line("3101", "Gdteins"), GdtTests.Line("3102", "Gerd"),
                                               GdtTests.Line("3103", "01021960"), GdtTests.Line("3110", "1"), GdtTests.Line("3106", "61348 Bad Homburg")) &
                               GdtTests.Record("6301", GdtTests.Line("3000", "302"), GdtTests.Line("3101", "Gdtzwei"), GdtTests.Line("3102", "Gitta"),
                                               GdtTests.Line("3103", "15081975"), GdtTests.Line("3110", "2")), Encoding.Default)

        ' No arguments makes the program run an import pass; 0 is its exit code on success.
        Assert.Equal(0, Run(""))

        Assert.False(File.Exists(gdt))
        Dim ds As New DbDataSet
        Call New DbCommand("select PAT_NUMMER, PAT_NACHNAME, PAT_GESCHLECHT, PAT_GEBURTSDATUM from ST_PATIENT where PAT_NACHNAME like 'Gdt%' order by PAT_NUMMER").Fill(ds.DataSet)
        ' PAT_NUMMER is field 3000 with "TM" in front, so 301 becomes TM301, and ordering by it
        ' puts Gdteins first.
        Assert.Equal({"TM301", "TM302"}, ds.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("PAT_NUMMER"))).ToArray())
        Assert.Equal("W", ds.Rows(1)("PAT_GESCHLECHT"))
        ' Field 3103 "15081975" is read as day, month, year, giving 15 August 1975.
        Assert.Equal(#8/15/1975#, ds.Rows(1)("PAT_GEBURTSDATUM"))
        ' With [TelteVex] Active=1 each patient also goes to Starke Praxis (its stand-in's store).
        Assert.Contains("Gdtzwei", File.ReadAllText(Path.Combine(m_Folder, "spxml.xml")))
    End Sub

    <Fact>
    Public Sub PlaceOfSeveralWordsIsKeptWhole()
        ' Field 3106 holds postcode and place; "61348 Bad Homburg" has to keep both words of the
        ' place after the postcode.
        File.WriteAllText(Path.Combine(m_Folder, "export.gdt"), GdtTests.Record("6103", GdtTests.Line("3000", "303"), GdtTests.Line("3101", "Gdtdrei"), GdtTests.Line("3102", "Gabi"),
                                                                               GdtTests.Line("3103", "02031970"), GdtTests.Line("3106", "61348 Bad Homburg")), Encoding.Default)

        Assert.Equal(0, Run(""))

        Assert.Equal("Bad Homburg", DbCommand.ExecuteScalar("select ADR_ORT from ST_PATIENT join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID " &
                                                            "join ST_ADRESSE on ADR_ID = PAD_ADR_ID where PAT_NACHNAME = 'Gdtdrei'", False))
    End Sub

    <Fact>
    Public Sub AppointmentIsExportedAsGdt()
        Dim patient As Integer = TelteVexDatabase.Insert("PRC_INSERT_PATIENT", "@nummer", "TM77", "@nachname", "Gdtexport", "@vorname", "Hanna", "@geburtsdatum", #3/4/1981#)
        DbCommand.ExecuteNonQuery("insert into ST_TERMIN (TER_PAT_ID, TER_BEGINN, TER_ENDE, TER_PAT_NACHNAME, TER_PAT_VORNAME, TER_PAT_GEBURTSDATUM, TER_LEI_KURZ) " &
                                  "values (" & patient & ", '2024-03-01 10:00', '2024-03-01 10:30', 'Gdtexport', 'Hanna', '1981-03-04', 'KG')", False)
        ' max(TER_ID) picks the newest appointment, which is the row just inserted.
        Dim termin As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select max(TER_ID) from ST_TERMIN", False))

        ' The argument is quoted so that "/Create(6310,id)" reaches the program as one argument.
        Assert.Equal(0, Run("""/Create(6310," & termin & ")"""))

        Dim gdt As String = File.ReadAllText(Path.Combine(m_Folder, "import.gdt"), Encoding.Default)
        ' Field 3000 is the number TM77 without its "TM", padded to "00077"; 6200 holds the
        ' appointment's date as ddMMyyyy.
        Assert.Equal(GdtTests.Record("6310", GdtTests.Line("3000", "00077"), GdtTests.Line("3101", "Gdtexport"), GdtTests.Line("3102", "Hanna"),
                                     GdtTests.Line("3103", "04031981"), GdtTests.Line("6200", "01032024"), GdtTests.Line("6228", "Termin: KG am 01.03.2024")), gdt)
    End Sub

End Class
