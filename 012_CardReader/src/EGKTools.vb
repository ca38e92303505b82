' Turns a card reply into fields of a CardReader.Card. Fill checks the status word in the last two
' bytes, getXMLDocument unzips the payload into an XmlDocument, and the root element's name
' decides which group of fields is set. getElement fetches each value by tag name under the
' document's own prefix, and getEGKDate reshapes eight-digit dates into dd.MM.yyyy. A status other
' than 9000 hex throws, and an unrecognised root element leaves the card unchanged.
Imports System.Xml
Imports System.IO
Imports System.Text
Imports ICSharpCode.SharpZipLib.GZip
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams

Friend Class EGKTools
    Public Shared Sub Fill(ByVal card As CardReader.Card, ByVal data As Byte())
        Dim errorCode As Int32 = -1
        ' Example: final bytes 90 00 give 144 * 256 + 0 = 36864, which is 9000 hex; data needs at
        ' least two bytes.
        errorCode = data(data.Length - 2) * 256 + data(data.Length - 1)
        If errorCode = &H9000 Then

            Dim input As XmlDocument = getXMLDocument(data)

            ' The root prefix, plus a colon when there is one, goes in front of the expected root
            ' names, so documents with and without a prefix both match; the comparison ignores
            ' case.
            Dim sPrefix As String = input.SelectSingleNode("/*").Prefix
            If sPrefix > "" Then sPrefix += ":"

            Dim sName As String = input.DocumentElement.Name.ToLower

            'GVD Datensatz auswerten
            If sName = (sPrefix + "uc_persoenlicheversichertendatenxml").ToLower Then
                ' An exception here is shown in a message box and swallowed, so fields already set
                ' stay set and Fill returns normally.
                Try
                    card.Vorname = getElement(input, "Vorname")
                    card.Namenszusatz = getElement(input, "Namenszusatz")
                    card.Nachname = getElement(input, "Nachname")
                    card.Geschlecht = getElement(input, "Geschlecht")
                    card.Titel = getElement(input, "Titel")
                    card.GebDatum = getEGKDate(getElement(input, "Geburtsdatum"))
                    ' When both parts are missing this still yields a single space.
                    card.Strasse = getElement(input, "Strasse") _
                        + " " _
                        + getElement(input, "Hausnummer")
                    card.PLZ = getElement(input, "Postleitzahl")
                    card.Ort = getElement(input, "Ort")
                    card.Land = getElement(input, "Wohnsitzlaendercode")
                    card.KartenTyp = CardReader.Card.CardType.EGK
                    card.VersNummer = getElement(input, "Versicherten_ID")
                    ' Codes 1 or M and 2 or W are replaced by words; any other value keeps the raw
                    ' text set above.
                    If getElement(input, "Geschlecht") = "2" Then card.Geschlecht = "weiblich"
                    If getElement(input, "Geschlecht") = "1" Then card.Geschlecht = "männlich"
                    If getElement(input, "Geschlecht") = "W" Then card.Geschlecht = "weiblich"
                    If getElement(input, "Geschlecht") = "M" Then card.Geschlecht = "männlich"

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

                'VVD Datensatz auswerten
            ElseIf sName = (sPrefix + "uc_allgemeineversicherungsdatenxml").ToLower Then
                ' Unlike the branch above, errors in this branch reach the caller.
                card.Versicherungsbeginn = getEGKDate(getElement(input, "Beginn"))
                card.Versicherungsende = getEGKDate(getElement(input, "Ende"))
                card.Kasse = getElement(input, "Name")
                card.IK = getElement(input, "Kostentraegerkennung")
                card.Status = ""
                card.StatusErgaenzung = ""
                ' Versicherungsende is either empty or dd.MM.yyyy from getEGKDate, so characters 3
                ' to 4 and 6 to 9 are month and year, giving MM/yyyy.
                If IsDate(card.Versicherungsende) Then
                    card.Gueltigkeit = card.Versicherungsende.Substring(3, 2) + "/" + card.Versicherungsende.Substring(6, 4)
                Else
                    card.Gueltigkeit = ""
                End If
                card.KartenTyp = CardReader.Card.CardType.EGK
            End If
        Else
            Throw New Exception("Fehler beim Einlesen der Kartendaten: " + errorCode.ToString)
        End If
    End Sub

    Private Shared Function getXMLDocument(ByVal data As Byte()) As XmlDocument

        Dim gzData As New MemoryStream

        ' Drops the first two and the last four bytes, the last two of which are the status word;
        ' the rest is read as a gzip stream.
        For i As Int32 = 2 To data.Length - 5
            gzData.WriteByte(data(i))
        Next
        gzData.Position = 0
        Dim gzInput As New GZipInputStream(gzData)
        Dim sbResults As New StringBuilder()
        ' Reads one byte at a time while the stream reports data available, turning each byte into
        ' one character with Chr; a read error is rethrown with the card-data message.
        While gzInput.Available > 0
            Try
                Dim b As Int32 = gzInput.ReadByte()
                If b < 0 Then Exit While
                sbResults.Append(Chr(b))
            Catch ex As Exception
                Throw New Exception("Fehler beim Einlesen der Kartendaten: " + ex.Message)
            End Try
        End While
        gzInput.Close()

        Dim doc As New XmlDocument
        ' With no resolver, external resources named in the document are not fetched while it
        ' loads.
        doc.XmlResolver = Nothing
        doc.LoadXml(sbResults.ToString)
        Return doc
    End Function

    ''' <summary>
    ''' Returns the inner text of the first element anywhere in the document whose name is the
    ''' root's prefix plus key, or an empty string when there is none.
    ''' </summary>
    Private Shared Function getElement(ByVal doc As XmlDocument, ByVal key As String) As String
        Dim nsmgr As XmlNamespaceManager = New XmlNamespaceManager(doc.NameTable)
        nsmgr.AddNamespace(doc.DocumentElement.Prefix, doc.DocumentElement.NamespaceURI)
        Dim sPrefix As String = doc.SelectSingleNode("/*").Prefix

        If sPrefix > "" Then sPrefix += ":"
        Dim nodelist As XmlNodeList = doc.GetElementsByTagName(sPrefix + key)

        If nodelist.Count = 0 Then
            Return String.Empty
        Else
            Return nodelist(0).InnerText
        End If
    End Function

    ''' <summary>
    ''' Konvertiert Datum, welches im Inputstring als 13671231 gegeben
    ''' ist, in ein VB-Datum um.
    ''' </summary>
    ''' <param name="datum">Zu konvertierendes Datum in Form 13671231</param>
    ''' <returns>Konvertiertes Datum als String.</returns>
    Private Shared Function getEGKDate(ByVal datum As String) As String
        ' Input that is not exactly eight characters leaves egkDate as Nothing, which IsDate
        ' rejects, so the result is empty; the same happens when the reshaped text is not a date
        ' for the current culture.
        Dim egkDate As String = Nothing
        If Len(datum) = 8 Then
            ' yyyyMMdd becomes dd.MM.yyyy from characters 7 to 8, 5 to 6 and 1 to 4.
            egkDate = Mid(datum, 7, 2) + "." + Mid(datum, 5, 2) + "." + Mid(datum, 1, 4)
        End If
        If IsDate(egkDate) Then
            Return egkDate
        Else
            Return String.Empty
        End If
    End Function

End Class
