Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports Priderex.Common
Imports Xunit

''' <summary>
''' Passes of the ATP import on the stand-in ATP database (stubs/ImportSources/atp.sql): persons
''' changed since the stored [validity] time become TelteVex patients, older ones and those without
''' a surname are skipped, the time reached is written back to config.ini, and a person changed in
''' the source comes over on the next pass.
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
        Run("ATP_TESTS", File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(ATPImportTests).Assembly.Location), "..", "..", "..", "..", "stubs", "ImportSources", "atp.sql")))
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
        ' Max Atpmann was last changed before the stored validity.
        Run("ATP_TESTS", "update Personen set changed = '2023-12-31' where id = 1")
        Call New ATPImport().Import()

        Assert.Equal(0, DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(*) from ST_PATIENT where PAT_NACHNAME = 'Atpmann' or PAT_VORNAME = 'Ohne'", False)))
        Dim ds As New DbDataSet
        Call New DbCommand("select PAT_GESCHLECHT, PAT_GEBURTSDATUM, PAT_VNUMMER from ST_PATIENT where PAT_NACHNAME = 'Atpfrau'").Fill(ds.DataSet)
        Assert.Equal(1, ds.Rows.Count)
        Assert.Equal("W", ds.GetString("PAT_GESCHLECHT"))
        Assert.Equal(#11/3/1958#, ds.GetDateTime("PAT_GEBURTSDATUM"))
        Assert.Equal("B200300400", ds.GetString("PAT_VNUMMER"))
        ' The watermark moves to the newest change read, stored as a short de-DE date.
        Assert.Contains("*=02.05.2024", File.ReadAllText(ATPImport.Settings.IniFileName.Replace("\", "/")).Replace(" ", ""))

        Run("ATP_TESTS", "update Personen set changed = '2024-05-03 08:00', Strasse = 'Elbchaussee 5' where id = 1")
        Call New ATPImport().Import()

        Assert.Equal("Elbchaussee 5", DbCommand.ExecuteScalar("select ADR_STRASSE from ST_PATIENT join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID " &
                                                              "join ST_ADRESSE on ADR_ID = PAD_ADR_ID where PAT_NACHNAME = 'Atpmann'", False))
        Assert.Contains("*=03.05.2024", File.ReadAllText(ATPImport.Settings.IniFileName.Replace("\", "/")).Replace(" ", ""))
    End Sub

End Class
