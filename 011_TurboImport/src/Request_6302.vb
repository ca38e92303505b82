' Holds one patient record that is read field by field and stored in the practice database as XML.
' AddField is called for each parsed field and keeps the values it knows by field type. ToDatabase
' turns them into a short inbox element and a full export element and passes both to
' XmlInterface.InsertXml. When the default interface is active and syncs patients, it also hands
' them to Database.UpdateInbox.
Imports Priderex.Common
Imports Priderex.TelteVex
Public Class Request_6302
	Inherits TurboImport.Record

	Dim _id As Integer
	Dim _Adresse As String
	Dim _Ort As String
	Dim _postleitzahl As String
	Dim _Familienname As String
	Dim _Vorname As String
	Dim _Geburtstag As Date
	Dim _geschlecht As String
	Dim _Titel As String
	Dim _Zusatz As String
	Dim _telefon As String
	Dim _Mandant As String
	Dim _Mitarbeiter As String
	Dim _Tarif As String

	Public Sub New()
		' The mandant defaults to Settings.Mandant, and ToDatabase uses it when it is called with
		' an empty mandant.
		_Mandant = TurboImport.Settings.Mandant
	End Sub

	Public Sub New(ByVal xml As String)

	End Sub

	''' <summary>
	''' Field types not listed leave the record unchanged, and the PAT_VNR and TERM_* cases are
	''' accepted but dropped.
	''' </summary>
	Public Overrides Sub AddField(field As Field)
		Select Case field.FieldType
			Case Field.FieldTypeEnum.PAT_NR
				_id = field.Value
				Exit Sub
			Case Field.FieldTypeEnum.PAT_VORNAME
				_Vorname = field.Value
				Exit Sub
			Case Field.FieldTypeEnum.PAT_FAMILIENNAME
				_Familienname = field.Value
				Exit Sub
			Case Field.FieldTypeEnum.PAT_GESCHLECHT
				' A value of 1 maps to M, and any other value maps to W.
				_geschlecht = IIf(field.Value = 1, "M", "W")
				Exit Sub
			Case Field.FieldTypeEnum.PAT_GEBURTSTAG
				_Geburtstag = GetDate(field.Value)
				Exit Sub
			Case Field.FieldTypeEnum.PAT_ADRESSE
				_Adresse = field.Value
				Exit Sub
			Case Field.FieldTypeEnum.PAT_TITEL
				_Titel = field.Value
				Exit Sub
			Case Field.FieldTypeEnum.PAT_ZUSATZ
				_Zusatz = field.Value
				Exit Sub
			Case Field.FieldTypeEnum.PAT_ORT
				' The town field carries postcode and town together: "12345 Ort" gives postcode
				' "12345" from the first five characters and town "Ort" from position 6 on,
				' trimmed.
				_Ort = Mid(field.Value, 6).Trim
				_postleitzahl = Mid(field.Value, 1, 5)
				Exit Sub
			Case Field.FieldTypeEnum.PAT_VNR
				Exit Sub
			Case Field.FieldTypeEnum.TERM_VON_DATUM
				Exit Sub
			Case Field.FieldTypeEnum.TERM_VON_ZEIT
				Exit Sub
			Case Field.FieldTypeEnum.TERM_BIS_DATUM
				Exit Sub
			Case Field.FieldTypeEnum.TERM_BIS_ZEIT
				Exit Sub
		End Select
	End Sub

	Public Overrides Sub ToDatabase(Optional ByVal mandant As String = "")
		If mandant = "" Then mandant = _Mandant
		Dim inbox As String = String.Empty
		' The inbox XML carries only identity fields: mandant, plain number, names and birth date.
		inbox &= "<?xml version=""1.0"" encoding=""iso8859-1""?>"
		inbox &= "<patient mandant=""" & mandant & """ nummer=""" & _id.ToString & """ nachname=""" & AttrValue(_Familienname) & """ vorname=""" & AttrValue(_Vorname) & """ geburtsdatum=""" & _Geburtstag.ToShortDateString & """ />"
		Dim export As String = String.Empty
		export &= "<?xml version=""1.0"" encoding=""iso8859-1""?>"
		export &= "<patient"
		export &= " mandant=""" & mandant & """"
		' The stored number gets a TM prefix, so patient 42 becomes TM42. Response_6310 depends on
		' this prefix to map a stored patient back to its number.
		export &= " nummer = ""TM" & _id.ToString & """"
		export &= " nachname=""" & AttrValue(_Familienname) & """"
		export &= " vorname=""" & AttrValue(_Vorname) & """"
		export &= " geschlecht=""" & AttrValue(_geschlecht) & """"
		export &= " titel=""" & AttrValue(_Titel) & """"
		export &= " Zusatz=""" & AttrValue(_Zusatz) & """"
		' ToShortDateString follows the current culture, so the date text depends on the machine's
		' regional settings.
		export &= " geburtsdatum=""" & _Geburtstag.ToShortDateString & """"
		export &= " text=""" & """"
		export &= " strasse=""" & AttrValue(_Adresse) & """"
		export &= " land=""" & """"
		export &= " plz=""" & AttrValue(_postleitzahl) & """"
		export &= " ort=""" & AttrValue(_Ort) & """"
		export &= " telefon=""" & AttrValue(_telefon) & """"
		export &= " telefon2=""" & """"
		export &= " fax=""" & """"
		export &= " email=""" & """"
		export &= " mitarbeiter=""" & AttrValue(_Mitarbeiter) & """"
		export &= " tarif=""" & AttrValue(_Tarif) & """"
		export &= " kennzeichen=""" & """" & " />"
		Try
            Dim errorString = String.Empty
            Dim xi As New XmlInterface
            ' A negative return counts as failure and becomes an exception, which the outer Catch
            ' shows and rethrows.
            If xi.InsertXml(inbox, export, errorString, 1000) < 0 Then Throw New Exception("Der Patient konnte nicht gespeichert werden.")
            If XmlInterface.Active("default") Then
                If XmlInterface.SyncPatient("") Then
                    ' Import to TurboMed
                    Try
                        ' The builder starts as a copy of the inbox XML with capacity 1000, and
                        ' that capacity is passed on as the buffer size.
                        Dim mc As New Text.StringBuilder(1000)
                        mc.Append(inbox)
                        ' A missing native library is swallowed here, so the record still counts
                        ' as imported once InsertXml has succeeded.
                        Database.Database.UpdateInbox(inbox, export, mc, mc.Capacity)
                    Catch ex As DllNotFoundException
                    End Try
                End If
            End If
        Catch ex As Exception
			' Errors are shown here and rethrown, so the caller keeps the file.
			MsgBox("Es ist ein Fehler beim Import aufgetreten: " & ex.ToString)
			Throw
		End Try

	End Sub

	Public Overrides Sub ToFile(filename As String)

	End Sub

	Private Function GetDate(ByVal value As String) As Date
		' Reads an eight-digit ddMMyyyy string: "01021990" becomes "01.02.1990" before CDate
		' parses it with the current culture.
		Return CDate(Mid(value, 1, 2) & "." & Mid(value, 3, 2) & "." & Mid(value, 5, 4))
	End Function

	Private Function AttrValue(ByVal value As String) As String
		' A null field gives an empty attribute. Otherwise SecurityElement.Escape turns <, >, &,
		' quotes and apostrophes into entities so the value fits inside a quoted attribute.
		If value Is Nothing Then Return String.Empty
		Return System.Security.SecurityElement.Escape(value)
	End Function


	Private Enum FieldTypeEnum
		PAT_NR = 3000
		PAT_VORNAME = 3102
		PAT_FAMILIENNAME = 3101
		PAT_GEBURTSTAG = 3103
		PAT_ZUSATZ = 3100
		PAT_TITEL = 3104
		PAT_VNR = 3105
		PAT_ORT = 3106
		PAT_ADRESSE = 3107
		PAT_GESCHLECHT = 3110
	End Enum
End Class
