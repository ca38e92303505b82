' Reads a 6103 patient record from a TurboMed transfer and stores it in the TelteVex database.
' Fields are fed one at a time through AddField and matched by numeric code against the private
' FieldTypeEnum. Unlike 6100, this record kind also accepts code 3106, a combined
' postcode-and-place field that is split into its two parts. Once all fields are in, ToDatabase
' builds a short and a full patient XML and inserts them through XmlInterface. When
' synchronisation is on, it also passes them to the inbox update. Fields that never arrive stay
' unset and are written as empty attributes.
Imports Priderex.TelteVex

Public Class Patient_6103
    Inherits Record


    ''' <summary>
    ''' Integer storage: a non-numeric PAT_NR value fails conversion, and leading zeros are dropped.
    ''' </summary>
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
    Private _telefon As String
    Private _Mandant As String
    Private _Mitarbeiter As String
    Private _Tarif As String

    ''' <summary>
    ''' The default client comes from Settings. An empty client argument to ToDatabase uses it.
    ''' </summary>
    Public Sub New()
        _Mandant = Settings.Mandant
    End Sub

    Public Sub New(xml As String)

    End Sub

    Public Overrides Sub AddField(field As Field)
        'Aus irgendeinem Grund verwendet TurboMed eigene Feldtypen, und die Inhalte sind anders angeordnet
        Select Case field.FieldType
            Case FieldTypeEnum.PAT_NR
                _id = field.Value
            Case FieldTypeEnum.PAT_ZUSATZ
                _Zusatz = field.Value
            Case FieldTypeEnum.PAT_VORNAME
                _Vorname = field.Value
            Case FieldTypeEnum.PAT_FAMILIENNAME
                _Familienname = field.Value
            Case FieldTypeEnum.PAT_GEBURTSTAG
                _Geburtstag = GetDate(field.Value)
            Case FieldTypeEnum.PAT_TITEL
                _Titel = field.Value
            Case FieldTypeEnum.PAT_ADRESSE
                _Adresse = field.Value
            Case FieldTypeEnum.PAT_POSTLEITZAHL
                _postleitzahl = field.Value
            Case FieldTypeEnum.PAT_ORT
                _Ort = field.Value
            Case FieldTypeEnum.PAT_GESCHLECHT
                ' Only the numeric value 1 gives "M"; any other number gives "W".
                _geschlecht = IIf(field.Value = 1, "M", "W")
            Case FieldTypeEnum.PAT_TELEFON
                _telefon = field.Value
            Case FieldTypeEnum.PAT_PLZ_ORT
                ' The value is "postcode place" split at the first space, so "61348 Ort" gives "61348" and
                ' "Ort". Without a space the place keeps its previous value.
                _postleitzahl = field.Value.Split(" ")(0)
                ' The split is done once without a limit, only to test whether a space occurs at
                ' all.
                If field.Value.Split(" ").Length > 1 Then
                    ' Limiting the split to two parts keeps later spaces inside the place, so
                    ' "61348 Neu Ort" gives "Neu Ort".
                    _Ort = field.Value.Split(New Char() {" "c}, 2)(1)
                End If
            ' Matched but not stored, so the insured number is discarded like an unknown code.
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
        ' The short XML uses the bare number, while the full XML uses "TM" plus the number. For
        ' example, id 7 gives "7" and "TM7".
        xml += "<patient mandant=""" + XmlAttr(mandant) + """ nummer=""" + _id.ToString + """ nachname=""" + XmlAttr(_Familienname) + """ vorname=""" + XmlAttr(_Vorname) + """ geburtsdatum=""" + _Geburtstag.ToShortDateString + """ />"

        xml2 = String.empty
        xml2 += "<?xml version=""1.0"" encoding=""iso8859-1""?>"
        ' Text values are escaped by XmlAttr before being placed in the attributes. The client,
        ' employee and tariff values are included as they stand.
        xml2 += "<patient"
        xml2 += " mandant=""" + XmlAttr(mandant) + """"
        xml2 += " nummer = ""TM" + _id.ToString + """"
        xml2 += " nachname=""" + XmlAttr(_Familienname) + """"
        xml2 += " vorname=""" + XmlAttr(_Vorname) + """"
        xml2 += " geschlecht=""" + XmlAttr(_geschlecht) + """"
        xml2 += " titel=""" + XmlAttr(_Titel) + """"
        xml2 += " Zusatz=""" + XmlAttr(_Zusatz) + """"
        xml2 += " geburtsdatum=""" + _Geburtstag.ToShortDateString + """"
        xml2 += " text=""""" 'Bemerkungen
        xml2 += " strasse=""" + XmlAttr(_Adresse) + """"
        xml2 += " land=""""" 'Land
        xml2 += " plz=""" + XmlAttr(_postleitzahl) + """"
        xml2 += " ort=""" + XmlAttr(_Ort) + """"
        xml2 += " telefon=""" + XmlAttr(_telefon) + """"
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
            ' A negative return code from InsertXml is turned into an exception and ends in the
            ' outer handler.
            If sio.InsertXml(xml, xml2, dest, 1000) < 0 Then Throw New Exception("Der Patient konnte nicht gespeichert werden.")

            'Bei aktivierter Synchronisation: anstossen
            If XmlInterface.Active("default") AndAlso XmlInterface.SyncPatient() Then
                ' A missing library for the inbox update is ignored, leaving the database insert
                ' in place. Any other exception goes to the outer handler.
                Try
                    Dim sbxml As New Text.StringBuilder(1000)
                    sbxml.Append(xml)
                    ' The builder holds the short XML, and its capacity, initially 1000, is given
                    ' as the buffer length.
                    Database.Database.UpdateInbox(xml, xml2, sbxml, sbxml.Capacity)
                Catch ex As DllNotFoundException
                End Try
            End If

        Catch ex As Exception
            ' Any other failure is shown to the user and then rethrown.
            MsgBox("Es ist ein Fehler beim Import aufgetreten: " + ex.ToString)
            ' The exception is rethrown unchanged after the message box, so callers still see it.
            Throw
        End Try
    End Sub

    Public Overrides Sub ToFile(filename As String)
    End Sub

    Private Function XmlAttr(value As String) As String
        ' Escapes <, >, &, " and ' as XML entities. Nothing passes through as Nothing, which then
        ' concatenates as empty.
        Return System.Security.SecurityElement.Escape(value)
    End Function

    Private Function GetDate(value As String) As Date
        ' Reorders DDMMYYYY into DD.MM.YYYY, so "03051975" gives "03.05.1975", before CDate parses
        ' it under the current culture. Malformed input throws.
        Return CDate(Mid(value, 1, 2) & "." & Mid(value, 3, 2) & "." & Mid(value, 5, 4))
    End Function

    ''' <summary>
    ''' Code 3106 here is the combined postcode-and-place field, while 3112 and 3113 carry postcode
    ''' and place separately.
    ''' </summary>
    Private Enum FieldTypeEnum
        PAT_NR = 3000
        PAT_ZUSATZ = 3100
        PAT_VORNAME = 3102
        PAT_FAMILIENNAME = 3101
        PAT_GEBURTSTAG = 3103
        PAT_TITEL = 3104
        PAT_VNR = 3105
        PAT_PLZ_ORT = 3106
        PAT_ADRESSE = 3107
        PAT_POSTLEITZAHL = 3112
        PAT_ORT = 3113
        PAT_GESCHLECHT = 3108
        PAT_TELEFON = 3626
    End Enum


End Class
