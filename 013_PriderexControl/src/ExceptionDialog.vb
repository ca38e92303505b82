' Shows a caught exception to the user and lets them report it by e-mail or choose how to go on.
' The caller must set the Exception property before the form loads, because OnLoad reads the
' message and full text from it and raises LogException once with both. The Report button
' percent-encodes those details plus system info into a mailto URL and hands it to
' FormBase.OpenUrl. Continue and Terminate only set DialogResult, so the caller acts on it.
Imports System.Configuration.Assemblies

Partial Public Class ExceptionDialog
    Inherits System.Windows.Forms.Form

#Region " Public Interface "

    Public Property Exception() As System.Exception
        Get
            Return m_Exception
        End Get
        Set(ByVal Value As System.Exception)
            m_Exception = Value
        End Set
    End Property

    Public Event LogException(ByVal message As String, ByVal exception As String)

#End Region

#Region " Private Interface "

    Private m_Details As String
    Private m_Exception As System.Exception

#Region " Private Utils "

    ''' <summary>
    ''' System info is appended before encoding. "%" must be replaced first, or later escapes would
    ''' be re-encoded; for example "50% ok" becomes "50%25 ok", then "50%25%20ok".
    ''' </summary>
    Private Function GetMailString(ByVal str As String) As String

        'make sure, all special characters are properly encoded
        str = str + vbCrLf + GetSysInfo()
        str = str.Replace("%", "%25")
        str = str.Replace(vbCrLf, "%0D%0A")
        str = str.Replace(" ", "%20")
        str = str.Replace("!", "%21")
        str = str.Replace("""", "%22")
        str = str.Replace("#", "%23")
        str = str.Replace("&", "%26")
        str = str.Replace("*", "%2A")
        str = str.Replace("/", "%2F")
        str = str.Replace("<", "%3C")
        str = str.Replace(">", "%3E")
        str = str.Replace("?", "%3F")
        ' Umlauts and ß each become a single-byte escape, not a multi-byte one.
        str = str.Replace("Ä", "%C4")
        str = str.Replace("Ö", "%D6")
        str = str.Replace("Ü", "%DC")
        str = str.Replace("ä", "%E4")
        str = str.Replace("ö", "%F6")
        str = str.Replace("ü", "%FC")
        str = str.Replace("ß", "%DF")

        ' Spaces in the product name are escaped for the subject, but the version is appended
        ' unescaped.
        Return "mailto:Support%20Hotline%20%3Csupport@hotline.example%3E" + "?subject=Fehler%20in%20" + _
                Application.ProductName.Replace(" ", "%20") + "%20" + _
                Application.ProductVersion + "&body=" + str

    End Function

    Private Function GetSysInfo() As String
        Dim s As String = Application.ProductName + " " + Application.ProductVersion + vbCrLf + ".NET " + System.Environment.Version.ToString() + vbCrLf + System.Environment.OSVersion.ToString()
        ' A user name is prefixed only when it is set.
        If Priderex.Common.DbConnection.UserName > "" Then s = Priderex.Common.DbConnection.UserName + " an " + s
        Return s
    End Function

#End Region

#End Region

#Region " Event Handlers "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' m_Details keeps the full ToString text (message plus stack) for the report, while the
        ' text box shows only the message.
        m_Exception = Me.Exception
        InitializeComponent()
        Me.lblCaption.Text = Application.ProductName + " hat einen Fehler verursacht."
        Me.txtFehler.Text = Exception.Message
        m_Details = Exception.ToString
        Text = "Fehler in " + Application.ProductName
        RaiseEvent LogException(Me.txtFehler.Text, m_Details)
    End Sub

    Private Sub ActivateHandler(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        'prevent auto-focusing on ContinueButton 
        btnReport.Focus()
    End Sub

    Private Sub ContinueButtonHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Me.DialogResult = DialogResult.Ignore
    End Sub

    Private Sub ReportButtonHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click
        'send mail
        Dim str As String = GetMailString(m_Details)
        ' If the full details make a URL over 2000 characters, the report falls back to just the
        ' message, which still gets system info.
        If (str.Length > 2000) Then
            str = GetMailString(Me.txtFehler.Text)
        End If

        FormBase.OpenUrl(str)
    End Sub

    Private Sub TerminateButtonHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTerminate.Click
        ' Continue returns Ignore and Terminate returns OK.
        Me.DialogResult = DialogResult.OK
    End Sub

#End Region

End Class
