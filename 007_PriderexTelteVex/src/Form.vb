' Runs a Windows Forms import tool. Main routes exceptions to a dialog and a file log, builds the
' main form and runs it. On load the form logs in and, if that succeeds, counts down the
' configured autostart seconds with a one-second timer before starting the import service. Buttons
' start and stop the service, and two test buttons list names from the S3 person reader or from a
' stored procedure. OnStop always runs before OnStart, so a running service and the countdown
' timer are torn down before a new service is created. All output goes to the shared log text box.
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports Priderex.Common
Imports Priderex.Control
Imports System.Timers

Public Module S3ReadMain
    Public MainWindow As S3ReadForm
    Public ExceptionDialog As New ExceptionDialog

    <STAThread()>
    Friend Sub Main()
        ' config.ini names no provider, and the TelteVex database is reached through SqlClient.
        DbConnection.Provider = DataProvider.SqlClient
        ' The dialog's LogException event is sent to the file logger, so errors the dialog reports
        ' are also written to disk.
        AddHandler ExceptionDialog.LogException, AddressOf LogExceptionHandler

        ' Catches exceptions that go unhandled on the Windows Forms UI thread and shows them in
        ' the same dialog.
        AddHandler Application.ThreadException, AddressOf GlobalExceptionHandler
        Try
            MainWindow = New S3ReadForm
        Catch ex As Exception
            ExceptionDialog.Exception = ex
            ' Any dialog result other than Ignore ends the process; Ignore lets startup go on to
            ' Application.Run.
            If ExceptionDialog.ShowDialog <> DialogResult.Ignore Then
                Application.Exit()
                End
            End If
        End Try
        Application.Run(MainWindow)
    End Sub

    Private Sub GlobalExceptionHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Try
            ExceptionDialog.Exception = e.Exception
            If ExceptionDialog.ShowDialog <> DialogResult.Ignore Then
                Application.Exit()
                End
            End If
        Catch
            ' If showing the dialog fails, the error is written to the file and shown in a plain
            ' message box, and then the process always ends.
            LogExceptionHandler(e.Exception.Message, e.Exception.ToString)
            MsgBox("In der Anwendung ist ein Fehler aufgetreten: " & vbCrLf & vbCrLf &
                   e.Exception.Message & vbCrLf & vbCrLf &
                   "Die Anwendung wird jetzt beendet.", MsgBoxStyle.Information, "Fehler in " & Application.ProductName)
            End
        End Try
    End Sub

    Private Sub LogExceptionHandler(ByVal message As String, ByVal exception As String)
        Try
            ' Appends to error.txt in the current working directory. Any failure while writing is
            ' swallowed, so logging never raises a second exception.
            Dim sw As StreamWriter = New StreamWriter("error.txt", True)

            sw.WriteLine()
            sw.WriteLine("Error: " & Now.ToString)
            sw.WriteLine("Message: " & message)
            sw.WriteLine("Exception: " & exception)
            sw.WriteLine()
            sw.Close()
        Catch e As Exception
        End Try
    End Sub


End Module

Public Class S3ReadForm

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub


#Region "Properties"
    ''' <summary>
    ''' Seconds left before the automatic start. It defaults to 10 and is replaced from the settings
    ''' after a successful login.
    ''' </summary>
    Private AutoStart As Integer = 10
    Private ImportService As S3Import
    ''' <summary>
    ''' Checked after each Login call: above zero is treated as logged in, and zero as failed.
    ''' </summary>
    Private LoginKey As Integer = 0
    Private LoginTime As DateTime
    Private Password As String = ""
    Private UserName As String = "XML"
    Private WaitTimer As System.Timers.Timer 'auto start
#End Region

#Region "Protected Methods"
    Protected Sub OnStart()
        txtLog.Text = "Starte Schnittstelle..."
        btnStart.Enabled = False
        btnTestS3.Enabled = False
        btnTestST.Enabled = False

        txtLog.Text &= "OK." & vbCrLf & vbCrLf
        ' A new S3Import is created on each start and given the label and log box for its output.
        ImportService = New S3Import
        btnStop.Enabled = True
        ImportService.Start(lblAutostart, txtLog)
    End Sub

    Protected Sub OnStop()
        If ImportService IsNot Nothing Then
            ImportService.Stop()
        End If
        txtLog.Text = ""
        lblAutostart.Text = ""
        btnStop.Enabled = False
        ' Stopping and dropping the timer ends any countdown, so it cannot trigger another
        ' OnStart.
        If WaitTimer IsNot Nothing Then
            WaitTimer.Stop()
            WaitTimer = Nothing
        End If
        btnStart.Enabled = True
        btnTestS3.Enabled = True
        btnTestST.Enabled = True
    End Sub
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        S3Import.Login(UserName, Password, LoginKey, LoginTime)

        If LoginKey > 0 Then
            Dim s3Reader As New S3PersonReader
            'die Einstellungen stehen nur los eingeloggtem Benutzer zur Verfügung
            AutoStart = S3Import.Settings.Autostart
            WaitTimer = New System.Timers.Timer(1000)
            ' Elapsed is raised on the form's thread, so the handler can update controls directly.
            WaitTimer.SynchronizingObject = Me
            AddHandler WaitTimer.Elapsed, AddressOf WaitTimer_Elapsed
            WaitTimer.Start()
        End If

    End Sub

    Private Sub WaitTimer_Elapsed(obj As Object, e As ElapsedEventArgs)
        ' With AutoStart 3, the first three ticks show 2, 1 and 0 seconds, and the fourth tick
        ' starts the service. A value of 0 or less starts it on the first tick.
        If AutoStart > 0 Then
            AutoStart -= 1
            lblAutostart.Text = "Automatischer Start in " & AutoStart.ToString & " Sekunden..."
        Else
            ' OnStop clears the timer, so the countdown fires only once.
            OnStop()
            OnStart()
        End If
    End Sub

#End Region

#Region "Event Handlers"
    Private Sub txtLog_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLog.TextChanged
        ' Moves the caret to the end so the newest log lines stay visible.
        txtLog.SelectionStart = txtLog.Text.Length
        txtLog.ScrollToCaret()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        OnStop()
        Close()
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        OnStop()
        OnStart()
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        OnStop()
    End Sub

    Private Sub btnTestS3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestS3.Click
        Dim s3Reader As New S3PersonReader()

        txtLog.Text = "Verbinde " + S3Import.Settings.DSN + "..."
        If s3Reader.Open Then
            txtLog.Text &= "OK." & vbCrLf & vbCrLf
        Else
            txtLog.Text &= "Fehler: " + s3Reader.LastError + "."
            Return
        End If

        ' TestFlag is set only for this read loop and is reset after the reader is closed.
        s3Reader.TestFlag = True
        While s3Reader.Read
            ' VB string comparison treats Nothing as empty, so entries with no surname are
            ' skipped.
            If s3Reader.Nachname > "" Then
                txtLog.Text &= s3Reader.Nachname & ", " & s3Reader.Vorname & vbCrLf
            End If
        End While

        s3Reader.Close()
        s3Reader.TestFlag = False
    End Sub

    Private Sub btnTestST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestST.Click
        Dim s3Reader As S3PersonReader

        txtLog.Text = "TelteVex verbinden..."
        S3Import.Login(UserName, Password, LoginKey, LoginTime)
        If LoginKey = 0 Then
            ' This exception reaches GlobalExceptionHandler through Application.ThreadException.
            Throw New Exception("Login failed")
        End If
        s3Reader = New S3PersonReader
        ' The ini file name must be set before XmlInterface.Login is called.
        XmlInterface.IniFileName = S3Import.Settings.IniFileName
        XmlInterface.Login(UserName)

        txtLog.Text &= "OK." & vbCrLf & vbCrLf

        Dim command As New DbCommand(CommandType.StoredProcedure, "PRC_FILL_PATIENT")

        command.HasResult = False
        ' The user name and login time from XmlInterface are passed to the procedure together with
        ' the deleted and unique flags.
        Dim pt As New DbParameter("@ben_kurz", GetType(String))
        pt.Value = XmlInterface.UserName
        command.Parameters.Add(pt)
        pt = New DbParameter("@anm_zeit", GetType(DateTime))
        pt.ValueObject = XmlInterface.LoginTime
        command.Parameters.Add(pt)
        command.Parameters.Add(New DbParameter("@deleted", False))
        command.Parameters.Add(New DbParameter("@unique", True))
        command.TableName = "ST_PATIENT"
        command.PrimaryKey = "PAT_ID"
        Dim dataset As New DbDataSet
        command.Fill(dataset.DataSet)
        ' Rows are listed only when the fill reported no errors and returned rows; otherwise the
        ' log ends at "OK.".
        If command.HasErrors = False Then
            If dataset.Rows IsNot Nothing Then
                For Each row As DataRow In dataset.Rows
                    txtLog.Text &= DataConvert.ReadString(row("DisplayMember")) & vbCrLf
                Next
            End If
        End If

    End Sub

#End Region

End Class
