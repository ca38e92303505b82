Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports Priderex.Common
Imports Xunit

''' <summary>
''' Both directions of the AOK import, on the stand-in AOK database (stubs/ImportSources/aok.sql),
''' whose catalog views, columns, trigger and UpdatePerson the reader sets up itself: AOK persons
''' become patients, and STPatientReader hands on the TelteVex patients changed since [lastchange] st=.
''' </summary>
Public Class AOKImportTests
    Implements IDisposable

    Private Shared Function Run(sql As String, Optional catalog As String = "AOK_TESTS") As Object
        Using c As New SqlConnection("Data Source=127.0.0.1,1433;User ID=sa;Password=sa;Initial Catalog=" & catalog)
            c.Open()
            Return New SqlCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    ' Runs before a test method is compiled, which already starts AOKImport's Settings.
    Public Sub New()
        TelteVexDatabase.Open()
        Try
            Run("create database AOK_TESTS", "master")
        Catch ex As SqlException When ex.Number = 1801
        End Try
        File.WriteAllText(Path.Combine(Application.StartupPath, "config.ini"),
            "[aok]" & vbCrLf & "server=127.0.0.1,1433" & vbCrLf & "database=AOK_TESTS" & vbCrLf & "user=sa" & vbCrLf & "pass=sa" & vbCrLf &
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
    Public Sub PassImportsPersonsAndWritesPatientsBack()
        Run(File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(AOKImportTests).Assembly.Location), "..", "..", "..", "..", "stubs", "ImportSources", "aok.sql")))
        DbCommand.ExecuteNonQuery("insert into ST_PATIENT (PAT_NACHNAME, PAT_VORNAME, PAT_STATUS, PAT_TIMESTAMP) values ('Tvexeins', 'Ida', 'A', getdate()), ('Tvexzwei', 'Udo', 'A', getdate())", False)
        Call New AOKImport().Import()

        Dim ds As New DbDataSet
        Call New DbCommand("select PAT_GESCHLECHT, PAT_VNUMMER, PAT_KAS_NAME, ADR_ANREDEKURZ, ADR_PLZ, ADR_ORT from ST_PATIENT " &
                           "join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID join ST_ADRESSE on ADR_ID = PAD_ADR_ID where PAT_NACHNAME = 'Aokfrau'").Fill(ds.DataSet)
        Assert.Equal(1, ds.Rows.Count)
        ' Geschlecht 1 is a woman; PLZ_Ort is split at its first space.
        Assert.Equal("W", ds.GetString("PAT_GESCHLECHT"))
        Assert.Equal("Frau", ds.GetString("ADR_ANREDEKURZ"))
        Assert.Equal("B987654321", ds.GetString("PAT_VNUMMER"))
        Assert.Equal("AOK Nordost", ds.GetString("PAT_KAS_NAME"))
        Assert.Equal("10115", ds.GetString("ADR_PLZ"))
        Assert.Equal("Berlin", ds.GetString("ADR_ORT"))
        ' A person without a surname is skipped; the TelteVex patients reach AOK through UpdatePerson.
        Assert.Equal(0, DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(*) from ST_PATIENT where PAT_VORNAME = 'Ohne'", False)))
        Assert.Equal(2, Run("select count(*) from DPS2.Personen where Name in ('Tvexeins', 'Tvexzwei')"))

        ' A person changed in AOK (its trigger stamps LastChange) comes over on the next pass.
        Run("update DPS2.Personen set Strasse = 'Neuer Weg 9' where Name = 'Aokmann'")
        Call New AOKImport().Import()
        Assert.Equal("Neuer Weg 9", DbCommand.ExecuteScalar("select ADR_STRASSE from ST_PATIENT join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID " &
                                                            "join ST_ADRESSE on ADR_ID = PAD_ADR_ID where PAT_NACHNAME = 'Aokmann'", False))
    End Sub

    ''' <summary>
    ''' A person written back to AOK is no AOK change on the next pass: a phone number changed in
    ''' TelteVex in the meantime stays.
    ''' </summary>
    <Fact>
    Public Sub WriteBackIsNotReadAgainAsAnAOKChange()
        Run(File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(AOKImportTests).Assembly.Location), "..", "..", "..", "..", "stubs", "ImportSources", "aok.sql")))
        Call New AOKImport().Import()
        Const adresse As String = " where ADR_ID in (select PAD_ADR_ID from ST_PATIENT_ADRESSE join ST_PATIENT on PAT_ID = PAD_PAT_ID where PAT_NACHNAME = 'Aokfrau')"
        DbCommand.ExecuteNonQuery("update ST_ADRESSE set ADR_TELEFON = '030 999'" & adresse, False)
        Call New AOKImport().Import()
        Assert.Equal("030 999", DbCommand.ExecuteScalar("select ADR_TELEFON from ST_ADRESSE" & adresse, False))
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

        ' The next pass starts at the newest time read: a patient changed since is read, the
        ' newest one read and older ones not.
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
        Assert.DoesNotContain("AokZwischen", names)
    End Sub

    ''' <summary>An AOK database that cannot be reached ends the pass quietly; the next one tries again.</summary>
    <Fact>
    Public Sub UnreachableAOKDatabaseEndsThePass()
        Dim catalog As String = AOKImport.Settings.AOKInitialCatalog, st As Date = AOKImport.Settings.STLastChange
        AOKImport.Settings.AOKInitialCatalog = "AOK_FEHLT"
        AOKImport.Settings.STLastChange = #1/1/9999#
        Try
            Call New AOKImport().Import()
        Finally
            AOKImport.Settings.AOKInitialCatalog = catalog
            AOKImport.Settings.STLastChange = st
        End Try
    End Sub

    ''' <summary>One update of several AOK persons stamps each of them, so all come over on the next pass.</summary>
    <Fact>
    Public Sub PersonsChangedInOneUpdateAllComeOver()
        Run(File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(AOKImportTests).Assembly.Location), "..", "..", "..", "..", "stubs", "ImportSources", "aok.sql")))
        Call New AOKImport().Import()
        Run("update DPS2.Personen set Strasse = 'Allee 5' where Name in ('Aokmann', 'Aokfrau')")
        Call New AOKImport().Import()
        Assert.Equal(2, DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(distinct PAT_NACHNAME) from ST_PATIENT join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID " &
                                                                        "join ST_ADRESSE on ADR_ID = PAD_ADR_ID where ADR_STRASSE = 'Allee 5'", False)))
    End Sub

    ''' <summary>Change times saved on a thread of another culture (a timer's pool thread) read back the same at the next start.</summary>
    <Fact>
    Public Sub SavedChangeTimesReadBackAtTheNextStart()
        Dim aok As Date = AOKImport.Settings.AOKLastChange, st As Date = AOKImport.Settings.STLastChange
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        AOKImport.Settings.AOKLastChange = #5/2/2024 9:15:30 PM#.AddMilliseconds(42)
        AOKImport.Settings.STLastChange = #11/3/2024 8:05:00 AM#.AddMilliseconds(7)
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("en-US")
        Try
            AOKImport.Settings.SaveAOK()
            AOKImport.Settings.SaveST()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            AOKImport.Settings.AOKLastChange = aok
            AOKImport.Settings.STLastChange = st
        End Try
        Dim again As New AOKSettings
        Assert.Equal(#5/2/2024 9:15:30 PM#.AddMilliseconds(42), again.AOKLastChange)
        Assert.Equal(#11/3/2024 8:05:00 AM#.AddMilliseconds(7), again.STLastChange)
    End Sub

    ''' <summary>An Open that fails after connecting (here: no DPS2.Personen yet) leaves the reader's connection closed, so its next Open works.</summary>
    <Fact>
    Public Sub OpenWorksAgainAfterAFailedOpen()
        Run("drop schema if exists DPS2 cascade")
        Dim reader As New AOKPersonReader With {.TestFlag = True}
        Assert.False(reader.Open())
        Run(File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(AOKImportTests).Assembly.Location), "..", "..", "..", "..", "stubs", "ImportSources", "aok.sql")))
        Assert.True(reader.Open(), reader.LastError)
        reader.Close()
    End Sub

End Class
