Imports System.Timers

''' <summary>
''' Host of the ATP import: a status window with the log that logs in, counts down [connection]
''' autostart seconds and then starts ATPImport, as S3ReadMain/S3ReadForm do for the S3 import.
''' </summary>
Public Module ATPReadMain

	''' <summary>
	''' Windows Forms needs a single-threaded apartment here; the provider is set before the form is
	''' created, so the login in OnLoad already uses it.
	''' </summary>
	<STAThread()>
	Friend Sub Main()
		' config.ini names no provider, and the TelteVex database is reached through SqlClient.
		Common.DbConnection.Provider = Common.DataProvider.SqlClient
		Application.Run(New ATPReadForm)
	End Sub

End Module

Public Class ATPReadForm
	Inherits Form

	''' <summary>
	''' All controls are built in their field initialisers and anchored so that the log grows with
	''' the window while the buttons keep to their corners.
	''' </summary>
	Friend WithEvents txtLog As New TextBox With {.Location = New Point(8, 34), .Size = New Size(326, 200), .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
	Friend WithEvents lblAutostart As New Label With {.Location = New Point(62, 12), .Size = New Size(222, 16), .Text = "Automatischer Start in 10 Sekunden..."}
	Friend WithEvents btnStart As New Button With {.Location = New Point(8, 8), .Size = New Size(48, 22), .Text = "Start!"}
	Friend WithEvents btnStop As New Button With {.Location = New Point(288, 8), .Size = New Size(46, 22), .Text = "Stopp", .Enabled = False, .Anchor = AnchorStyles.Top Or AnchorStyles.Right}
	Friend WithEvents btnClose As New Button With {.Location = New Point(274, 240), .Size = New Size(60, 22), .Text = "Beenden", .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}

	''' <summary>
	''' Seconds left in the countdown; 10 matches the label's first text until OnLoad replaces it
	''' with the configured value.
	''' </summary>
	Private AutoStart As Integer = 10
	Private ImportService As ATPImport
	''' <summary>
	''' Stays 0 while nobody is logged in; OnLoad and btnClose_Click both go by LoginKey &gt; 0.
	''' </summary>
	Private LoginKey As Integer = 0
	Private LoginTime As DateTime
	Private WaitTimer As Timers.Timer

	Public Sub New()
		MyBase.New()
		ClientSize = New Size(342, 268)
		MinimumSize = New Size(350, 302)
		StartPosition = FormStartPosition.CenterScreen
		Text = "Import ATP in TelteVex"
		Controls.AddRange({btnStop, lblAutostart, btnStart, txtLog, btnClose})
	End Sub

	Protected Sub OnStart()
		txtLog.Text = "Starte Schnittstelle..."
		btnStart.Enabled = False
		txtLog.Text &= "OK." & vbCrLf & vbCrLf
		ImportService = New ATPImport
		btnStop.Enabled = True
		' A new ATPImport is made on each start; the earlier one was already stopped, because both
		' callers run OnStop first.
		ImportService.Start(lblAutostart, txtLog)
	End Sub

	Protected Sub OnStop()
		If ImportService IsNot Nothing Then ImportService.Stop()
		txtLog.Text = ""
		lblAutostart.Text = ""
		btnStop.Enabled = False
		If WaitTimer IsNot Nothing Then
			WaitTimer.Stop()
			WaitTimer = Nothing
		End If
		btnStart.Enabled = True
	End Sub

	Protected Overrides Sub OnLoad(e As EventArgs)
		MyBase.OnLoad(e)
		' Login fills LoginKey and LoginTime; without a positive key no countdown starts and only
		' the failure is shown.
		ATPImport.Login("XML", "", LoginKey, LoginTime)
		If LoginKey > 0 Then
			AutoStart = ATPImport.Settings.Autostart
			WaitTimer = New Timers.Timer(1000)
			' With SynchronizingObject set to the form, Elapsed runs on the window's thread, so
			' the handler may set the label and start the import directly.
			WaitTimer.SynchronizingObject = Me
			AddHandler WaitTimer.Elapsed, AddressOf WaitTimer_Elapsed
			WaitTimer.Start()
		Else
			lblAutostart.Text = "Anmeldung fehlgeschlagen."
		End If
	End Sub

	Private Sub WaitTimer_Elapsed(obj As Object, e As ElapsedEventArgs)
		' With Autostart = 3, ticks one to three show 2, 1 and 0 seconds and the fourth starts the
		' import, Autostart + 1 seconds after loading; OnStop drops WaitTimer, so the start
		' happens once.
		If AutoStart > 0 Then
			AutoStart -= 1
			lblAutostart.Text = "Automatischer Start in " & AutoStart.ToString & " Sekunden..."
		Else
			OnStop()
			OnStart()
		End If
	End Sub

	''' <summary>
	''' Every write to the log, whether replaced or appended, moves the caret to the end so the
	''' newest line stays in view.
	''' </summary>
	Private Sub txtLog_TextChanged(sender As Object, e As EventArgs) Handles txtLog.TextChanged
		txtLog.SelectionStart = txtLog.Text.Length
		txtLog.ScrollToCaret()
	End Sub

	Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
		OnStop()
		If LoginKey > 0 Then ATPImport.Logout(LoginKey)
		Close()
	End Sub

	Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
		OnStop()
		OnStart()
	End Sub

	Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
		OnStop()
	End Sub

End Class
