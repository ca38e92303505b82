' Sends appointment reminders by SMS. CheckAppointments takes the rows of PRC_FILL_SMSTERMIN and
' handles each row whose TER_SMS is 0 or 1: it either sends a message, or sets state 4 when the
' patient does not allow messages or has no valid number. Sending fills the template with the
' appointment's date and time, normalizes the patient's number, calls the configured gateway with
' a GET and writes state 2 or 3 from the XML status. m_PatientList records patients sent to
' successfully during the current pass, so each gets no further request in that pass.
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web
Imports System.Xml

Public Class SmsTerminReader

    ''' <summary>
    ''' Supplies the sender, user, password, customer number and message template for every send.
    ''' </summary>
    Private m_smsHelper As DbShortMessageSettings = New DbShortMessageSettings()
    Private m_PatientList As New List(Of Integer)()

    Public Sub New(ByVal userName As String, ByVal LoginTime As DateTime)
        DbConnection.UserName = userName
        DbConnection.LoginTime = LoginTime
    End Sub

    Public Sub CheckAppointments()

        Dim tertyp, terid, allowsms, patid, tersms As Integer
        Dim mobil As String
        Dim data As DbDataSet = GetAppointmentData()
        m_PatientList.Clear()

        For Each row As DataRow In data.Rows
            terid = DataConvert.ReadInteger(row("TER_ID"))
            tertyp = DataConvert.ReadInteger(row("TER_TYP"))
            allowsms = DataConvert.ReadInteger(row("ALLOW_SMS"))
            mobil = DataConvert.ReadString(row("MOBIL"))

            patid = DataConvert.ReadInteger(row("PAT_ID"))
            tersms = DataConvert.ReadInteger(row("TER_SMS"))

            ' Rows with any other TER_SMS value are skipped, including the states 2, 3 and 4
            ' written here.
            If tersms = 0 Or tersms = 1 Then
                ' MOBIL only decides eligibility; the number actually sent to is looked up again
                ' by GetMessageRecipient.
                If allowsms = 1 And DbShortMessageSettings.IsValid(mobil) Then

                    SendShortMessage(terid, patid)

                Else
                    ' TER_SMS auf "kein Empfänger möglich" einstellen
                    DbCommand.ExecuteNonQuery("PRC_UPDATE_SMSSTATE " & terid.ToString() & "," & patid.ToString() & ",4", True)
                End If
            End If
        Next

    End Sub

    Private Function GetAppointmentData() As DbDataSet

        Dim command As New DbCommand
        command.CommandType = System.Data.CommandType.StoredProcedure
        command.CommandText = "PRC_FILL_SMSTERMIN"

        Dim data As DbDataSet = New DbDataSet()
        command.Fill(data.DataSet)

        Return data
    End Function

    ' Hier wird die SMS verschickt
    Private Function SendShortMessage(ByVal terId As Integer, ByVal patId As Integer) As Boolean

        Dim message As String = GetMessageText(terId, patId)
        Dim sender As String = m_smsHelper.Absender
        Dim recipient As String = GetMessageRecipient(patId)
        Dim benutzer As String = m_smsHelper.Benutzer
        Dim passwort As String = m_smsHelper.Passwort
        Dim kundennummer As String = m_smsHelper.Kundennummer

        Dim tertyp As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT TER_TYP FROM ST_TERMIN WHERE TER_ID = " & terId.ToString(), True))

        Dim status As Integer = 0
        Dim smsis As Integer = 0

        ' A patient already sent a text in this pass gets no further request. status stays 0,
        ' so this appointment is still set to state 2.
        If m_PatientList.Contains(patId) = False Then

            ' Credentials, text and sender are URL-encoded with the system default code page. The
            ' recipient needs no encoding because GetMessageRecipient returns digits only.
            Dim request As WebRequest = WebRequest.Create(SmsWatcher.Settings.Command & "?" &
                                                            "handynr=" & recipient &
                                                            "&user=" & HttpUtility.UrlEncode(benutzer, Encoding.Default) &
                                                            "&pwd=" & HttpUtility.UrlEncode(passwort, Encoding.Default) &
                                                            "&kdnr=" & HttpUtility.UrlEncode(kundennummer, Encoding.Default) &
                                                            "&text=" & HttpUtility.UrlEncode(message, Encoding.Default) &
                                                            "&absender=" & HttpUtility.UrlEncode(sender, Encoding.Default) &
                                                            "&v=1")
            request.Method = "GET"
            Dim response As WebResponse
            ' On an HTTP error, the WebException still carries the response, and its body is
            ' parsed like a normal reply. Only a failure without any response reaches the throw,
            ' which ends the current CheckAppointments pass.
            Try
                response = request.GetResponse()
            Catch ex As WebException
                response = ex.Response
            End Try
            If response Is Nothing Then Throw New Exception("Die URL konnte nicht gefunden werden.")

            Dim dataStream As StreamReader = New StreamReader(response.GetResponseStream())

            Dim xmlDoc = New XmlDocument()
            ' With no resolver, Load does not fetch external DTDs or entities.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(dataStream)
            dataStream.Close()

            ' A missing or non-numeric status element leaves status at 0, which is handled like status
            ' 0 below.
            If xmlDoc.SelectSingleNode("/*/status") IsNot Nothing Then
                Integer.TryParse(xmlDoc.SelectSingleNode("/*/status").InnerText, status)
            End If
            If xmlDoc.SelectSingleNode("/*/smsis") IsNot Nothing Then
                Integer.TryParse(xmlDoc.SelectSingleNode("/*/smsis").InnerText, smsis)
            End If

            ' Only status 0 marks the patient, so after a failed reply another appointment of the
            ' same patient is still tried.
            If status = 0 Then m_PatientList.Add(patId)

        End If
        ' Status 10 writes nothing, so the appointment keeps its current state.
        Select Case status
            Case 0
                ' Let's say it worked
                DbCommand.ExecuteNonQuery("PRC_UPDATE_SMSSTATE " & terId.ToString() & "," & patId.ToString() & ",2", True)
                Exit Select
            Case 10

            Case Else
                ' OK, something is wrong - but we don't know what.
                ' Let's set TER_SMS="SMS gesendet" anyway, to make sure that it won't be send twice (maybe the SMS went out)
                DbCommand.ExecuteNonQuery("PRC_UPDATE_SMSSTATE " & terId.ToString() & "," & patId.ToString() & ",3", True)
                Exit Select
        End Select

    End Function

    ''' <summary>
    ''' Fills the {Datum} and {Uhrzeit} placeholders. Style 104 gives dd.mm.yyyy, and style 108
    ''' gives hh:mi:ss, which is cut to five characters, so 14:30:00 becomes 14:30.
    ''' </summary>
    Private Function GetMessageText(terId As Integer, patId As Integer) As String

        Dim message As String = m_smsHelper.Inhalt

        Dim stDatum As String = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT CONVERT(varchar, TER_BEGINN, 104) FROM ST_TERMIN WHERE TER_ID = " & terId.ToString(), True))
        Dim stZeit As String = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT CONVERT(varchar, TER_BEGINN, 108 ) FROM ST_TERMIN WHERE TER_ID = " & terId.ToString(), True))

        Return message.Replace("{Datum}", stDatum).
                       Replace("{Uhrzeit}", stZeit.Substring(0, 5))
    End Function

    ''' <summary>
    ''' Takes ADR_MOBIL, or ADR_TELEFON when the mobile field is empty. It removes a 0049 or +49
    ''' prefix, keeps only digits and drops leading zeros before adding 49. For example, +49 (0171)
    ''' 123-45 loses +49, keeps the digits 017112345, drops the zero and returns 4917112345.
    ''' </summary>
    Private Function GetMessageRecipient(ByVal patId As Integer) As String
        Dim num As String = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT CASE WHEN ADR_MOBIL > '' THEN ADR_MOBIL ELSE ADR_TELEFON END AS MOBIL " &
                                                                           "FROM ST_PATIENT_ADRESSE LEFT JOIN ST_ADRESSE ON PAD_ADR_ID = ADR_ID " &
                                                                           "WHERE PAD_PAT_ID = " + patId.ToString(), True))
        Dim recipient As String = ""

        If num.StartsWith("0049") Then
            num = num.Substring(4)
        End If

        If num.StartsWith("+49") Then
            num = num.Substring(3)
        End If

        For Each c As Char In num.ToCharArray()
            If c >= "0"c AndAlso c <= "9"c Then
                recipient = recipient & c
            End If
        Next

        Return ("49" + recipient.TrimStart("0"c))

    End Function

End Class
