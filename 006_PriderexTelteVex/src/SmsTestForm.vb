' A Windows form that logs in when it loads and, only if the login key comes back above zero,
' counts down once per second before starting an SmsWatcher that writes to the autostart label and
' the log box. Every restart path calls OnStop before OnStart: OnStop stops the watcher and timer
' and resets the buttons, and OnStart creates a new watcher. The test button reads the waiting
' list in test mode and logs each appointment row. Closing the form stops everything and logs out,
' but only when a key was obtained.
Partial Public Class SmsTestForm

    ''' <summary>
    ''' Seconds left before the automatic start; the default of 10 is replaced by the settings value
    ''' after a successful login.
    ''' </summary>
    Private AutoStart As Integer = 10
    Private WaitTimer As Timers.Timer
    Private Watcher As SmsWatcher
    ''' <summary>
    ''' Starts at 0; only a value above zero arms the countdown in OnLoad and triggers Logout on
    ''' close.
    ''' </summary>
    Private LoginKey As Integer = 0
    Private LoginTime As Date
    Private Password As String = "SMS"
    Private UserName As String = "SMS"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Sub OnStart()
        txtLog.Text = "Starte Schnittstelle..."
        btnStart.Enabled = False
        btnTest.Enabled = False
        txtLog.Text += "OK." + vbNewLine + vbNewLine
        Watcher = New SmsWatcher
        btnStop.Enabled = True
        Watcher.Start(lblAutostart, txtLog)
    End Sub

    Protected Sub OnStop()
        If Watcher IsNot Nothing Then Watcher.Stop()
        txtLog.Text = ""
        lblAutostart.Text = ""
        btnStop.Enabled = False
        If WaitTimer IsNot Nothing Then
            WaitTimer.Stop()
            WaitTimer = Nothing
        End If
        btnStart.Enabled = True
        btnTest.Enabled = True
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        SmsWatcher.Login(UserName, Password, LoginKey, LoginTime)
        If LoginKey > 0 Then
            AutoStart = SmsWatcher.Settings.Autostart
            WaitTimer = New Timers.Timer(1000)
            ' Raises Elapsed on the form's UI thread, so the handler can update the label and call
            ' OnStart directly.
            WaitTimer.SynchronizingObject = Me
            AddHandler WaitTimer.Elapsed, AddressOf WaitTimer_Elapsed
            WaitTimer.Start()
        End If
    End Sub

    Private Sub WaitTimer_Elapsed(obj As Object, e As Timers.ElapsedEventArgs)
        ' With AutoStart 3, the ticks show 2, 1 and 0, and the fourth tick restarts the interface.
        If AutoStart > 0 Then
            AutoStart -= 1
            lblAutostart.Text = "Automatischer Start in " + AutoStart.ToString + " Sekunden..."
        Else
            ' OnStop stops the timer and sets it to Nothing, so the automatic start happens only
            ' once.
            OnStop()
            OnStart()
        End If
    End Sub

    Private Sub txtLog_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLog.TextChanged
        ' Moves the caret to the end after each change so the log scrolls to its newest line.
        txtLog.SelectionStart = txtLog.Text.Length
        txtLog.ScrollToCaret()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        OnStop()
        If LoginKey > 0 Then
            SmsWatcher.Logout(LoginKey)
        End If
        Me.Close()
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        OnStop()
        OnStart()
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        OnStop()
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim r As New SmsWartelisteReader(UserName, LoginTime)
        txtLog.Text = "Verbinde..."
        If r.Open Then
            txtLog.Text += "OK." + vbNewLine + vbNewLine
        Else
            txtLog.Text += "Fehler: " + r.LastError + "."
            Exit Sub
        End If
        ' Test mode is switched on only after Open succeeds and is switched off again after Close.
        r.TestFlag = True
        While r.Read
            ' Rows whose TerminId is zero or negative are skipped and do not appear in the log.
            If r.TerminId > 0 Then
                txtLog.Text += r.TerminId.ToString + ", " + r.PatientId.ToString + ", " + r.Mobil + vbNewLine
            End If
        End While
        r.Close()
        r.TestFlag = False
    End Sub

    Private Sub btnTestST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtLog.Text = "TelteVex verbinden..."
        txtLog.Text += "OK." + vbNewLine + vbNewLine
        ' Calls the stored procedure with the user name and login time, then lists each patient's
        ' DisplayMember.
        Dim c As New Common.DbCommand(CommandType.StoredProcedure, "PRC_FILL_PATIENT")
        c.HasResult = False
        Dim par As Common.DbParameter
        par = New Common.DbParameter("@ben_kurz", GetType(String))
        par.Value = UserName
        c.Parameters.Add(par)
        par = New Common.DbParameter("@anm_zeit", GetType(Date))
        par.ValueObject = LoginTime
        c.Parameters.Add(par)
        c.Parameters.Add(New Common.DbParameter("@deleted", False))
        c.Parameters.Add(New Common.DbParameter("@unique", True))
        c.TableName = "ST_PATIENT"
        c.PrimaryKey = "PAT_ID"
        Dim ds As New Common.DbDataSet
        c.Fill(ds.DataSet)
        ' Rows are listed only when the command reports no errors and a row collection exists.
        If Not c.HasErrors AndAlso ds.Rows IsNot Nothing Then
            For Each row As DataRow In ds.Rows
                txtLog.Text += Common.DataConvert.ReadString(row("DisplayMember")) + vbNewLine
            Next
        End If
    End Sub

End Class
