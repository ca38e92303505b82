' Runs a periodic person import. OnStart logs in through a stored procedure, creates a person
' reader and logs in the XmlInterface. It then runs one pass right away and starts a timer that
' repeats ImportHandler every TimerInterval seconds. Each tick refreshes the status control and
' calls Import, which uses a flag set under a lock so that a tick arriving during a running pass
' does nothing. DoImport walks the reader rows and logs each inserted name, and it closes the
' reader even on error, which also saves the validity dates.
Imports System.Timers
Imports Priderex.Common
Imports Priderex.TelteVex.Database

Public Class ATPImport

	Public Shared Settings As New ATPSettings

	Private ActiveFlag As Boolean
	Private ReadOnly ActiveLock As New Object
	Private PersonReader As ATPPersonReader = Nothing
	Private ImportTimer As Timers.Timer
	Private Log As Windows.Forms.Control = Nothing
	Private LoginKey As Integer = 0
	Private LoginTime As DateTime
	Private Status As Windows.Forms.Control = Nothing
	Private WaitTimer As Timers.Timer
	Private UserName As String = "XML"
	Private Password As String = ""

	''' <summary>
	''' loginKey is zeroed first so callers can treat 0 as failure. Errors are not shown, and
	''' loginTime is only assigned when the procedure reports no errors.
	''' </summary>
	Shared Sub Login(userName As String, password As String, ByRef loginKey As Integer, ByRef loginTime As DateTime)
		loginKey = 0
		Dim storedProc As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ANMELDUNG")
		storedProc.ShowErrors = False
		storedProc.HasResult = False
		storedProc.Parameters.Add(New DbParameter("@kurz", GetType(String), userName))
		storedProc.Parameters.Add(New DbParameter("@passwort", GetType(String), password))
		storedProc.Parameters.Add(New DbParameter("@id", GetType(Integer), ParameterDirection.Output))
		storedProc.Parameters.Add(New DbParameter("@ben_id", GetType(Integer), ParameterDirection.Output))
		storedProc.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), ParameterDirection.Output, 20))
		storedProc.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime), ParameterDirection.Output))
		storedProc.Execute()
		If Not storedProc.HasErrors Then
			loginKey = DataConvert.ReadInteger(storedProc.GetParameter("@id").ValueObject)
			loginTime = DataConvert.ReadDateTime(storedProc.GetParameter("@anm_zeit").ValueObject)
		End If
	End Sub

	Shared Sub Logout(loginKey As Integer)
		Dim storedProc As New DbCommand(CommandType.StoredProcedure, "PRC_DELETE_ANMELDUNG")
		storedProc.ShowErrors = False
		storedProc.Parameters.Add(New DbParameter("@id", GetType(Integer), loginKey))
		storedProc.Execute()
	End Sub

	''' <summary>
	''' Rows older than the stored validity come back from Read with Nachname set to Nothing, and
	''' Nothing &gt; "" is False in VB, so those rows are skipped here.
	''' </summary>
	Private Sub DoImport()
		PersonReader.Open()
		Try
		While PersonReader.Read()
			If PersonReader.Nachname > "" Then
				If ATPPersonReader.InsertFromATP(PersonReader) Then
					If Log IsNot Nothing Then ShowText(Log, PersonReader.Nachname & ", " & PersonReader.Vorname & vbNewLine, True)
				End If
			End If
		End While
		Finally
			PersonReader.Close()
		End Try
	End Sub

	''' <summary>
	''' The flag is tested and set inside the lock so that only one pass runs at a time. Without a
	''' reader, a temporary one is created for a single pass that does not use the flag and is then
	''' discarded.
	''' </summary>
	Sub Import()
		If PersonReader IsNot Nothing Then
			Dim runPass As Boolean = False
			SyncLock ActiveLock
				If (Not ActiveFlag) Then
					ActiveFlag = True
					runPass = True
				End If
			End SyncLock
			If runPass Then
				Try
					DoImport()
				Finally
					' Cleared in Finally so a failing pass does not block every later tick.
					ActiveFlag = False
				End Try
			End If
		Else
			PersonReader = New ATPPersonReader()
			XmlInterface.IniFileName = Settings.IniFileName
			XmlInterface.Login(UserName)
			DoImport()
			PersonReader = Nothing
		End If
	End Sub

	' Elapsed runs on a pool thread, so the text is set on the control's own thread.
	Private Shared Sub ShowText(control As Windows.Forms.Control, text As String, append As Boolean)
		If control.InvokeRequired Then
			control.BeginInvoke(New Windows.Forms.MethodInvoker(Sub() ShowText(control, text, append)))
		ElseIf append Then
			control.Text += text
		Else
			control.Text = text
		End If
	End Sub

	Private Sub ImportHandler(ByVal obj As Object, e As Timers.ElapsedEventArgs)
		If Status IsNot Nothing Then
			Dim statusText As String = "Schnittstelle aktiv"
			If e IsNot Nothing Then
				' Adds between one and three dots, so the text cycles each second. For example, at
				' second 7 the value 7 Mod 3 = 1 gives two dots.
				For i As Integer = 0 To e.SignalTime.Second Mod 3
					statusText += "."
				Next
			End If
			ShowText(Status, statusText, False)
		End If
		Import()
	End Sub

	Protected Sub OnStart()
		ActiveFlag = False
		Login(UserName, Password, LoginKey, LoginTime)
		' A key of 0 means the login failed, so the timer is never started.
		If LoginKey = 0 Then Throw New Exception("Login failed")
		PersonReader = New ATPPersonReader()
		XmlInterface.IniFileName = Settings.IniFileName
		XmlInterface.Login(UserName)
		' Runs the first pass on the calling thread. e is Nothing, so the status text shows no
		' dots.
		ImportHandler(Nothing, Nothing)
		' The setting is in seconds, so the default of 30 gives a 30000 ms interval.
		ImportTimer = New Timers.Timer(1000 * Settings.TimerInterval)
		AddHandler ImportTimer.Elapsed, AddressOf ImportHandler
		ImportTimer.Start()
	End Sub

	Protected Sub OnStop()
		If ActiveFlag Then PersonReader.Close()
		If WaitTimer IsNot Nothing Then
			WaitTimer.Stop()
			WaitTimer = Nothing
		End If
		If ImportTimer IsNot Nothing Then
			ImportTimer.Stop()
			ImportTimer = Nothing
		End If
	End Sub

	''' <summary>
	''' Either control may be Nothing, in which case status or log output is skipped.
	''' </summary>
	Sub Start(Optional status As Windows.Forms.Control = Nothing, Optional log As Windows.Forms.Control = Nothing)
		Me.Status = status
		Me.Log = log
		OnStart()
	End Sub

	Sub [Stop]()
		OnStop()
	End Sub

End Class
