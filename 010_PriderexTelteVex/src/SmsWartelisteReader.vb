' Notifies waiting-list patients by SMS when a group appointment still has a free place. The
' inherited cursor runs the constructor's query, and Read copies the current row into the public
' fields. SendSms works on those fields, so it belongs after a Read that returned True. SendSms
' stamps the entry's send date, calls the gateway, parses the reply and stores the returned SMS
' id. RemoveFromWaitlist deletes one entry through a stored procedure.
Imports Priderex.Common
Imports System.IO
Imports System.Net

Public Class SmsWartelisteReader
    Inherits SmsReader
    Public TerminId As Integer
    Public PatientId As Integer
    Public Mobil As String
    Public Gruppe As String
    Public Beginn As DateTime

    Public Sub New(userName As String, loginTime As DateTime)
        ' Selects entries with TER_FOLGE 1 and no send date yet, in groups flagged for waiting
        ' lists whose member count is still below TER_GRU_MAXIMUM. Once SendSms stamps
        ' TER_SMSDATUM, the entry no longer matches.
        MyBase.New(userName, loginTime, "SELECT DISTINCT tg.TER_ID, tw.TER_PAT_ID, tw.TER_MOBIL, g.GRU_NAME, tg.TER_BEGINN " &
                                        "FROM ST_TERMIN_GRUPPE tg " &
                                        "INNER JOIN ST_TERMIN_WARTELISTE tw ON tg.TER_ID = tw.TER_ID " &
                                        "INNER JOIN ST_TERMIN t ON tg.TER_ID = t.TER_ID " &
                                        "INNER JOIN ST_GRUPPE g ON tg.TER_GRU_ID = g.GRU_ID " &
                                        "WHERE g.GRU_WARTELISTE > 0 AND tw.TER_FOLGE = 1 AND tw.TER_SMSDATUM IS null AND " &
                                        "      (SELECT COUNT(*) FROM ST_TERMIN_GRUPPE tg2 WHERE tg.TER_ID = tg2.TER_ID) < t.TER_GRU_MAXIMUM")
    End Sub

    Public Overloads Shared Function RemoveFromWaitlist(userName As String, loginTime As DateTime, terminId As Integer, patientId As Integer) As Boolean
        Dim command As New DbCommand(CommandType.StoredProcedure, "PRC_DELETE_TERMIN_WARTELISTE")
        command.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), userName))
        command.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime), loginTime))
        command.Parameters.Add(New DbParameter("@ter_id", GetType(Integer), terminId))
        command.Parameters.Add(New DbParameter("@pat_id", GetType(Integer), patientId))
        Try
            command.Execute()
        Catch exc As Exception
        End Try
        ' Success is judged by HasErrors, whether or not Execute threw.
        Return Not command.HasErrors
    End Function

    Public Overrides Function Open() As Boolean
        Return MyBase.Open()
    End Function

    Public Overrides Function Read() As Boolean
        If Not MyBase.Read() Then Return False
        TerminId = DataConvert.ReadInteger(Me("TER_ID"))
        PatientId = DataConvert.ReadInteger(Me("TER_PAT_ID"))
        Mobil = DataConvert.ReadString(Me("TER_MOBIL"))
        Gruppe = DataConvert.ReadString(Me("GRU_NAME"))
        Beginn = DataConvert.ReadDateTime(Me("TER_BEGINN"))
        Return True
    End Function

    Public Function SendSms() As Boolean
        ' Exactly one row must be stamped. The date is set before sending, so the entry is not
        ' selected again even if the gateway call then fails.
        If DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN_WARTELISTE SET TER_SMSDATUM = GETDATE()" &
                                     " WHERE TER_ID = " & TerminId.ToString() &
                                     " AND TER_PAT_ID = " & PatientId.ToString(), True) <> 1 Then
            Return False
        End If

        Dim url As String = SmsWatcher.Settings.Command & "?"
        Dim recipient As String = WebUtility.UrlEncode(Mobil)
        Dim message As String = SmsWatcher.Settings.Text
        message = message.Replace("%DATUM%", Beginn.ToString("dd.MM.yyyy HH:mm"))
        message = message.Replace("%GRUPPE%", """" & Gruppe & """")
        ' The text is URL-encoded; spaces become "+".
        message = WebUtility.UrlEncode(message)
        ' User, password and customer number come from connect.ini and are appended without
        ' encoding, and no sender is passed.
        url += "handynr=" & recipient &
               "&user=" & SmsWatcher.Settings.User &
               "&pwd=" & SmsWatcher.Settings.Pwd &
               "&kdnr=" & SmsWatcher.Settings.Kdnr &
               "&text=" & message &
               "&v=1"

        Dim request As WebRequest = WebRequest.Create(url)
        request.Method = "GET"
        Dim response As WebResponse
        Try
            response = request.GetResponse()
        Catch exc As WebException
            response = exc.Response
        End Try
        If response Is Nothing Then
            LastError = "Die URL konnte nicht gefunden werden."
            Return False
        End If

        Dim dataStream As StreamReader = New StreamReader(response.GetResponseStream())
        Dim text As String = dataStream.ReadToEnd()
        dataStream.Close()

        ' The reply is scanned as text. 8, 12 and 7 are the lengths of the status, statustext and
        ' smsid opening tags, so for <status>0</status> at i = 0, j is 9 and Substring(8, 1)
        ' returns 0.
        Dim i As Integer = text.IndexOf("<status>")
        If i < 0 Then
            LastError = "Unbekannter Fehler"
            Return False
        End If
        Dim j As Integer = text.IndexOf("</status>")
        ' Any status other than exactly 0 fails, with the gateway's statustext as LastError when
        ' present.
        If text.Substring(i + 8, j - i - 8) <> "0" Then
            i = text.IndexOf("<statustext>")
            If i >= 0 Then
                j = text.IndexOf("</statustext>")
                LastError = text.Substring(i + 12, j - i - 12)
            Else
                LastError = "Unbekannter Fehler"
            End If
            Return False
        End If
        i = text.IndexOf("<smsid>")
        ' A success reply without an smsid returns False and leaves LastError unchanged.
        If i < 0 Then Return False
        j = text.IndexOf("</smsid>")
        Dim smsId As String = text.Substring(i + 7, j - i - 7)

        ' Stores the gateway's SMS id for the entry; DoImport later removes entries with an SMS id
        ' once Limit hours have passed.
        Dim command As New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_TERMIN_WARTELISTE")
        command.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), UserName))
        command.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime), LoginTime))
        command.Parameters.Add(New DbParameter("@ter_id", GetType(Integer), TerminId))
        command.Parameters.Add(New DbParameter("@pat_id", GetType(Integer), PatientId))
        command.Parameters.Add(New DbParameter("@smsid", GetType(String), smsId))
        command.ShowErrors = False
        Try
            command.Execute()
        Catch exc As Exception
            LastError = command.GetLastError().Text
        End Try
        Return Not command.HasErrors
    End Function
End Class
