Imports System.IO
Imports System.Windows.Forms
Imports Priderex.Common
Imports Xunit

''' <summary>
''' S3Import's person job: each S3 person becomes a TelteVex patient with its address. The
''' reading side (row filter by [import] status and [validity]) needs the ODBC DSN and is not
''' run here.
''' </summary>
Public Class ImportS3Tests
    Implements IDisposable

    ' Runs before a test method is compiled, which already starts S3Import's Settings.
    Public Sub New()
        TelteVexDatabase.Open()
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

    <Fact>
    Public Sub PersonBecomesPatientWithAddress()
        Dim person As New S3PersonReader With {
            .PersonNr = "4711", .Vorname = "Erika", .Nachname = "S3Muster", .Geburtsdatum = #5/17/1964#,
            .Geschlecht = "w", .StrasseHNr = "Hauptstr. 1", .Land = "D", .PLZ = "10115", .Ort = "Berlin",
            .Telefon = "030 123456", .Fax = "", .Mobil = "0171 1234567", .Email = "erika@example.org"}
        Assert.True(S3PersonReader.InsertFromS3(person))

        Dim ds As New DbDataSet
        Call New DbCommand("select PAT_GESCHLECHT, PAT_GEBURTSDATUM, ADR_ANREDEKURZ, ADR_ANREDELANG, ADR_NAME, ADR_PLZ, ADR_MOBIL from ST_PATIENT " &
                           "join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID join ST_ADRESSE on ADR_ID = PAD_ADR_ID where PAT_NACHNAME = 'S3Muster'").Fill(ds.DataSet)
        Assert.Equal(1, ds.Rows.Count)
        Assert.Equal("W", ds.GetString("PAT_GESCHLECHT"))
        Assert.Equal(#5/17/1964#, ds.GetDateTime("PAT_GEBURTSDATUM"))
        Assert.Equal("Frau", ds.GetString("ADR_ANREDEKURZ"))
        Assert.Equal("Sehr geehrte Frau S3Muster", ds.GetString("ADR_ANREDELANG"))
        Assert.Equal("Erika S3Muster", ds.GetString("ADR_NAME"))
        Assert.Equal("10115", ds.GetString("ADR_PLZ"))
        Assert.Equal("0171 1234567", ds.GetString("ADR_MOBIL"))
    End Sub

End Class
