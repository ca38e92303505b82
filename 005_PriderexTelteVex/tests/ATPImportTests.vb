Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports Priderex.Common
Imports Xunit

''' <summary>
''' One pass of the ATP import: persons changed since the stored [validity] time become TelteVex
''' patients, older ones are skipped, and the time reached is written back to config.ini.
''' </summary>
Public Class ATPImportTests
    Implements IDisposable

    Private Const Source As String = "Data Source=127.0.0.1,1433;User ID=sa;Password=sa;Initial Catalog="

    Private Shared Sub Run(catalog As String, sql As String)
        Using c As New SqlConnection(Source & catalog)
            c.Open()
            Call New SqlCommand(sql, c).ExecuteNonQuery()
        End Using
    End Sub

    ' Runs before the test method is compiled, which already starts ATPImport's Settings.
    Public Sub New()
        TelteVexDatabase.Open()
        Try
            Run("master", "create database ATP_TESTS")
        Catch ex As SqlException When ex.Number = 1801
        End Try
        ' The source table as the reader queries it, in the stand-in's PostgreSQL dialect.
        Run("ATP_TESTS", "drop table if exists Personen; create table Personen (id int, changed timestamp, PatientenID varchar(20), " &
            "Vorname varchar(30), NachName varchar(50), GebDat varchar(20), Strasse varchar(50), PLZ varchar(10), Ort varchar(50), " &
            "TelPriv varchar(50), TelGesch varchar(50), TelMobil varchar(50), EMail varchar(50), Geschlecht varchar(1)); " &
            "insert into Personen values (1, '2023-12-31', 'A1', 'Otto', 'AtpAlt', '01.02.1950', '', '', '', '', '', '', '', 'M'), " &
            "(2, '2024-06-01 10:00', 'A123456789', 'Max', 'AtpNeu', '17.05.1964', 'Weg 2', '20095', 'Hamburg', '040 1', '040 2', '0171 1234567', '', 'm')")
        File.WriteAllText(Path.Combine(Application.StartupPath, "config.ini"),
            "[connection]" & vbCrLf & "server=127.0.0.1,1433" & vbCrLf & "database=ATP_TESTS" & vbCrLf & "user=sa" & vbCrLf & "pass=sa" & vbCrLf &
            "[validity]" & vbCrLf & "*=2024-01-01" & vbCrLf &
            "[teltevex]" & vbCrLf & "server=127.0.0.1,1433" & vbCrLf & "database=" & DbCommand.DefaultConnection.InitialCatalog & vbCrLf & "user=sa" & vbCrLf & "pass=sa" & vbCrLf)
    End Sub

    ' The runner's folder is shared by every test assembly.
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path.Combine(Application.StartupPath, "config.ini"))
    End Sub

    <Fact>
    Public Sub ChangedPersonsBecomePatients()
        Call New ATPImport().Import()

        Assert.Equal(0, DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(*) from ST_PATIENT where PAT_NACHNAME = 'AtpAlt'", False)))
        Dim ds As New DbDataSet
        Call New DbCommand("select PAT_GESCHLECHT, PAT_GEBURTSDATUM, PAT_VNUMMER from ST_PATIENT where PAT_NACHNAME = 'AtpNeu'").Fill(ds.DataSet)
        Assert.Equal(1, ds.Rows.Count)
        Assert.Equal("M", ds.GetString("PAT_GESCHLECHT"))
        Assert.Equal(#5/17/1964#, ds.GetDateTime("PAT_GEBURTSDATUM"))
        Assert.Equal("A123456789", ds.GetString("PAT_VNUMMER"))
        ' The watermark moves to the newest change read, stored as a short de-DE date.
        Assert.Contains("*=01.06.2024", File.ReadAllText(ATPImport.Settings.IniFileName.Replace("\", "/")).Replace(" ", ""))
    End Sub

End Class
