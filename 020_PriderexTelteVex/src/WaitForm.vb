Imports DataDynamics.ActiveReports
Imports Priderex.Common

Public Class WaitForm
    Inherits System.Windows.Forms.Form

#Region " Private members "
    Private m_Processing As Boolean = False
#End Region

#Region " Construction "
    Public Sub New(ByVal command As DbCommand, ByVal text As String)
        MyBase.New()

        InitializeComponent()
        Me.Command = command
        Me.Report = Nothing
        Me.WaitText.Text = text

    End Sub

    Public Sub New(ByVal report As ActiveReport, ByVal text As String)
        MyBase.New()

        InitializeComponent()
        Me.Command = Nothing
        Me.Report = report
        Me.WaitText.Text = text

    End Sub

#End Region

#Region " Public Properties "

    Public Property CanClose As Boolean = False

    Public Property Command As DbCommand
    Public Property DataSet As DataSet

    Public Property Report As ActiveReport
    Public Property ReportException As Exception

#End Region

#Region " Event Handlers "

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Work starts on the first tick, 500 ms after loading, so the window is shown before the
        ' blocking call runs on the UI thread.
        Me.timCommand.Enabled = True
    End Sub

    ''' <summary>
    ''' Handler if timer event occurs. Avoid re-enterency in case of a slow answer,
    ''' the work is started only once.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TimerHandler(sender As Object, e As EventArgs) Handles timCommand.Tick
        'Query if there is processing already started somewhere
        If Not m_Processing Then
            ' If Command is not nothing, the user has asked for a database command that is executed
            If Command IsNot Nothing Then
                ' Set before the call, so every later tick takes the close branch instead of
                ' starting the work again.
                m_Processing = True
                DataSet = Command.Execute
                CanClose = True
            End If

            ' If Report is not nothing, the user has asked to run/load the report given by parameter report
            If Report IsNot Nothing Then
                m_Processing = True
                Try
                    ' Cleared so an exception from an earlier run cannot decide this result.
                    ReportException = Nothing
                    Report.Run()
                Catch ex As Exception
                    ReportException = ex
                End Try
                CanClose = True
            End If
        Else

            ' If processing has been done, close the form.

            If CanClose Then
                ' Each constructor leaves the other source Nothing. If its argument is Nothing, no
                ' work starts and the form never closes.
                If Command IsNot Nothing Then
                    If Not Command.HasErrors Then
                        DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        DialogResult = Windows.Forms.DialogResult.Cancel
                    End If
                ElseIf ReportException IsNot Nothing Then
                    ' The caller reads ReportException for the cause.
                    DialogResult = Windows.Forms.DialogResult.Cancel

                Else
                    DialogResult = Windows.Forms.DialogResult.OK
                End If

                Me.Close()
            End If
        End If

    End Sub

#End Region

End Class
