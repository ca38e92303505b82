''' <summary>
''' Progress window driven from a worker thread. ShowMessage, ShowError and CloseForm queue their
''' work on the form's UI thread with BeginInvoke and return at once. After the first error, further
''' messages are ignored and the cancel button becomes an Ok button that closes the form. Canceled
''' lets the worker poll whether the button was pressed.
''' </summary>
Friend Class frmProcess

    Private bErrorOccured As Boolean = False
    Private bCanceled As Boolean = False

    Public Sub ShowMessage(ByVal message As String)

        Dim d As New ShowMessageDelegate(AddressOf ShowMessageFunction)
        ' BeginInvoke needs the form's window handle to exist, so these calls must come after the
        ' handle is created.
        Me.BeginInvoke(d, New Object() {message, False})

    End Sub

    Public Sub ShowError(ByVal message As String)

        Dim d As New ShowMessageDelegate(AddressOf ShowMessageFunction)
        Me.BeginInvoke(d, New Object() {message, True})

    End Sub

    Public Sub CloseForm()

        Dim d As New closeFormDelegate(AddressOf formCloseFunction)
        Me.BeginInvoke(d)

    End Sub

    Public Delegate Sub ShowMessageDelegate(ByVal message As String, ByVal bError As Boolean)

    Private Sub ShowMessageFunction(ByVal message As String, ByVal bError As Boolean)

        If bErrorOccured = False Then
            Me.lbStatus.Text = message
            ' Each message moves the progress bar on by one, so its Maximum must allow for the
            ' number of messages sent.
            Me.pbStatus.Value += 1
        End If

        If bError = True Then
            bErrorOccured = True
            Me.btnCancel.Text = "Ok"
            Me.PictureBox1.Image = My.Resources._error
        End If

    End Sub

    Public Delegate Sub closeFormDelegate()

    Private Sub formCloseFunction()

        Me.Close()

    End Sub

    Public Function Canceled() As Boolean

        Return bCanceled

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Before an error the click only sets the flag, leaving the worker to notice it and close
        ' the form.
        bCanceled = True
        If bErrorOccured = True Then
            Me.Close()
        End If

    End Sub

End Class
