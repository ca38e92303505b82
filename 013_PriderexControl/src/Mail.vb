' Sends an HTML mail over SMTP with System.Net.Mail. It does so either from values set on an
' instance, through SendMail, or in a single call through the shared SendSmtpMail_Shared. Both
' paths build a MailMessage whose body passes through ParseHtmlString and is sent as UTF-8 HTML.
' They then open an SmtpClient on the given server and port, with SSL as configured and network
' credentials only when a user name is given. Recipient strings go to MailAddressCollection.Add,
' so comma-separated lists are accepted. Errors raised while building or sending are not caught
' and reach the caller.
Imports System.Net.Mail
Imports Priderex.Common
Public Class Mail

    Private m_Bcc As String
    Private m_Cc As String
    Private m_From As String
    Private m_Mail As New MailMessage
    Private m_MailMode As MailMode
    Private m_Message As String
    Private m_Server As String
    Private m_Subject As String
    Private m_To As String
    ''' <summary>
    ''' Defaults to port 25 with SSL off. Benutzer and Passwort start empty, so no credentials are
    ''' attached unless Benutzer is set.
    ''' </summary>
    Private m_Port As Integer = 25
    Private m_SSL As Boolean = False
    Private m_Benutzer As String = ""
    Private m_Passwort As String = ""

    ''' <summary>
    ''' SMTP is the only mode; Normal and Email are other names for it. Mode starts at 0, which is
    ''' not SMTP, so SendMail returns False until Mode is set.
    ''' </summary>
    Public Enum MailMode
        SMTP = 2
        Normal = SMTP
        Email = SMTP
    End Enum

    Public Property Bcc() As String
        Get
            Return Me.m_Bcc
        End Get
        Set(ByVal value As String)
            Me.m_Bcc = value
        End Set
    End Property

    Public Property Cc() As String
        Get
            Return Me.m_Cc
        End Get
        Set(ByVal value As String)
            Me.m_Cc = value
        End Set
    End Property

    Public Property From() As String
        Get
            Return Me.m_From
        End Get
        Set(ByVal value As String)
            Me.m_From = value
        End Set
    End Property

    Public Property Message() As String
        Get
            Return Me.m_Message
        End Get
        Set(ByVal value As String)
            Me.m_Message = value
        End Set
    End Property

    Public Property Mode() As MailMode
        Get
            Return Me.m_MailMode
        End Get
        Set(ByVal value As MailMode)
            Me.m_MailMode = value
        End Set
    End Property

    Public Property Server() As String
        Get
            Return Me.m_Server
        End Get
        Set(ByVal value As String)
            Me.m_Server = value
        End Set
    End Property
    Public Property Port() As Integer
        Get
            Return Me.m_Port
        End Get
        Set(ByVal value As Integer)
            Me.m_Port = value
        End Set
    End Property
    Public Property SSL() As Boolean
        Get
            Return Me.m_SSL
        End Get
        Set(ByVal value As Boolean)
            Me.m_SSL = value
        End Set
    End Property
    Public Property Benutzer() As String
        Get
            Return Me.m_Benutzer
        End Get
        Set(ByVal value As String)
            Me.m_Benutzer = value
        End Set
    End Property
    Public Property Passwort() As String
        Get
            Return Me.m_Passwort
        End Get
        Set(ByVal value As String)
            Me.m_Passwort = value
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return Me.m_Subject
        End Get
        Set(ByVal value As String)
            Me.m_Subject = value
        End Set
    End Property

    Public Property [To]() As String
        Get
            Return Me.m_To
        End Get
        Set(ByVal value As String)
            Me.m_To = value
        End Set
    End Property

    ''' <summary>
    ''' Only the euro sign and ampersands with a space on each side are replaced, so entities
    ''' already present, such as &amp;nbsp;, pass unchanged. Example: "A &amp; B 5€" becomes "A
    ''' &amp;amp; B 5&amp;euro;", while "A&amp;B" stays as it is.
    ''' </summary>
    Private Shared Function ParseHtmlString(ByVal str As String) As String
        str = str.Replace("€", "&euro;")
        str = str.Replace(" & ", " &amp; ")
        Return str
    End Function

    Public Function SendMail() As Boolean
        ' Returns False without sending when To, Server or Message is empty or Nothing, or when
        ' Mode is not SMTP. True means Send returned normally; a failed send throws instead of
        ' returning False.
        If (Me.[To] > "") AndAlso (Me.Server > "") AndAlso (Me.Message > "") Then
            If (Me.Mode = MailMode.SMTP) Then
                Me.SendSmtpMail()
                Return True
            End If
        End If
        Return False
    End Function

    Private Sub SendSmtpMail()
        Using msg As New MailMessage
        With msg
            ' Comparing with String.Empty treats Nothing as empty, so unset Bcc and Cc are left
            ' out. From must hold a valid address, or MailAddress throws.
            If (Me.Bcc <> String.Empty) Then
                .Bcc.Add(Me.Bcc)
            End If
            .Body = ParseHtmlString(Message)
            .BodyEncoding = System.Text.Encoding.UTF8
            .IsBodyHtml = True
            If (Me.Cc <> String.Empty) Then
                .CC.Add(Me.Cc)
            End If
            .From = New MailAddress(Me.From)
            .Subject = Me.Subject
            .To.Add(Me.To)
        End With

        ' Both Using blocks dispose the client and the message after Send, also when Send throws.
        Using client As New SmtpClient(Me.Server, Me.Port)
        client.EnableSsl = Me.SSL
        ' Only Benutzer decides whether credentials are attached; Passwort may be empty.
        If (Me.Benutzer <> String.Empty) Then
            client.UseDefaultCredentials = True
            client.Credentials = New System.Net.NetworkCredential(Me.Benutzer, Me.Passwort)
        End If
        client.Send(msg)
        End Using
        End Using
    End Sub


    ''' <summary>
    ''' Uses the same message and client setup as the instance path but takes every value as an
    ''' argument. The cc and bcc arguments default to empty and are then left out.
    ''' </summary>
    Public Shared Function SendSmtpMail_Shared( _
ByVal from As String, _
ByVal [to] As String, _
ByVal subject As String, _
ByVal message As String, _
ByVal server As String, _
ByVal Port As Integer, _
ByVal useSSL As Boolean, _
ByVal userName As String, _
ByVal password As String, _
Optional ByVal cc As String = "", _
Optional ByVal bcc As String = "") As Boolean
        Using msg As New MailMessage()
        msg.From = New MailAddress(from)
        With msg
            .To.Add([to])
            If cc > "" Then
                .CC.Add(cc)
            End If
            If bcc > "" Then
                .Bcc.Add(bcc)
            End If
            .Subject = subject
            .Body = ParseHtmlString(message)
            .BodyEncoding = System.Text.Encoding.UTF8
            .IsBodyHtml = True
        End With
        Using client As New SmtpClient(server, Port)
        client.EnableSsl = useSSL
        If (userName <> String.Empty) Then
            client.UseDefaultCredentials = True
            client.Credentials = New System.Net.NetworkCredential(userName, password)
        End If

        ' When server, recipient or message is empty, False is returned and nothing is sent.
        ' Otherwise True is returned after a Send that did not throw.
        If (server > "") AndAlso ([to] > "") AndAlso (message > "") Then
            client.Send(msg)
        Else
            Return False
        End If
        End Using
        End Using
        Return True
    End Function
End Class
