''' <summary>
''' Edits two stored texts, a rich-text block and a multi-line note, which the constructor loads
''' from setWerbung and setAbsage. Snapshots taken at load let OK write back only the texts that
''' changed.
''' </summary>
Public Class TerminPrint2EditDialog

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        txtWerbung.Rtf = setWerbung.GetString()
        m_SaveWerbung = txtWerbung.Rtf
        txtAbsage.Text = setAbsage.GetString()
        ' The stored note separates lines with "|". It is shown with CRLF line breaks and
        ' snapshotted after conversion, so unedited text compares equal.
        If txtAbsage.Text > "" Then
            txtAbsage.Text = txtAbsage.Text.Replace("|", vbCrLf)
        End If
        m_SaveAbsage = txtAbsage.Text
    End Sub

    Private m_SaveAbsage As String
    Private m_SaveWerbung As String

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Enter
                ' Enter counts as OK only when CanEnter allows it.
                If CanEnter(Me.Controls) Then
                    OKClickHandler(btnOK, Nothing)
                    Return True
                End If
            Case Else
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub OKClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If txtWerbung.Rtf <> m_SaveWerbung Then setWerbung.SetValue(txtWerbung.Rtf)
        If txtAbsage.Text <> m_SaveAbsage Then
            If txtAbsage.Text > "" Then
                ' Reverses the constructor's conversion, so "a" CRLF "b" is saved as "a|b".
                txtAbsage.Text = txtAbsage.Text.Replace(vbCrLf, "|")
            End If
            setAbsage.SetValue(txtAbsage.Text)
        End If

        DialogResult = DialogResult.OK
        Close()

    End Sub

End Class
