''' <summary>
''' Startup splash window that picks a logo by the hour and shows info and status text that callers
''' set while they work. Its cancel button only sets ShouldCancel, which the caller must poll.
''' Setting either text repaints the window and pumps messages at once, so updates appear even
''' during blocking work.
''' </summary>
Public Class SplashForm
    Inherits Control.FormBase

    Public Sub New()

        Me.InitializeComponent()

        Dim Stunden = Now.TimeOfDay.Hours
        ' Hours 22 through 4 match no branch, so picLogo keeps whatever image it already has.
        If Stunden >= 5 AndAlso Stunden < 10 Then
            picLogo.Image = My.Resources.Startscreen_Morgen
        ElseIf Stunden >= 10 AndAlso Stunden < 18 Then
            picLogo.Image = My.Resources.Startscreen_Tag
        ElseIf Stunden >= 18 AndAlso Stunden < 22 Then
            picLogo.Image = My.Resources.Startscreen_Abend
        End If

    End Sub

    Public Property CancelVisible As Boolean
        Get
            Return btnCancel.Visible
        End Get
        Set(value As Boolean)
            btnCancel.Visible = value
        End Set
    End Property

    Public Overrides Property InfoColor As Color
        Get
            Return Me.lblInfo.ForeColor
        End Get
        Set(value As Color)
            Me.lblInfo.ForeColor = value
        End Set
    End Property

    Public Overrides Property InfoText As String
        Get
            Return Me.lblInfo.Text
        End Get
        Set(value As String)
            Me.lblInfo.Text = value
            ' Refresh and DoEvents let the new text paint, and a cancel click be handled, while
            ' the caller's long work holds the UI thread.
            Me.Refresh()
            Me.Activate()
            Me.BringToFront()
            Application.DoEvents()
        End Set
    End Property

    Public Property ShouldCancel As Boolean = False

    Public Overrides Property StatusText As String
        Get
            Return Me.lblStatus.Text
        End Get
        Set(value As String)
            Me.lblStatus.Text = value
            Me.Refresh()
            Me.Activate()
            Me.BringToFront()
            Application.DoEvents()
        End Set
    End Property

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.ShouldCancel = True
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Dim str As String = Application.ProductVersion
        Dim pos As Integer = str.LastIndexOf(".")
        If pos >= 0 Then str = str.Substring(0, pos)
        pos = str.LastIndexOf(".")
        If pos >= 0 Then str = str.Substring(0, pos)
        Me.lblVersion.Text = "Version: " & str
    End Sub

End Class
