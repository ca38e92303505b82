Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports Priderex.Common
Imports Xunit

''' <summary>
''' Passes of the S3 import on the stand-in S3 database (stubs/ImportSources/s3.sql) through the
''' ODBC data source S3 (unixODBC's PostgreSQL driver; the DSN in an ini named by ODBCINI): each S3
''' person becomes a TelteVex patient with its address, one without a surname is skipped, and a
''' person changed in S3 comes over on the next pass.
''' </summary>
Public Class ImportS3Tests
    Implements IDisposable

    Private Shared Sub Run(catalog As String, sql As String)
        Using c As New SqlConnection("Data Source=127.0.0.1,1433;User ID=sa;Password=sa;Initial Catalog=" & catalog)
            c.Open()
            Call New SqlCommand(sql, c).ExecuteNonQuery()
        End Using
    End Sub

    ' Runs before a test method is compiled, which already starts S3Import's Settings.
    Public Sub New()
        TelteVexDatabase.Open()
        ' The S3 database is a PostgreSQL database of the SQL Server stand-in, filled through it.
        Try
            Run("master", "create database S3_TESTS")
        Catch ex As SqlException When ex.Number = 1801
        End Try
        Run("S3_TESTS", File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(ImportS3Tests).Assembly.Location), "..", "..", "..", "..", "stubs", "ImportSources", "s3.sql")))
        Dim odbcIni As String = Path.Combine(Path.GetTempPath(), "s3tests.odbc.ini")
        File.WriteAllText(odbcIni, "[S3]" & vbLf & "Driver=PostgreSQL Unicode" & vbLf & "Servername=127.0.0.1" & vbLf & "Database=S3_TESTS" & vbLf & "Username=postgres" & vbLf &
                                   "Port=" & If(Environment.GetEnvironmentVariable("SQLSERVER_PGPORT"), "5433") & vbLf)
        Environment.SetEnvironmentVariable("ODBCINI", odbcIni)
        ' S3Settings reads config.ini from Application.StartupPath, the runner's folder here.
        File.WriteAllText(Path.Combine(Application.StartupPath, "config.ini"),
            "[connection]" & vbCrLf & "dsn=S3" & vbCrLf &
            "[import]" & vbCrLf & "*ALLE*=" & vbCrLf &
            "[teltevex]" & vbCrLf & "server=127.0.0.1,1433" & vbCrLf & "database=" & DbCommand.DefaultConnection.InitialCatalog & vbCrLf & "user=sa" & vbCrLf & "pass=sa" & vbCrLf)
    End Sub

    ' The runner's folder is shared by every test assembly.
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path.Combine(Application.StartupPath, "config.ini"))
    End Sub

    Private Shared Function Address() As DbDataSet
        Dim ds As New DbDataSet
        Call New DbCommand("select PAT_NUMMER, PAT_GESCHLECHT, PAT_GEBURTSDATUM, ADR_ANREDELANG, ADR_NAME, ADR_STRASSE, ADR_PLZ, ADR_TELEFON from ST_PATIENT " &
                           "join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID join ST_ADRESSE on ADR_ID = PAD_ADR_ID where PAT_NACHNAME = 'Sdreifrau'").Fill(ds.DataSet)
        Return ds
    End Function

    <Fact>
    Public Sub PersonsBecomePatientsWithAddress()
        Call New S3Import().Import()

        Dim ds As DbDataSet = Address()
        Assert.Equal(1, ds.Rows.Count)
        Assert.Equal("4712", ds.GetString("PAT_NUMMER"))
        Assert.Equal("W", ds.GetString("PAT_GESCHLECHT"))
        ' OLE day 21492 is 03.11.1958.
        Assert.Equal(#11/3/1958#, ds.GetDateTime("PAT_GEBURTSDATUM"))
        Assert.Equal("Sehr geehrte Frau Sdreifrau", ds.GetString("ADR_ANREDELANG"))
        Assert.Equal("Sabine Sdreifrau", ds.GetString("ADR_NAME"))
        Assert.Equal("14467", ds.GetString("ADR_PLZ"))
        Assert.Equal("0331 2345", ds.GetString("ADR_TELEFON"))
        Assert.Equal(0, DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(*) from ST_PATIENT where PAT_VORNAME = 'Ohne'", False)))
        ' Each status keeps the newest change read, a short de-DE date.
        Assert.Contains("1=02.05.2024", File.ReadAllText(S3Import.Settings.IniFileName.Replace("\", "/")).Replace(" ", ""))

        Run("S3_TESTS", "update DBA.T00801Person set T00801StrasseHNr = 'Seeweg 10', T00801ManipulationZeit = 45415 where T00801PersonNr = 4712")
        Call New S3Import().Import()

        Assert.Equal("Seeweg 10", Address().GetString("ADR_STRASSE"))
        Assert.Contains("1=03.05.2024", File.ReadAllText(S3Import.Settings.IniFileName.Replace("\", "/")).Replace(" ", ""))
    End Sub

    ''' <summary>A birth date that is no day number leaves the patient without one, not with the date of the person before.</summary>
    <Fact>
    Public Sub UnreadableBirthDateIsLeftEmpty()
        Run("S3_TESTS", "insert into DBA.T00801Person values (3, 45414, 4714, 'Udo', 'Sdreiohne', 99999999, '', 'D', '', '', '', '', '', '', 'm')")
        Call New S3Import().Import()

        Assert.Equal(1, DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(*) from ST_PATIENT where PAT_NACHNAME = 'Sdreiohne' and PAT_GEBURTSDATUM is null", False)))
    End Sub

End Class
