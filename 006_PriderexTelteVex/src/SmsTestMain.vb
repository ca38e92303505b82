' Entry point that registers the exception logger and the UI-thread exception handler before
' creating the main form. Errors from the constructor and from the UI thread are shown in the
' shared ExceptionDialog, and any answer other than Ignore exits the process. If showing the
' dialog fails, the error is logged, a message box is shown and the process ends.
' LogExceptionHandler appends every report to error.txt.
Option Strict On

Imports Priderex.Control.ExceptionDialog
Imports System.IO
Imports System.Threading

Public Module SmsTestMain

    Public MainWindow As SmsTestForm
    Public ExceptionDialog As New Priderex.Control.ExceptionDialog

    <STAThread()>
    Friend Sub Main()

        AddHandler ExceptionDialog.LogException, AddressOf LogExceptionHandler
        AddHandler Application.ThreadException, AddressOf GlobalExceptionHandler

        Try
            MainWindow = New SmsTestForm
        Catch ex As Exception
            ExceptionDialog.Exception = ex
            ' After Ignore, MainWindow stays Nothing, so the check below skips Application.Run and
            ' Main returns.
            If ExceptionDialog.ShowDialog <> System.Windows.Forms.DialogResult.Ignore Then
                Application.Exit()
                End
            End If
        End Try

        If MainWindow IsNot Nothing Then
            Application.Run(MainWindow)
        End If

    End Sub

    Private Sub GlobalExceptionHandler(sender As Object, e As ThreadExceptionEventArgs)
        Try
            ExceptionDialog.Exception = e.Exception
            If ExceptionDialog.ShowDialog <> System.Windows.Forms.DialogResult.Ignore Then
                Application.Exit()
                End
            End If
        Catch
            ' Reached when the dialog itself throws. The error is logged and shown in a plain
            ' message box, and the process always ends.
            LogExceptionHandler(e.Exception.Message, e.Exception.ToString)
            MsgBox("In der Anwendung ist ein Fehler aufgetreten: " + vbNewLine _
                   + vbNewLine _
                   + e.Exception.Message _
                   + vbNewLine _
                   + vbNewLine _
                   + "Die Anwendung wird jetzt beendet.",
                   CType((vbOKOnly + vbInformation), MsgBoxStyle),
                   "Fehler in " + Application.ProductName)
            End
        End Try
    End Sub

    Private Sub LogExceptionHandler(ByVal message As String, ByVal exception As String)
        ' Opens the file in append mode with a relative path, so error.txt is created in the
        ' current working directory. Write errors are swallowed so that logging never throws
        ' inside the exception handlers.
        Try
            ' Log exception to file
            Dim writer As New StreamWriter("error.txt", True)
            writer.WriteLine()
            writer.WriteLine("Error: " + Now.ToString)
            writer.WriteLine("Message: " + message)
            writer.WriteLine("Exception: " + exception)
            writer.WriteLine()
            writer.Close()
        Catch
        End Try
    End Sub

End Module
