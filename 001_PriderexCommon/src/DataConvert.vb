''' <summary>
''' Formatiert die angegebenen SQL-Werte in menschenlesbare Texte um.
''' </summary>
Public Class DataConvert
	''' <summary>
	''' Keeps only digits, removes a leading 00 and replaces a single leading 0 with 49. Example:
	''' "0171 / 123-45" becomes "017112345" and then "4917112345"; "+49 171" becomes "49171". Empty
	''' input returns "".
	''' </summary>
	Public Shared Function FormatTelefonSms(ByVal value As String) As String
		Dim result As String = ""

		If value.Length = 0 Then Return result

		Dim reduziert As String = ""
		For i As Integer = 0 To value.Length - 1
			If Char.IsDigit(value(i)) Then
				reduziert &= value(i)
			End If
		Next

		' "00" am Anfang entfernen
		If reduziert.StartsWith("00") Then reduziert = reduziert.Substring(2)

		' "0" am Anfang durch Landesvorwahl ersetzen
		If reduziert.Length > 0 AndAlso reduziert.Substring(0, 1) = "0" Then reduziert = "49" & reduziert.Substring(1)

		result = reduziert
		Return result
	End Function
	''' <summary>
	''' Writes the image to a temporary file in its own format, reads the bytes back, deletes the
	''' file and encodes the bytes as Base64. Nothing or any failure gives "".
	''' </summary>
	Public Shared Function ImageToString(ByVal image As Image) As String
		Dim result As String

		Try
			If image Is Nothing Then
				result = ""
			Else

				Dim temp As String = System.IO.Path.GetTempFileName
				' An icon (*.ico) is saved as PNG, as .NET Framework does: Mono has no Icon encoder.
				image.Save(temp, If(image.RawFormat.Equals(Imaging.ImageFormat.Icon), Imaging.ImageFormat.Png, image.RawFormat))

				Dim fs As New IO.FileStream(temp, IO.FileMode.Open)
				Dim bytes(CInt(fs.Length) - 1) As Byte
				fs.Read(bytes, 0, CInt(fs.Length))
				fs.Close()

				System.IO.File.Delete(temp)

				result = Convert.ToBase64String(bytes)
			End If

		Catch ex As Exception
			result = ""
		End Try

		Return result
	End Function
	Public Shared Function StringToImage(ByVal s As String) As Image

		If s = "" Then Return Nothing

		Try
			' Reverses ImageToString. Bad Base64, or bytes that are not an image, give Nothing.
			Dim imageBytes() As Byte = Convert.FromBase64String(s)
			Dim mstream As New System.IO.MemoryStream
			mstream.Write(imageBytes, 0, imageBytes.Length)
			Dim bild As Image = Image.FromStream(mstream)
			' The stream stays open: GDI+ reads the image from it for the image's whole life.
			Return bild
		Catch ex As Exception
			Return Nothing
		End Try

	End Function
	''' <summary>
	''' All Read functions share one rule: Nothing, DBNull or a value whose text is empty gives the
	''' type's default value. Anything else is converted and throws if it cannot be.
	''' </summary>
	Public Shared Function ReadBoolean(ByVal value As Object) As Boolean
		Dim result As Boolean
		If value Is Nothing OrElse IsDBNull(value) OrElse value.ToString() = "" Then
			result = False
		Else
			result = CBool(value)
		End If
		Return result
	End Function
	Public Shared Function ReadDateTime(ByVal value As Object) As DateTime
		Dim result As DateTime
		If value Is Nothing OrElse IsDBNull(value) OrElse value.ToString() = "" Then
			result = Nothing
		Else
			result = CDate(value)

			' Years before 1853 are mapped back from the 1753 base that WriteTime and Quote use
			' onto year 1. Example: 1753-01-01 14:30 becomes 0001-01-01 14:30, and 1754-05-06
			' 08:00 becomes 0002-01-01 08:00; month and day are dropped.
			If result.Year < 1853 Then
				Dim baseDate As Date = Nothing
				baseDate = baseDate.AddYears(result.Year - 1753)
				result = baseDate.Add(result.TimeOfDay)
			End If

		End If
		Return result
	End Function

	Public Shared Function ReadDecimal(ByVal value As Object) As Decimal
		Dim result As Decimal
		If value Is Nothing OrElse IsDBNull(value) OrElse value.ToString() = "" Then
			result = Nothing
		Else
			result = CDec(value)
		End If
		Return result
	End Function
	Public Shared Function ReadGuid(ByVal value As Object) As Guid
		Dim result As Guid
		If value Is Nothing OrElse IsDBNull(value) OrElse value.ToString() = "" Then
			result = Guid.Empty
		Else
			' The value must already be a boxed Guid; DirectCast does not parse strings.
			result = DirectCast(value, Guid)
		End If
		Return result
	End Function
	Public Shared Function ReadInteger(ByVal value As Object) As Integer
		Dim result As Integer
		If value Is Nothing OrElse IsDBNull(value) OrElse value.ToString() = "" Then
			result = 0
		Else
			result = CInt(value)
		End If
		Return result
	End Function
	Public Shared Function ReadLong(ByVal value As Object) As Long
		Dim result As Long
		If value Is Nothing OrElse IsDBNull(value) OrElse value.ToString() = "" Then
			result = 0
		Else
			result = CType(value, Long)
		End If
		Return result
	End Function
	Public Shared Function ReadString(ByVal value As Object) As String
		Dim result As String
		If value Is Nothing OrElse IsDBNull(value) Then
			result = ""
		Else
			' Trailing spaces are trimmed, and an empty string stays empty.
			result = CStr(value).TrimEnd()
		End If
		Return result
	End Function
	<CLSCompliant(False)> _
	Public Shared Function ReadULong(ByVal value As Object) As ULong
		Dim result As ULong
		If value Is Nothing OrElse IsDBNull(value) OrElse value.ToString() = "" Then
			result = 0
		Else
			result = CULng(value)
		End If
		Return result
	End Function

	''' <summary>
	''' Wraps the value in double quotes. Booleans become 1 or 0, dates dd.MM.yyyy, Guid.Empty and
	''' the minimum date become "", and strings are escaped by QuoteString.
	''' </summary>
	Public Shared Function Quote(ByVal value As Object) As String
		Dim result As String
		If value Is Nothing OrElse value Is DBNull.Value Then
			result = """"""
		Else
			If value.GetType() Is GetType(Boolean) Then
				result = """" & WriteBoolean(CBool(value)) & """"
			ElseIf value.GetType() Is GetType(DateTime) Then
				If CDate(value) = Nothing Then
					result = """"""
				Else
					Dim d As Date = CDate(value)
					If d.Year < 100 Then
						' Years below 100 are shifted to the 1753 base: 0001-03-04 is written as
						' "04.03.1753".
						d = New Date(1752 + d.Year, d.Month, d.Day).Add(d.TimeOfDay)
					Else
						d = CDate(value)
					End If
					result = """" & d.ToString("dd.MM.yyyy") & """"
				End If
			ElseIf value.GetType() Is GetType(Guid) Then
				result = QuoteGuid(DirectCast(value, Guid))
			ElseIf value.GetType() Is GetType(String) Then
				result = QuoteString(CStr(value))
			Else
				' ToString without a culture uses the current culture, so decimal separators
				' follow the machine's settings.
				result = """" & value.ToString() & """"
			End If
		End If
		Return result
	End Function
	Public Shared Function QuoteGuid(ByVal value As Guid) As String
		Dim result As String
		If value.Equals(Guid.Empty) Then
			result = """"""
		Else
			result = """" & value.ToString() & """"
		End If
		Return result
	End Function
	Public Shared Function QuoteString(ByVal value As Object) As String
		Dim result As String
		If value Is DBNull.Value Then
			result = """"""
		Else
			result = value.ToString()
			If result > "" Then
				' & is replaced first, so the entities added later are not escaped again. Example:
				' a<b becomes "a&lt;b". Only CR+LF pairs are encoded; a lone line feed stays as it
				' is.
				result = result.Replace("&", "&amp;")
				result = result.Replace("<", "&lt;")
				result = result.Replace(">", "&gt;")
				result = result.Replace("'", "&apos;")
				result = result.Replace("""", "&quot;")
				result = result.Replace(vbCrLf, "&#13;&#10;")
			End If
			result = """" & result & """"
		End If
		Return result
	End Function


	''' <summary>
	''' Builds an SQL literal; Nothing and DBNull become null. Other types are written in the
	''' invariant culture, so numbers take a point as decimal separator, as SQL wants.
	''' </summary>
	Public Shared Function Write(ByVal value As Object) As String
		Dim result As String
		If value Is Nothing OrElse value Is DBNull.Value Then
			result = "null"
		Else
			If value.GetType() Is GetType(Boolean) Then
				result = WriteBoolean(CBool(value))
			ElseIf value.GetType() Is GetType(DateTime) Then
				result = WriteDateTime(CDate(value))
			ElseIf value.GetType() Is GetType(Guid) Then
				result = WriteGuid(DirectCast(value, Guid))
			ElseIf value.GetType() Is GetType(String) Then
				result = WriteString(CStr(value))
			Else
				result = Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
			End If
		End If
		Return result
	End Function
	Public Shared Function WriteBoolean(ByVal value As Boolean) As String
		Dim result As String
		If value = True Then
			result = "1"
		Else
			result = "0"
		End If
		Return result
	End Function

	Public Shared Function WriteDate(ByVal value As Date) As String
		Dim result As String
		If value = Nothing Then
			result = "null"
		Else
			' The time of day is dropped; style 120 reads the yyyy-MM-dd HH:mm:ss text.
			result = "convert(datetime, '" & value.ToString("yyyy-MM-dd") & " 00:00:00', 120)"
		End If
		Return result
	End Function
	Public Shared Function WriteDateTime(ByVal value As DateTime) As String
		Dim result As String
		' The minimum date, Nothing, is written as SQL null.
		If value = Nothing Then
			result = "null"
		Else
			' "o" gives a seven-digit fraction (and no offset or "Z" once the kind is dropped), and
			' cutting four characters keeps milliseconds for style 126. Example: 10:30:15.1234567
			' becomes 10:30:15.123.
			Dim s As String = String.Format("{0:o}", DateTime.SpecifyKind(value, DateTimeKind.Unspecified))
			s = s.Substring(0, s.Length - 4)
			result = "CONVERT(datetime, '" & s & "', 126)"
		End If
		Return result
	End Function
	Public Shared Function WriteGuid(ByVal value As Guid) As String
		Dim result As String
		If value.Equals(Guid.Empty) Then
			result = "null"
		Else
			' Example: a Guid becomes its uppercase text in single quotes.
			result = "'" & value.ToString().ToUpper() & "'"
		End If
		Return result
	End Function
	Public Shared Function WriteString(ByVal value As String) As String
		Dim result As String

		If value Is Nothing Then
			result = "null"
		Else
			' Single quotes are doubled: it's becomes 'it''s', and an empty string becomes ''.
			result = "'" & Replace(value, "'", "''") & "'"
		End If

		Return result
	End Function
	Public Shared Function WriteTime(ByVal value As DateTime) As String
		Dim result As String
		If value = Nothing Then
			result = "null"
		Else
			' The date part is fixed to 1753-01-01, which ReadDateTime maps back to year 1.
			result = "convert(datetime, '1753-01-01 " & value.ToString("HH:mm:ss") & "', 120)"
		End If
		Return result
	End Function

End Class
