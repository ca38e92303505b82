Imports System.IO
Imports System.Windows.Forms
Imports Priderex.Common
Imports Xunit

''' <summary>
''' Both directions of the AOK import as far as they touch TelteVex: an AOK person becomes a
''' patient, and STPatientReader hands on the TelteVex patients changed since [lastchange] st=.
''' Reading the AOK database itself needs SQL Server's catalog views and T-SQL procedures (see
''' AOKReader.Open), which the stand-in has not, so it is not run here.
''' </summary>
Public Class AOKImportTests
    Implements IDisposable

    ' Runs before a test method is compiled, which already starts AOKImport's Settings.
    Public Sub New()
        TelteVexDatabase.Open()
        File.WriteAllText(Path.Combine(Application.StartupPath, "config.ini"),
            "[aok]" & vbCrLf & "server=127.0.0.1,1433" & vbCrLf & "database=AOK" & vbCrLf & "user=sa" & vbCrLf & "pass=sa" & vbCrLf &
            "[teltevex]" & vbCrLf & "server=127.0.0.1,1433" & vbCrLf & "database=" & DbCommand.DefaultConnection.InitialCatalog & vbCrLf & "user=sa" & vbCrLf & "pass=sa" & vbCrLf)
    End Sub

    ' The runner's folder is shared by every test assembly.
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path.Combine(Application.StartupPath, "config.ini"))
    End Sub

    Private Shared Sub Insert(name As String, plzOrt As String)
        AOKPersonReader.InsertFromAOK(New AOKPersonReader With {.Name = name, .Vorname = "Anna", .Geburtsdatum = #3/2/1971#, .Geschlecht = 1,
            .Strasse = "Ring 3", .PLZ_Ort = plzOrt, .TelefonPrivat = "0221 1", .TelefonDienstlich = "", .Kasse = "AOK Rheinland", .KVNr = "X123456789"})
    End Sub

    <Fact>
    Public Sub PersonBecomesPatientWithPostcodeAndTownSplit()
        Insert("AokMuster", "50667 Köln")
        Dim ds As New DbDataSet
        Call New DbCommand("select PAT_GESCHLECHT, PAT_VNUMMER, ADR_ANREDEKURZ, ADR_PLZ, ADR_ORT from ST_PATIENT " &
                           "join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID join ST_ADRESSE on ADR_ID = PAD_ADR_ID where PAT_NACHNAME = 'AokMuster'").Fill(ds.DataSet)
        Assert.Equal(1, ds.Rows.Count)
        ' Geschlecht 1 is a woman.
        Assert.Equal("W", ds.GetString("PAT_GESCHLECHT"))
        Assert.Equal("Frau", ds.GetString("ADR_ANREDEKURZ"))
        Assert.Equal("X123456789", ds.GetString("PAT_VNUMMER"))
        Assert.Equal("50667", ds.GetString("ADR_PLZ"))
        Assert.Equal("Köln", ds.GetString("ADR_ORT"))
    End Sub

    <Fact>
    Public Sub ChangedPatientsAreReadOnceForAOK()
        Insert("AokZurueck", "")
        Insert("AokZwischen", "")
        Dim reader As New STPatientReader
        Assert.True(reader.Open())
        Dim found As Boolean
        While reader.Read()
            If reader.Nachname = "AokZurueck" Then found = True : Assert.Equal("W", reader.Geschlecht) : Assert.Equal(#3/2/1971#, reader.Geburtsdatum)
        End While
        Assert.True(reader.Close())
        Assert.True(found)
        Assert.Contains("ST=", File.ReadAllText(AOKImport.Settings.IniFileName.Replace("\", "/")).ToUpper)

        ' The next pass starts at the newest time read: a patient changed since is read, an
        ' older one not. (The newest one may come again: the time goes to the server in SQL
        ' Server's 1/300 s steps, while the stand-in's column keeps milliseconds.)
        Insert("AokSpaeter", "")
        Dim names As New List(Of String)
        Dim again As New STPatientReader With {.TestFlag = True}
        Assert.True(again.Open())
        While again.Read()
            names.Add(again.Nachname)
        End While
        again.Close()
        Assert.Contains("AokSpaeter", names)
        Assert.DoesNotContain("AokZurueck", names)
    End Sub

End Class
