Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Priderex.Common
Imports Xunit

''' <summary>
''' Runs against a TelteVex database on the SQL Server stand-in (TelteVexDatabase, from 002's tests),
''' one test of the collection at a time.
''' </summary>
<Collection("Database")>
Public Class XmlPatientServerTests

    ''' <summary>
    ''' The keys and data below write dates as dd.MM.yyyy, e.g. "02.02.1972", and the de-DE culture
    ''' on the test thread is the one they are meant under.
    ''' </summary>
    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
    End Sub

    <Fact>
    Public Sub WrittenPatientIsExportedAsHL7()
        TelteVexDatabase.Open()
        ' XmlInterface's first use sets the HL7 export from HL7.ini (none here), so it comes first.
        Dim user As String = XmlInterface.UserName
        ' A folder of its own, named with the first 8 hex digits of a new GUID, so the file read
        ' back below can only come from this write.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "hl7_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(folder)
        XmlPatient.HL7Active = True
        XmlPatient.HL7Folder = folder & "\"
        XmlPatient.HL7Section = "Exchange"
        ' The Finally turns the export off again even when the write throws, so later tests of the
        ' collection export no files into this folder.
        Try
            Dim key As String = XmlPatient.FormatKey("", "Albers", "Anna", #3/5/1980#)
            ' The fields checked in the PID line come from here: title "Dr.", prefix "von", phone
            ' "040 123", street "Hauptstr. 1", postcode "20095", city "Hamburg" and insurance
            ' number "A123456789".
            Dim data As String = XmlPatient.FormatData("", "Albers", "Anna", #3/5/1980#, "W", "Dr.", "von", "040 123", Nothing, Nothing, "", "", "", "", "",
                                                      "Hauptstr. 1", "D", "20095", "Hamburg", "", "", "", "", "A123456789", "1", "", "")
            Dim newKey As String = ""
            Assert.True(XmlPatient.WriteXml(key, data, newKey, 0) > 0)
        Finally
            XmlPatient.HL7Active = False
        End Try

        Dim patient As New DataSet
        ' The id, GUID and number are given by the database on insert, and the expected file name
        ' and PID line are built from them.
        Assert.True(DbCommand.Fill(patient, "ST_PATIENT", "select PAT_ID, PAT_GUID, PAT_NUMMER from ST_PATIENT where PAT_NACHNAME = 'Albers'", False))
        Dim row As DataRow = patient.Tables(0).Rows(0)
        ' The export is named surname, "_", the patient's GUID as 32 hex digits without hyphens
        ' ("N" format), then ".hl7".
        Dim file As String = Path.Combine(folder, "Albers_" & DataConvert.ReadGuid(row("PAT_GUID")).ToString("N") & ".hl7")
        Dim lines As String() = IO.File.ReadAllLines(file, Text.Encoding.Default)
        Assert.Equal(2, lines.Length)
        ' The MSH segment: encoding characters ^~\&, a 14-digit timestamp, message type ORM^O01,
        ' the file's base name as control id, processing id P and version 2.3, padded with empty
        ' fields.
        Assert.Matches("^MSH\|\^~\\&\|\|\|\|\|\d{14}\|\|ORM\^O01\|Albers_[0-9a-f]{32}\|P\|2\.3\|\|\|\|\|$", lines(0))
        ' The PID segment: set id 1, patient number, database id, insurance number, name as
        ' surname^first^^^prefix^title, birth date 05.03.1980 as 19800305, sex, address as
        ' street^^city^^postcode and the phone.
        Assert.Equal("PID|1|" & DataConvert.ReadString(row("PAT_NUMMER")) & "|" & row("PAT_ID").ToString & "|A123456789|Albers^Anna^^^von^Dr.||19800305|W|||Hauptstr. 1^^Hamburg^^20095|||040 123||||||||", lines(1))
    End Sub

    <Fact>
    Public Sub DeletedPatientIsNotReadAfterAWrite()
        TelteVexDatabase.Open()
        Dim key As String = XmlPatient.FormatKey("", "Geloescht", "Gerd", #1/2/1950#)
        Dim other As String = XmlPatient.FormatKey("", "Schreiber", "Sara", #1/2/1960#)
        Dim newKey As String = ""
        ' The key also serves as the data, so the patient is written with no fields beyond its
        ' key.
        Assert.True(XmlPatient.WriteXml(key, key, newKey, 0) > 0)
        ' DeleteXml signals success with 0, whereas WriteXml and ReadXml signal it with a positive
        ' result.
        Assert.Equal(0, XmlPatient.DeleteXml(key))
        Assert.True(XmlPatient.WriteXml(other, other, newKey, 0) > 0)
        Dim data As String = Nothing
        ' -1 from ReadXml: the deleted patient stays unreadable even though another patient was
        ' written after the delete.
        Assert.Equal(-1, XmlPatient.ReadXml(key, data, 0))
    End Sub

    <Fact>
    Public Sub RenamedPatientGetsItsOwnData()
        TelteVexDatabase.Open()
        Dim first As String = "<patient nachname=""Erster"" vorname=""Emil"" geburtsdatum=""01.01.1970"""
        Dim second As String = "<patient nachname=""Zweite"" vorname=""Zora"" geburtsdatum=""02.02.1972"""
        Dim newKey As String = ""
        ' Each key is the data's element without the telefon attribute, so a patient is matched by
        ' surname, first name and birth date.
        Assert.True(XmlPatient.WriteXml(first & " />", first & " telefon=""111"" />", newKey, 0) > 0)
        Assert.True(XmlPatient.WriteXml(second & " />", second & " telefon=""222"" />", newKey, 0) > 0)
        ' An update of the first patient, then the second is renamed to a name no patient has.
        Assert.True(XmlPatient.WriteXml(first & " />", first & " telefon=""111"" />", newKey, 0) > 0)
        ' The new* attributes in the key rename "Zweite" to "Dritte" as part of the write; the
        ' data's telefon 333 has to land on that record and not on "Erster", which was written
        ' just before.
        Assert.True(XmlPatient.WriteXml(second & " newNachname=""Dritte"" newVorname=""Zora"" newGeburtsdatum=""02.02.1972"" />", second & " telefon=""333"" />", newKey, 0) > 0)
        Assert.Equal("333", DataConvert.ReadString(DbCommand.ExecuteScalar("select PAT_TELEFON from ST_PATIENT where PAT_NACHNAME = 'Dritte'", False)))
    End Sub

    ''' <summary>The key list that Starke Praxis reads declares iso8859-1, and its names read back as written.</summary>
    <Fact>
    Public Sub PatientListKeepsUmlauts()
        TelteVexDatabase.Open()
        ' Umlauts in surname and first name go through the write and the key list unchanged.
        Dim key As String = XmlPatient.FormatKey("", "Mößner", "Jörg", #3/3/1963#)
        Dim newKey As String = ""
        Assert.True(XmlPatient.WriteXml(key, key, newKey, 0) > 0)
        Dim file As String = Path.GetTempFileName()
        Try
            ' FillXml writes the key list of the patients to the file and must report a result
            ' above zero.
            Assert.True(XmlPatient.FillXml(file) > 0)
            Dim list As New Xml.XmlDocument
            list.Load(file)
            ' Load decodes the file with the encoding it declares, so the XPath finds "Mößner" and
            ' "Jörg" only if the written bytes match that declaration.
            Assert.NotNull(list.SelectSingleNode("/keys/patient[@nachname='Mößner' and @vorname='Jörg']"))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
