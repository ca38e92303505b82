' Builds a GDT result record of type 6310 for one appointment and appends it to a file. The id
' constructor reads the appointment and the patient number from the database. ToFile writes each
' field through GetRecordLine, patches the total length into the header and then can start a
' configured program. AddField fills the same fields from parsed input, and ToDatabase always
' throws NotSupportedException.
Imports Priderex.Common
Public Class Response_6310
	Inherits TurboImport.Record

	Dim _id As Integer
	Dim _Mandant As String
	Dim _Familienname As String
	Dim _Vorname As String
	Dim _Geburtstag As Date
	Dim _Nachricht As String
	Dim _TerminDatum As Date

	Public Sub New()
		_Mandant = TurboImport.Settings.Mandant
	End Sub

	''' <summary>
	''' Only the first row of ST_TERMIN for this id is used. An unknown id gives no rows, so Rows(0)
	''' throws.
	''' </summary>
	Public Sub New(ByVal id As Integer)
		' Lesen des Termins aus dem Dienst-Protokoll
		Dim ds As New DataSet
		DbCommand.Fill(ds, "Select * FROM ST_TERMIN WHERE TER_ID = " & id.ToString, True)
		Dim patid As Integer = ds.Tables(0).Rows(0).Item("TER_PAT_ID")
		_TerminDatum = ds.Tables(0).Rows(0).Item("TER_BEGINN")
		_Familienname = ds.Tables(0).Rows(0).Item("TER_PAT_NACHNAME")
		_Vorname = ds.Tables(0).Rows(0).Item("TER_PAT_VORNAME")
		_Geburtstag = Convert.ToDateTime(ds.Tables(0).Rows(0).Item("TER_PAT_GEBURTSDATUM"))
		' The message reads "Termin: " followed by the service short name, " am " and the
		' appointment's short date.
		_Nachricht = "Termin: " & DataConvert.ReadString(ds.Tables(0).Rows(0).Item("TER_LEI_KURZ")) & " am " & DataConvert.ReadDateTime(ds.Tables(0).Rows(0).Item("TER_BEGINN")).ToShortDateString
		' Die Patient-ID mit Nummer lesen
		Dim patnummer As String = DbCommand.ExecuteScalar("Select PAT_NUMMER FROM ST_PATIENT WHERE PAT_ID = " & patid.ToString, True)
		' Only numbers with the TM prefix written by the import are accepted: "TM42" gives id 42.
		' Any other number throws NotSupportedException, which TurboExport shows as a message.
		If patnummer.StartsWith("TM") Then
			_id = CInt(patnummer.Substring(2))
		Else
			Throw New NotSupportedException("Ungültiger Patient für die Übergabe nach TurboMed")
		End If
	End Sub

	Public Sub New(ByVal xml As String)

	End Sub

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
			Case Field.FieldTypeEnum.PAT_GEBURTSTAG
				_Geburtstag = GetDate(field.Value)
				Exit Sub
			Case Field.FieldTypeEnum.RES_TEXT
				_Nachricht = field.Value
				Exit Sub
		End Select
	End Sub

	Public Overrides Sub ToDatabase(Optional ByVal mandant As String = "")
		Throw New NotSupportedException("Import von Untersuchungsergebnissen nicht implementiert.")
	End Sub

	Public Overrides Sub ToFile(filename As String)
		' The file opens in append mode with the system default encoding, so each call adds one
		' more record to it.
		Dim w As New IO.StreamWriter(filename, True, System.Text.Encoding.Default)
		Dim output As String = String.Empty
		output &= GetRecordLine(FieldTypeEnum.REC_TYPE)
		output &= GetRecordLine(FieldTypeEnum.REC_LEN)
		output &= GetRecordLine(FieldTypeEnum.GDT_VERSION)
		output &= GetRecordLine(FieldTypeEnum.PAT_NR)
		output &= GetRecordLine(FieldTypeEnum.PAT_FAMILIENNAME)
		output &= GetRecordLine(FieldTypeEnum.PAT_VORNAME)
		output &= GetRecordLine(FieldTypeEnum.PAT_GEBURTSTAG)
		output &= GetRecordLine(FieldTypeEnum.PAT_TER_DATUM)
		output &= GetRecordLine(FieldTypeEnum.RES_TEXT)
		' Länge in header eintragen
		output = output.Replace("#####", output.Length.ToString("00000"))
		w.Write(output)
		w.Close()

		' Programm nach GDT-Übergabe starten
		Dim cmd As String = Settings.AfterExport("6310")
		' Any non-empty command is true here, and an empty command starts nothing.
		If cmd > String.Empty Then
			Dim p As New Process
			p.StartInfo.FileName = cmd
			p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
			p.Start()
		End If
	End Sub


	Private Function GetRecordLine(ByVal id As FieldTypeEnum) As String
		' The line starts with the field code as text, for example 3101 for the surname.
		Dim line As String = id
		Select Case id
			Case FieldTypeEnum.REC_TYPE
				line &= "6310"
			Case FieldTypeEnum.REC_LEN
				line &= "#####" ' noch unbekannt
			Case FieldTypeEnum.GDT_VERSION
				line &= "02.10"
			Case FieldTypeEnum.PAT_NR
				' The patient number is padded to five digits, so 42 becomes 00042.
				line &= _id.ToString("00000")
			Case FieldTypeEnum.PAT_FAMILIENNAME
				line &= _Familienname
			Case FieldTypeEnum.PAT_VORNAME
				line &= _Vorname
			Case FieldTypeEnum.PAT_GEBURTSTAG
				line &= _Geburtstag.ToString("ddMMyyyy")
			Case FieldTypeEnum.RES_TEXT
				line &= _Nachricht
			Case FieldTypeEnum.PAT_TER_DATUM
				line &= _TerminDatum.ToString("ddMMyyyy")
		End Select
		' The three-digit prefix counts the whole line: 3 for itself, the code and content, and 2
		' for CrLf. "80006310" has 8 characters, which gives 13 and the line "01380006310".
		Dim i As Integer = line.Length + 5
		line = i.ToString("000") & line & ControlChars.CrLf
		Return line
	End Function
	Private Function GetDate(ByVal value As String) As Date
		' Reads ddMMyyyy as in the import record, for example "01021990" gives 1 February 1990
		' under a day-first culture.
		Return CDate(Mid(value, 1, 2) & "." & Mid(value, 3, 2) & "." & Mid(value, 5, 4))
	End Function

	Private Enum FieldTypeEnum
		REC_TYPE = 8000
		REC_LEN = 8100
		GDT_VERSION = 9218
		PAT_NR = 3000
		PAT_VORNAME = 3102
		PAT_FAMILIENNAME = 3101
		PAT_GEBURTSTAG = 3103
		RES_TEXT = 6228
		PAT_TER_DATUM = 6200
	End Enum
End Class
