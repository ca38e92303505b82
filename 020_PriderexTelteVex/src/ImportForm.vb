''' <summary>
''' Routes the overridden info color, info text and status text properties to two labels, so callers
''' can post progress messages without touching the controls.
''' </summary>
Public Class ImportForm

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " FormBase "

    Public Overrides Property InfoColor() As System.Drawing.Color
        Get
            Return lblInfo.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            lblInfo.ForeColor = value
        End Set
    End Property
    Public Overrides Property InfoText() As String
        Get
            Return lblInfo.Text
        End Get
        Set(ByVal Value As String)
            lblInfo.Text = Value
            ' Repainting and then pumping queued messages makes the new text appear at once, even
            ' while the caller keeps the UI thread busy; DoEvents may also run other pending event
            ' handlers.
            Me.Refresh()
            Application.DoEvents()
        End Set
    End Property
    Public Overrides Property StatusText() As String
        Get
            Return lblStatus.Text
        End Get
        Set(ByVal Value As String)
            lblStatus.Text = Value
            Me.Refresh()
            Application.DoEvents()
        End Set
    End Property

#End Region

End Class
