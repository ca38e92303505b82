' Exposes mail delivery settings read from the "Mail" settings group and looks up a patient's
' e-mail address for an appointment. Each property reads through a new DbSetting on every access
' and keeps no value between calls.
Imports Priderex.Common
Imports System.Net

Public Class DbMailSetting
    Public Shared ReadOnly Property Bcc() As String
        Get
            Return GetDbValue("BCC")
        End Get
    End Property

    Public Shared ReadOnly Property Cc() As String
        Get
            Return GetDbValue("CC")
        End Get
    End Property

    Public Shared ReadOnly Property From() As String
        Get
            Return GetDbValue("From")
        End Get
    End Property

    Public Shared ReadOnly Property Server() As String
        Get
            Return GetDbValue("SMTP-Server")
        End Get
    End Property

    Public Shared ReadOnly Property Port() As Integer
        Get
            Dim str As String = GetDbValue("Port")
            ' An empty or non-numeric value falls back to port 25, while "587" parses to 587.
            If Not IsNumeric(str) Then
                Return 25
            Else
                Return Integer.Parse(str)
            End If
        End Get
    End Property

    Public Shared ReadOnly Property SSL() As Boolean
        Get
            Dim result As Boolean
            ' A value Boolean.TryParse cannot read, such as "yes" or an empty string, leaves
            ' result False.
            Boolean.TryParse(GetDbValue("SSL"), result)
            If result Then
                ' Reading this property while SSL is enabled sets the process-wide protocol to TLS
                ' 1.2 alone, which affects every later connection made through
                ' ServicePointManager.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            End If

            Return result
        End Get
    End Property

    Public Shared ReadOnly Property Benutzer() As String
        Get
            Return GetDbValue("Benutzer")
        End Get
    End Property

    Public Shared ReadOnly Property Passwort() As String
        Get
            Return GetDbValue("Passwort")
        End Get
    End Property

    Public Shared ReadOnly Property Stencil() As String
        Get
            Return GetDbValue("Stencil")
        End Get
    End Property

    Public Shared ReadOnly Property Subject() As String
        Get
            Return GetDbValue("Subject")
        End Get
    End Property

    Public Shared ReadOnly Property Template() As String
        Get
            Return GetDbValue("Template")
        End Get
    End Property

    Private Shared Function GetDbValue(ByVal aus_name As String) As String
        Dim DbSetting As New DbSetting With {.Group = "Mail", .SettingName = aus_name}
        Return DbSetting.GetString
    End Function

    Public Shared Function GetPatientMailFromAppointment(ByVal id As Integer) As String
        Dim cmd As New DbCommand, m As String = ""
        cmd.CommandType = CommandType.Text
        cmd.CommandTimeout = 0
        ' Joins address, patient link, patient and appointment. The id is an Integer formatted
        ' with ToString, so only digits and a sign reach the query text.
        cmd.CommandText = "select ADR_EMAIL from ST_ADRESSE left join ST_PATIENT_ADRESSE on ADR_ID = PAD_ADR_ID left join ST_PATIENT on PAD_PAT_ID = PAT_ID left join ST_TERMIN on PAT_ID = TER_PAT_ID where TER_ID = " & id.ToString
        Try
            ' Any exception, such as calling ToString on a missing result, is swallowed and the
            ' empty string is returned.
            m = cmd.ExecuteScalar.ToString
        Catch
        End Try
        Return m
    End Function

End Class
