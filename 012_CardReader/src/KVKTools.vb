Imports System.Text

''' <summary>
''' Fills a Card from the read reply of a KVK: a template (tag &H60) of one-byte tags and lengths,
''' the text in the German 7-bit code (DIN 66003), then the status word.
''' </summary>
Friend Class KVKTools
    Public Shared Sub Fill(ByVal card As CardReader.Card, ByVal data As Byte())
        ' The status word comes from the last two bytes. &H6282, which ISO 7816-4 uses to warn
        ' that the file ended before the requested length, is accepted along with &H9000.
        Dim errorCode As Int32 = data(data.Length - 2) * 256 + data(data.Length - 1)
        If errorCode <> &H9000 AndAlso errorCode <> &H6282 Then
            Throw New Exception("Fehler beim Einlesen der Kartendaten: " + errorCode.ToString)
        End If

        ' Data starts two bytes past the template tag, after its length byte. If &H60 is absent,
        ' IndexOf gives -1, so pos is 1 and the check below throws.
        Dim pos As Int32 = Array.IndexOf(data, CByte(&H60)) + 2
        If pos < 2 Then Throw New Exception("Die Karte enthält keine Versichertendaten.")
        ' Each field needs a tag and a length byte before the two status bytes.
        Do While pos + 1 < data.Length - 2
            Dim tag As Byte = data(pos)
            Dim len As Int32 = data(pos + 1)
            ' The length is cut to the bytes left before the status word.
            Dim value As String = Encoding.ASCII.GetString(data, pos + 2, Math.Min(len, data.Length - 2 - pos - 2))
            ' For example, "M}ller" becomes "Müller" and "J~rg" becomes "Jßrg".
            value = value.Replace("[", "Ä").Replace("\", "Ö").Replace("]", "Ü").Replace("{", "ä").Replace("|", "ö").Replace("}", "ü").Replace("~", "ß")
            Select Case tag
                Case &H80 : card.Kasse = value
                Case &H81 : card.IK = value
                Case &H82 : card.VersNummer = value
                Case &H83 : card.Status = value
                Case &H90 : card.StatusErgaenzung = value
                Case &H84 : card.Titel = value
                Case &H85 : card.Vorname = value
                Case &H86 : card.Namenszusatz = value
                Case &H87 : card.Nachname = value
                ' "01021950" becomes "01.02.1950"; a value of any other length leaves GebDatum
                ' unchanged.
                Case &H88 : If value.Length = 8 Then card.GebDatum = value.Substring(0, 2) + "." + value.Substring(2, 2) + "." + value.Substring(4, 4)
                Case &H89 : card.Strasse = value
                Case &H8A : card.Land = value
                Case &H8B : card.PLZ = value
                Case &H8C : card.Ort = value
                ' Month and two-digit year; for example, "1299" becomes "12/2099".
                Case &H8D : If value.Length = 4 Then card.Gueltigkeit = value.Substring(0, 2) + "/20" + value.Substring(2, 2)
            End Select
            pos += 2 + len
        Loop
        card.KartenTyp = CardReader.Card.CardType.KVK
    End Sub
End Class
