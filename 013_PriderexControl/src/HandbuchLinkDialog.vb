''' <summary>
''' Dialog with one button that copies a fixed manual address to the clipboard and another that
''' closes the dialog.
''' </summary>
Public Class HandbuchLinkDialog

    Private Sub BtnCopyLink_Click(sender As Object, e As EventArgs) Handles btnCopyLink.Click
        Clipboard.SetText("https://handbuch.example/teltevex/")
    End Sub
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
