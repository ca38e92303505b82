''' <summary> Öffnet den Dialog zum Kopieren des Support-Links. </summary>
Public Class SupportLinkDialog
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    Private Sub BtnCopyLink_Click(sender As Object, e As EventArgs) Handles btnCopyLink.Click
        ' This address must match the one shown in Label1; the two are kept separately.
        Clipboard.SetText("https://support.praxis-hilfe.example/")
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
