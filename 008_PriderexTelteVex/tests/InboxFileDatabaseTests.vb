Imports System.IO
Imports Priderex.Common
Imports Xunit

''' <summary>
''' An inbox file applied to the TelteVex database that sp.ini names: the patient it inserts is
''' written, a check of that patient passes, and each handled file is deleted.
''' </summary>
<Collection("XmlInterface.IniFileName")>
Public Class InboxFileDatabaseTests

    ''' <summary>
    ''' The Key names the patient by name and birth date, and the Data adds sex and address; the
    ''' insert must write both, and a later check with the same Key must pass.
    ''' </summary>
    <Fact>
    Public Sub InsertedPatientReachesTelteVex()
        Dim folder As String = InboxFolder()
        Dim key As String = "<patient nachname=""SpMuster"" vorname=""Ida"" geburtsdatum=""01.02.1980"" />"

        Dim insert As String = Path.Combine(folder, "1.ini")
        File.WriteAllText(insert, "[InsertXml]" & vbCrLf & "Key=" & key & vbCrLf &
                                  "Data=<patient nachname=""SpMuster"" vorname=""Ida"" geburtsdatum=""01.02.1980"" geschlecht=""W"" plz=""04109"" ort=""Leipzig"" />" & vbCrLf)
        ' A handled file is deleted, so its absence shows the insert went through.
        Call New SPImportHandler().ImportFile(insert)
        Assert.False(File.Exists(insert))
        Dim ds As New DbDataSet
        ' Joining through ST_PATIENT_ADRESSE shows that the address row was written and linked as
        ' well as the patient.
        Call New DbCommand("select PAT_GESCHLECHT, ADR_ORT from ST_PATIENT join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID " &
                           "join ST_ADRESSE on ADR_ID = PAD_ADR_ID where PAT_NACHNAME = 'SpMuster'").Fill(ds.DataSet)
        Assert.Equal(1, ds.Rows.Count)
        Assert.Equal("W", ds.GetString("PAT_GESCHLECHT"))
        Assert.Equal("Leipzig", ds.GetString("ADR_ORT"))

        Dim check As String = Path.Combine(folder, "2.ini")
        File.WriteAllText(check, "[CheckXml]" & vbCrLf & "Key=" & key & vbCrLf)
        Call New SPImportHandler().ImportFile(check)
        ' Neither 2.ini nor 2.err is left, so the check found the patient; a failed file would
        ' remain as 2.err.
        Assert.Equal({}, Directory.GetFiles(folder, "2.*"))
    End Sub

    <Fact>
    Public Sub FileWhosePatientIsNotWrittenIsKeptAsErr()
        Dim folder As String = InboxFolder()
        Dim written As String = Path.Combine(folder, "1.ini")
        File.WriteAllText(written, "[InsertXml]" & vbCrLf & "Key=<patient nachname=""SpDrei"" vorname=""Ute"" geburtsdatum=""03.04.1985"" />" & vbCrLf &
                                   "Data=<patient nachname=""SpDrei"" vorname=""Ute"" geburtsdatum=""03.04.1985"" />" & vbCrLf)
        ' The data's birth date cannot be read, so this patient is not written.
        Dim failed As String = Path.Combine(folder, "2.ini")
        ' The Key's date is valid, but the Data's 31.02 is not, so only the written record fails.
        File.WriteAllText(failed, "[InsertXml]" & vbCrLf & "Key=<patient nachname=""SpVier"" vorname=""Udo"" geburtsdatum=""01.02.1980"" />" & vbCrLf &
                                  "Data=<patient nachname=""SpVier"" vorname=""Udo"" geburtsdatum=""31.02.1980"" />" & vbCrLf)

        ' Each file gets its own handler, so the failure of the second cannot depend on state left
        ' by the first.
        Call New SPImportHandler().ImportFile(written)
        Call New SPImportHandler().ImportFile(failed)

        Assert.Equal({}, Directory.GetFiles(folder, "1.*"))
        ' 2.ini itself is gone; only 2.err remains, next to no 1.* file at all.
        Assert.Equal({Path.Combine(folder, "2.err")}, Directory.GetFiles(folder, "2.*"))
    End Sub

    ''' <summary>A new inbox folder whose sp.ini points the interface at the test database.</summary>
    Private Shared Function InboxFolder() As String
        ' Opened first, because sp.ini below takes its catalog from DefaultConnection.
        TelteVexDatabase.Open()
        ' A new folder per call keeps the 1.* and 2.* checks on this test's files alone.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "spimport_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim ini As String = Path.Combine(folder, "sp.ini")
        ' Active=1 and the same catalog as DefaultConnection, so the handler writes into the
        ' database the assertions query.
        File.WriteAllText(ini, "[TelteVex]" & vbCrLf & "Active=1" & vbCrLf & "Provider=sql" & vbCrLf & "Server=127.0.0.1,1433" & vbCrLf &
                               "Database=" & DbCommand.DefaultConnection.InitialCatalog & vbCrLf & "User=sa" & vbCrLf & "Pass=sa" & vbCrLf)
        ' XmlInterface.IniFileName is shared; the xUnit collection runs both inbox test classes
        ' one after the other, so neither changes it during the other.
        XmlInterface.IniFileName = ini
        Return folder
    End Function

End Class
