' Runs the SMS service on a timer. Start logs in through PRC_INSERT_ANMELDUNG and starts a
' System.Timers.Timer. Each tick refreshes an optional status control, runs the waiting-list
' import and then the appointment reminder check. The import first removes entries whose SMS is
' older than Settings.Limit hours, then sends to or removes each pending entry. ActiveFlag is
' shared by both jobs, and Stop calls the reader's Close, stops the timer and logs out.
Imports Priderex.Common
Imports System.Timers

Public Class SmsWatcher

    ''' <summary>
    ''' Constructing it reads connect.ini and sets DbCommand.DefaultConnection, so it must exist
    ''' before the first database call.
    ''' </summary>
    Public Shared Settings As New SmsSettings()

    Private ActiveFlag As Boolean
    Private WartelisteReader As SmsWartelisteReader = Nothing
    Private TerminReader As SmsTerminReader = Nothing
    Private ImportTimer As System.Timers.Timer
    Private Log As Windows.Forms.Control = Nothing
    Private LoginKey As Integer = 0
    Private LoginTime As Date
    Private Password As String = "SMS"
    Private Status As Windows.Forms.Control = Nothing
    Private UserName As String = "SMS"

    Public Shared Sub Login(userName As String, password As String, ByRef loginKey As Integer, ByRef loginTime As Date)
        ' A key of 0 signals failure, and OnStart throws in that case.
        loginKey = 0
        Dim command As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ANMELDUNG")
        command.ShowErrors = False
        command.HasResult = False
        command.Parameters.Add(New DbParameter("@kurz", GetType(String), userName))
        command.Parameters.Add(New DbParameter("@passwort", GetType(String), Global.Priderex.Common.Password.Encrypt(password)))
        command.Parameters.Add(New DbParameter("@id", GetType(Integer), ParameterDirection.Output))
        command.Parameters.Add(New DbParameter("@ben_id", GetType(Integer), ParameterDirection.Output))
        command.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), ParameterDirection.Output, 20))
        command.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime), ParameterDirection.Output))
        command.Execute()
        ' On failure, loginKey stays 0 and loginTime keeps the caller's value.
        If command.HasErrors Then Exit Sub
        loginKey = DataConvert.ReadInteger(command.GetParameter("@id").ValueObject)
        loginTime = DataConvert.ReadDateTime(command.GetParameter("@anm_zeit").ValueObject)
    End Sub

    Public Shared Sub Logout(loginKey As Integer)
        Dim command As New DbCommand(CommandType.StoredProcedure, "PRC_DELETE_ANMELDUNG")
        command.ShowErrors = False
        command.Parameters.Add(New DbParameter("@id", GetType(Integer), loginKey))
        command.Execute()
    End Sub

    Private Sub DoImport()
        ' With the default Limit of 24, the cutoff is 1440 minutes, so entries with an SMS id
        ' stamped more than a day ago are removed.
        Dim command As New DbCommand(CommandType.Text, "SELECT TER_ID, TER_PAT_ID FROM ST_TERMIN_WARTELISTE" &
                                                       " WHERE NOT (TER_SMSID IS null)" &
                                                       " AND DATEDIFF(minute, TER_SMSDATUM, getdate()) > " & (Settings.Limit * 60).ToString())
        command.ShowErrors = False
        Dim data As New DbDataSet()
        command.Fill(data.DataSet)
        If Not command.HasErrors AndAlso data.Rows IsNot Nothing Then
            For Each row As DataRow In data.Rows
                SmsWartelisteReader.RemoveFromWaitlist(UserName, LoginTime, DataConvert.ReadInteger(row("TER_ID")), DataConvert.ReadInteger(row("TER_PAT_ID")))
            Next
        End If

        WartelisteReader.Open()
        Try
            While WartelisteReader.Read()
                ' A Nothing or empty number compares as not greater than the empty string, so such
                ' entries are removed instead of messaged.
                If WartelisteReader.Mobil > "" Then
                    WartelisteReader.SendSms()
                Else
                    SmsWartelisteReader.RemoveFromWaitlist(UserName, LoginTime, WartelisteReader.TerminId, WartelisteReader.PatientId)
                End If
            End While
        Finally
            ' Close saves Settings unless the reader's TestFlag is set.
            WartelisteReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' While the service runs, the reader exists and ActiveFlag keeps a second run out. Without a
    ''' reader, a temporary one is built from the current user and login time, used once without the
    ''' flag and discarded.
    ''' </summary>
    Public Sub Import()
        If WartelisteReader IsNot Nothing Then
            If Not ActiveFlag Then
                ActiveFlag = True
                Try
                    DoImport()
                Finally
                    ActiveFlag = False
                End Try
            End If
        Else
            WartelisteReader = New SmsWartelisteReader(UserName, LoginTime)
            DoImport()
            WartelisteReader = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Checks, if there are appointment affected by an sms.
    ''' If yes, i.e. future appointment, changed date or time of day, a sms is send.
    ''' </summary>
    Private Sub CheckTerminSMS()
        If TerminReader Is Nothing Then
            TerminReader = New SmsTerminReader(UserName, LoginTime)
        End If
        ' Skips the check while the import or a previous check still holds ActiveFlag.
        If Not ActiveFlag Then
            ActiveFlag = True
            Try
                TerminReader.CheckAppointments()
            Finally
                ActiveFlag = False
            End Try
        End If
    End Sub

    Private Sub ImportHandler(obj As Object, e As ElapsedEventArgs)
        Try
            If Status IsNot Nothing Then
                Dim statusText As String = "Schnittstelle aktiv"
                If e IsNot Nothing Then
                    ' SignalTime.Second Mod 3 is 0 to 2, and the loop runs one more time than
                    ' that, giving one to three dots; at second 14 the value is 2, so three dots.
                    For i As Integer = 0 To e.SignalTime.Second Mod 3
                        statusText &= "."
                    Next
                End If
                Dim statusControl As Windows.Forms.Control = Status
                ' Elapsed fires on a thread-pool thread, so the control is updated through
                ' BeginInvoke when it belongs to another thread.
                If statusControl.InvokeRequired Then
                    statusControl.BeginInvoke(New Windows.Forms.MethodInvoker(Sub() statusControl.Text = statusText))
                Else
                    statusControl.Text = statusText
                End If
            End If
            Import()
        Catch ex As Exception
        End Try
        ' Runs even when the import threw, since it is outside the Try.
        CheckTerminSMS()
    End Sub

    Protected Sub OnStart()
        ActiveFlag = False
        Login(UserName, Password, LoginKey, LoginTime)
        If LoginKey = 0 Then
            Throw New Exception("Login failed")
        End If
        WartelisteReader = New SmsWartelisteReader(UserName, LoginTime)
        ' Interval in milliseconds; the default of 30 seconds gives 30000.
        ImportTimer = New System.Timers.Timer(1000 * Settings.TimerInterval)
        AddHandler ImportTimer.Elapsed, New ElapsedEventHandler(AddressOf ImportHandler)
        ImportTimer.Start()
    End Sub

    Protected Sub OnStop()
        ' A set ActiveFlag means a job may be running; the waiting-list reader's Close is called
        ' here, which saves Settings.
        If ActiveFlag Then
            WartelisteReader.Close()
        End If
        If ImportTimer IsNot Nothing Then
            ImportTimer.Stop()
            ImportTimer = Nothing
        End If
        If LoginKey > 0 Then
            Logout(LoginKey)
        End If
    End Sub


    Public Sub Start(Optional status As Windows.Forms.Control = Nothing, Optional log As Windows.Forms.Control = Nothing)
        Me.Status = status
        Me.Log = log
        OnStart()
    End Sub

    Public Sub [Stop]()
        OnStop()
    End Sub

End Class
