' Handles patient record kind 6301 in both directions. For import, AddField collects parsed fields
' by numeric code, and ToDatabase writes them as two XML documents through XmlInterface, with an
' optional inbox sync. For export, the constructor taking an appointment id loads the linked
' patient from the database. ToFile then appends a 6301 record to a TurboMed import file and can
' start a configured follow-up program. The two directions share the same private fields, so the
' patient number, names and birth date read in one are what the other writes.
Imports System.Text
Imports System.IO
Imports Priderex.Common
Imports Priderex.TelteVex

''' <summary>
''' Eine Patientendatei, die TurboMed exportiert hat
''' </summary>
Public Class Patient_6301
    Inherits Record

    Private _id As Integer
    Private _Adresse As String
    Private _Ort As String
    Private _postleitzahl As String
    Private _Familienname As String
    Private _Vorname As String
    Private _Geburtstag As Date
    Private _geschlecht As String
    Private _Titel As String
    Private _Zusatz As String
    Private _Mandant As String
    Private _Mitarbeiter As String
    Private _Tarif As String

    Public Sub New()
        _Mandant = Settings.Mandant
    End Sub

    ''' <summary>
    ''' Erzeugt aus einer Termin ID aus TelteVex ein Patientenobjekt zur Übergabe nach TurboMed
    ''' </summary>
    Public Sub New(id As Integer)
        ' Loads the patient joined to the given appointment. Only the first result row is used,
        ' and an appointment without a patient makes Rows(0) throw.
        Dim ds As New DataSet
        DbCommand.Fill(ds, "Select * FROM ST_PATIENT INNER JOIN ST_TERMIN ON TER_PAT_ID = PAT_ID WHERE TER_ID = " & id.ToString, True)

        Dim nummer As String = ds.Tables(0).Rows(0).Item("PAT_NUMMER")
        ' Only numbers carrying the "TM" prefix written by ToDatabase are accepted: "TM42" yields
        ' id 42, and anything else throws.
        If nummer.StartsWith("TM") Then
            _id = nummer.Substring(2)
        Else
            Throw New ArgumentException("Ungültiger Patient für die Übergabe nach TurboMed")
        End If

        _Familienname = ds.Tables(0).Rows(0).Item("PAT_NACHNAME")
        _Vorname = ds.Tables(0).Rows(0).Item("PAT_VORNAME")
        _Geburtstag = ds.Tables(0).Rows(0).Item("PAT_GEBURTSDATUM")
        _geschlecht = DataConvert.ReadString(ds.Tables(0).Rows(0).Item("PAT_GESCHLECHT"))
        ' A sex value that DataConvert reads as empty defaults to "M".
        If _geschlecht = String.Empty Then
            _geschlecht = "M"
        End If

    End Sub

    Public Overrides Sub AddField(field As Field)
        'Aus irgendeinem Grund verwendet TurboMed eigene Feldtypen, und die Inhalte sind anders angeordnet
        Select Case field.FieldType
            Case FieldTypeEnum.PAT_NR
                _id = field.Value
            Case FieldTypeEnum.PAT_VORNAME
                _Vorname = field.Value
            Case FieldTypeEnum.PAT_FAMILIENNAME
                _Familienname = field.Value
            Case FieldTypeEnum.PAT_GESCHLECHT
                ' The numeric value 1 becomes "M", and any other number becomes "W".
                _geschlecht = IIf(field.Value = 1, "M", "W")
            Case FieldTypeEnum.PAT_GEBURTSTAG
                _Geburtstag = GetDate(field.Value)
            Case FieldTypeEnum.PAT_ADRESSE
                _Adresse = field.Value
            Case FieldTypeEnum.PAT_TITEL
                _Titel = field.Value
            Case FieldTypeEnum.PAT_ZUSATZ
                _Zusatz = field.Value
            Case FieldTypeEnum.PAT_ORT
                ' The field splits by fixed position: the first five characters are the postcode
                ' and the sixth onward is the trimmed place, so "61348 Ort" gives "61348" and
                ' "Ort".
                _Ort = Mid(field.Value, 6).Trim
                _postleitzahl = Mid(field.Value, 1, 5)
            Case FieldTypeEnum.PAT_VNR
        End Select
    End Sub

    ''' <summary>
    ''' Fügt die Patientendaten aus dem TurboMed-Export in die TelteVex-Datenbank ein
    ''' </summary>
    Public Overrides Sub ToDatabase(Optional mandant As String = "")
        Dim xml As String
        Dim xml2 As String

        If mandant = "" Then
            'ggf. Standrad-Mandant nehmen
            mandant = _Mandant
        End If

        xml = String.empty
        xml += "<?xml version=""1.0"" encoding=""iso8859-1""?>"
        ' The short XML keys the patient by the bare number, and the full XML prefixes it with
        ' "TM". The constructor above relies on that prefix to reverse the mapping.
        xml += "<patient mandant=""" + XmlAttr(mandant) + """ nummer=""" + _id.ToString + """ nachname=""" + XmlAttr(_Familienname) + """ vorname=""" + XmlAttr(_Vorname) + """ geburtsdatum=""" + _Geburtstag.ToShortDateString + """ />"

        xml2 = String.empty
        xml2 += "<?xml version=""1.0"" encoding=""iso8859-1""?>"
        xml2 += "<patient"
        xml2 += " mandant=""" + XmlAttr(mandant) + """"
        xml2 += " nummer = ""TM" + _id.ToString + """"
        xml2 += " nachname=""" + XmlAttr(_Familienname) + """"
        xml2 += " vorname=""" + XmlAttr(_Vorname) + """"
        xml2 += " geschlecht=""" + XmlAttr(_geschlecht) + """"
        ' Title is written empty and telephone as "?" here, whatever AddField collected.
        xml2 += " titel=""""" 'Titel
        xml2 += " geburtsdatum=""" + _Geburtstag.ToShortDateString + """"
        xml2 += " text=""""" 'Bemerkungen
        xml2 += " strasse=""" + XmlAttr(_Adresse) + """"
        xml2 += " land=""""" 'Land
        xml2 += " plz=""" + XmlAttr(_postleitzahl) + """"
        xml2 += " ort=""" + XmlAttr(_Ort) + """"
        xml2 += " telefon=""?"""
        xml2 += " telefon2=""""" 'Telefon2
        xml2 += " fax=""""" 'Fax
        xml2 += " email=""""" 'E-Mail
        xml2 += " mitarbeiter=""" + XmlAttr(_Mitarbeiter) + """"
        xml2 += " tarif=""" + XmlAttr(_Tarif) + """"
        xml2 += " kennzeichen=""""" 'Kennzeichen
        xml2 += " />"
        Try
            Dim dest As String = String.empty
            Dim sio As New XmlInterface
            ' A negative result from InsertXml is raised as an exception and handled by the outer
            ' Catch.
            If sio.InsertXml(xml, xml2, dest, 1000) < 0 Then Throw New Exception("Der Patient konnte nicht gespeichert werden.")

            'Bei aktivierter Synchronisation: anstossen
            If XmlInterface.Active("default") AndAlso XmlInterface.SyncPatient() Then
                ' Only a missing library during the inbox update is swallowed. The completed
                ' insert is not undone.
                Try
                    Dim sbxml As New Text.StringBuilder(1000)
                    sbxml.Append(xml)
                    Database.Database.UpdateInbox(xml, xml2, sbxml, sbxml.Capacity)
                Catch ex As DllNotFoundException
                End Try
            End If

        Catch ex As Exception
            ' Any failure other than a missing sync library is shown to the user and then rethrown.
            MsgBox("Es ist ein Fehler beim Import aufgetreten: " + ex.ToString)
            ' Rethrow keeps the original exception for the caller after the user has seen it.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Schreibt die Daten in eine TurboMed-Importdatei
    ''' </summary>
    Public Overrides Sub ToFile(filename As String)

        ' The file is opened in append mode with the system ANSI code page, so each call adds one
        ' record after any existing content.
        Dim sw As New StreamWriter(filename, True, System.Text.Encoding.Default)
        Dim record As String = String.empty

        ' Lines are written in a fixed order: record type, length placeholder, field 9218, patient
        ' number, surname, first name and birth date.
        record += GetRecordLine(Field.FieldTypeEnum.REC_TYPE)
        record += GetRecordLine(Field.FieldTypeEnum.REC_LEN)
        record += GetRecordLine(9218)
        record += GetRecordLine(FieldTypeEnum.PAT_NR)
        record += GetRecordLine(FieldTypeEnum.PAT_FAMILIENNAME)
        record += GetRecordLine(FieldTypeEnum.PAT_VORNAME)
        record += GetRecordLine(FieldTypeEnum.PAT_GEBURTSTAG)

        ' The five-character placeholder is replaced by exactly five digits, so the counted length
        ' already includes them. A 120-character record gets "00120".
        record = record.Replace("#####", record.Length.ToString("00000"))
        sw.Write(record)
        sw.Close()

        Dim afterExport As String = Settings.AfterExport("6301")
        ' Comparing with > String.Empty is true only for a non-empty setting, and Nothing compares
        ' as empty. The program is started hidden and not waited for.
        If afterExport > String.Empty Then
            Dim myprocess As New System.Diagnostics.Process()
            myprocess.StartInfo.FileName = afterExport
            myprocess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            myprocess.Start()
        End If
    End Sub

    ''' <summary>
    ''' Each line is the type code plus its value, prefixed by a three-digit length that counts
    ''' itself and the trailing CR LF. For example, code 3000 with id 42 gives "300000042", which is
    ''' 9 characters; adding 5 gives 14, so the line is "01430000042" followed by CR LF.
    ''' </summary>
    Private Function GetRecordLine(id As Integer) As String
        Dim result As String = id
        Select Case id
            Case Field.FieldTypeEnum.REC_TYPE
                result += "6301"
            Case Field.FieldTypeEnum.REC_LEN
                result += "#####"
            Case 9218
                result += "02.10"
            Case FieldTypeEnum.PAT_NR
                ' The number is padded to at least five digits, so 42 becomes "00042", and larger
                ' ids are written in full.
                result += _id.ToString("00000")
            Case FieldTypeEnum.PAT_FAMILIENNAME
                result += _Familienname
            Case FieldTypeEnum.PAT_VORNAME
                result += _Vorname
            Case FieldTypeEnum.PAT_GEBURTSTAG
                ' Written as ddMMyyyy, the same layout GetDate reads back on import.
                result += _Geburtstag.ToString("ddMMyyyy")
        End Select

        Dim lenx As Integer = result.Length + 5
        result = lenx.ToString("000") & result & vbCrLf
        Return result
    End Function

    Private Function XmlAttr(value As String) As String
        Return System.Security.SecurityElement.Escape(value)
    End Function

    Private Function GetDate(value As String) As Date
        ' Rebuilds DDMMYYYY as DD.MM.YYYY, so "01021990" gives "01.02.1990", for CDate under the
        ' current culture. Invalid input throws.
        Return CDate(Mid(value, 1, 2) & "." & Mid(value, 3, 2) & "." & Mid(value, 5, 4))
    End Function

    ''' <summary>
    ''' Here 3106 is the combined postcode-and-place field and sex is 3110, matching
    ''' Field.FieldTypeEnum rather than the codes used for 6100.
    ''' </summary>
    Private Enum FieldTypeEnum
        PAT_NR = 3000
        PAT_VORNAME = 3102
        PAT_FAMILIENNAME = 3101
        PAT_GEBURTSTAG = 3103
        PAT_VNR = 3105
        PAT_ADRESSE = 3107
        PAT_ORT = 3106
        PAT_GESCHLECHT = 3110
        PAT_ZUSATZ = 3100
        PAT_TITEL = 3104
    End Enum

End Class
