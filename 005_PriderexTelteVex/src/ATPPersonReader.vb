' Reads rows from the Personen table through the base reader and sends each changed person to
' every configured mandant as XML. Read fills the public fields only for rows whose changed time
' is at or after the "*" validity, and it raises NewValidity("*") to the latest time seen. The
' base Close writes that value back, so the next pass starts from there. InsertFromATP builds
' salutations, truncates fields to fixed lengths and passes an add document and an edit document
' per mandant to XmlPatient.WriteXml.
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports Priderex.Common
Imports Priderex.TelteVex.Database

Public Class ATPPersonReader
	Inherits ATPReader

	Public PersonNr As String
	Public Changed As DateTime
	Public PatientenID As String
	Public Vorname As String
	Public Nachname As String
	Public Geburtsdatum As DateTime
	Public Strasse As String
	Public Land As String
	Public PLZ As String
	Public Ort As String
	Public Telefon As String
	Public Telefon2 As String
	Public Mobil As String
	Public Email As String
	Public Geschlecht As String

	Public Sub New()
		MyBase.New("select * from Personen")
	End Sub

	Overrides Function Read() As Boolean
		If MyBase.Read() Then
			' Cleared before the filter so a skipped row reaches the caller with no surname. The
			' other fields keep the values of the previous row.
			Nachname = Nothing
			Changed = DataConvert.ReadDateTime(dr("changed"))
			' The comparison includes equality. Save keeps only the date part, so after a reload
			' the stored value is midnight and rows changed earlier that same day are read again.
			If Changed >= CDate(ATPImport.Settings.Validity("*")) Then
				PersonNr = DataConvert.ReadInteger(dr("id")).ToString
				PatientenID = DataConvert.ReadString(dr("PatientenID"))
				Vorname = DataConvert.ReadString(dr("Vorname"))
				Nachname = DataConvert.ReadString(dr("NachName"))
				Geburtsdatum = Nothing
				Try
					' Parsing uses the de-DE culture set by the base constructor. An unparsable
					' value leaves the default date, which the next check also resets.
					Geburtsdatum = Date.Parse(DataConvert.ReadString(dr("GebDat")))
				Catch
				End Try
				' Dates before 1753-01-01, the lower bound of SQL Server datetime, are reset to
				' Nothing.
				If Geburtsdatum < #1/1/1753# Then Geburtsdatum = Nothing
				Strasse = DataConvert.ReadString(dr("Strasse"))
				Land = ""
				' Land is set to "" just above, so it ends up as "D" for every row.
				If Land <= "" Then Land = "D"
				PLZ = DataConvert.ReadString(dr("PLZ"))
				Ort = DataConvert.ReadString(dr("Ort"))
				Telefon = DataConvert.ReadString(dr("TelPriv"))
				Telefon2 = DataConvert.ReadString(dr("TelGesch"))
				Mobil = DataConvert.ReadString(dr("TelMobil"))
				Email = DataConvert.ReadString(dr("EMail"))
				Geschlecht = DataConvert.ReadString(dr("Geschlecht"))
				' Keeps the high-water mark that Close later writes into the settings.
				If Changed >= CDate(NewValidity("*")) Then NewValidity("*") = Changed
			End If
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Only "M" or "W", in any case, yields a salutation; other values leave both salutations
	''' empty. XmlException is caught per mandant so the remaining mandants are still written. The
	''' function returns True whenever it completes.
	''' </summary>
	Shared Function InsertFromATP(dr As ATPPersonReader) As Boolean
		Dim anredeKurz As String = String.Empty, anredeLang As String = String.Empty
		Dim adressName As String = String.Empty
		Select Case dr.Geschlecht.ToUpper()
			Case "M"
				anredeKurz = "Herrn" : anredeLang = "Sehr geehrter Herr " + dr.Nachname
			Case "W"
				anredeKurz = "Frau" : anredeLang = "Sehr geehrte Frau " + dr.Nachname
		End Select
		' Built from the untruncated names and trimmed, so a missing first name leaves no leading
		' space.
		adressName = (dr.Vorname + " " + dr.Nachname).Trim()
		' Truncates the reader's own fields in place, so a 60-character surname keeps its first 50
		' characters.
		dr.Nachname = Delimit(dr.Nachname, 50)
		dr.Vorname = Delimit(dr.Vorname, 30)
		dr.Telefon = Delimit(dr.Telefon, 100)
		dr.Telefon2 = Delimit(dr.Telefon2, 100)
		anredeKurz = Delimit(anredeKurz, 20)
		anredeLang = Delimit(anredeLang, 100)
		adressName = Delimit(adressName, 100)
		dr.Strasse = Delimit(dr.Strasse, 50)
		dr.PLZ = Delimit(dr.PLZ, 10)
		dr.Ort = Delimit(dr.Ort, 50)
		dr.Mobil = Delimit(dr.Mobil, 100)
		dr.Email = Delimit(dr.Email, 100)
		dr.PatientenID = Delimit(dr.PatientenID, 12)
		For Each mandant As String In ATPImport.Settings.Mandanten
			' The add document carries only identifying fields, while the edit document adds the
			' number and the full address data.
			Dim xmlPatAdd As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" +
				"<patient mandant=" + DataConvert.Quote(mandant) + " nachname=" + DataConvert.Quote(dr.Nachname) + " vorname=" + DataConvert.Quote(dr.Vorname) +
				" geburtsdatum=" + DataConvert.Quote(dr.Geburtsdatum) + " />"
			Dim xmlPatEd As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" +
				"<patient mandant=" + DataConvert.Quote(mandant) + " nummer=" + DataConvert.Quote(dr.PersonNr) +
				" nachname=" + DataConvert.Quote(dr.Nachname) + " vorname=" + DataConvert.Quote(dr.Vorname) +
				" geburtsdatum=" + DataConvert.Quote(dr.Geburtsdatum) +
				" geschlecht=" + DataConvert.Quote(dr.Geschlecht.ToUpper()) +
				" telefon=" + DataConvert.Quote(dr.Telefon) +
				" telefon2=" + DataConvert.Quote(dr.Telefon2) +
				" anredekurz=" + DataConvert.Quote(anredeKurz) +
				" anredelang=" + DataConvert.Quote(anredeLang) +
				" adressname=" + DataConvert.Quote(adressName) +
				" strasse=" + DataConvert.Quote(dr.Strasse) +
				" land=" + DataConvert.Quote(dr.Land) +
				" plz=" + DataConvert.Quote(dr.PLZ) +
				" ort=" + DataConvert.Quote(dr.Ort) +
				" mobil=" + DataConvert.Quote(dr.Mobil) +
				" email=" + DataConvert.Quote(dr.Email) +
				" versichertennummer=" + DataConvert.Quote(dr.PatientenID) +
				" />"
			Dim ids As String = String.Empty
			Try
				XmlPatient.WriteXml(xmlPatAdd, xmlPatEd, ids, 1000)
				' The inbox is updated only when the interface is active and SyncPatient accepts
				' this mandant. A missing native DLL is ignored.
				If XmlInterface.Active AndAlso XmlInterface.SyncPatient(mandant) Then
					Try
						Dim sb As New Text.StringBuilder(1000)
						sb.Append(xmlPatAdd)
						' The builder is seeded with the add document, and its current capacity is
						' passed as the size.
						Database.Database.UpdateInbox(xmlPatAdd, xmlPatEd, sb, sb.Capacity)
					Catch ex As DllNotFoundException
					End Try
				End If
			Catch ex As Xml.XmlException
			End Try
		Next
		Return True
	End Function

End Class
