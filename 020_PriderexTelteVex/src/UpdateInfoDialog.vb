Imports Priderex.Common.OnlineUpdate
Imports Priderex.TelteVex.Database


''' <summary>
''' A dialog that offers an update in two ways: the link opens the page in DownloadLink, and the
''' download button fetches the installer from SetupUrl through the form's Updater, shows progress
''' in the bar, saves the file to the temp folder, starts it and ends the whole process. Every close
''' of the form first asks the Updater to cancel, so a running download stops and ends in the
''' cancellation branch. The window layout is stored and loaded under the form's name.
''' </summary>
Public Class UpdateInfoDialog
  Inherits Priderex.Control.FormBase

  ''' <summary>
  ''' Both URLs are set by the caller; an empty DownloadLink makes the link do nothing.
  ''' </summary>
  Property DownloadLink As String = ""
  Property SetupUrl As String = ""

  Dim _Updater As New Updater(False)

#Region "Layout"

  Public Sub New()

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

  End Sub

  Protected Overrides Function LoadLayout() As String
    Return DbLayout.LoadLayout(Me.Name)
  End Function

  Protected Overrides Sub SaveLayout(xml As String)
    DbLayout.SaveLayout(Me.Name, xml)
  End Sub

#End Region

  Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
    Cancel()
    MyBase.OnClosing(e)
  End Sub

#Region "Event-Handler"

  Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
    Me.Close()
  End Sub

  Private Sub linkUpdate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkUpdate.LinkClicked
    If Not String.IsNullOrEmpty(DownloadLink) Then
      OpenUrl(DownloadLink)
    End If
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Cancel()
  End Sub

  ''' <summary>
  ''' If the Updater's own cancel throws, the dialog is closed instead.
  ''' </summary>
  Private Sub Cancel()
    Try
      If _Updater IsNot Nothing Then
        _Updater.Cancel()
      End If
    Catch ex As Exception
      Me.Close()
    End Try
  End Sub

  Private Async Sub btnDownload_Click(sender As System.Object, e As System.EventArgs) Handles btnDownload.Click
    If String.IsNullOrEmpty(SetupUrl) Then
      Throw New ArgumentNullException("SetupUrl")
    End If
    ' During the download only Cancel stays usable.
    btnCancel.Visible = True
    btnDownload.Enabled = False
    btnOk.Visible = False
    Try
      Dim setupfile =
          Await _Updater.DownloadSetup(SetupUrl, New Progress(Of Integer)(Sub(p) progressBar.Value = p))
      setupfile.SaveTo(System.IO.Path.GetTempPath).Run()
      ' Runs only after the setup has started.
      Environment.Exit(0)
    Catch ex As OperationCanceledException
      Me.Close()
    Catch ex As TimeoutException
      MessageBox.Show("Die Verbindung wurde unterbrochen. Bitte versuchen Sie es später noch einmal.",
                      "TelteVex", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Me.Close()
    Catch ex As Exception
      MessageBox.Show("Das Update konnte nicht heruntergeladen werden: " & ex.Message,
                      "TelteVex", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Me.Close()
    End Try
  End Sub

#End Region

End Class
