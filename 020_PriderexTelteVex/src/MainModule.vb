' Starts the desktop calendar application and holds the process-wide state it runs on. Main reads
' environment variables and command-line arguments, initializes configuration, checks for updates,
' picks the XML interface DLL, signs in through Login and verifies the license. It then prepares
' calendar, series and report data in the database, reporting progress on SplashWindow, and
' finally runs MainWindow. A CREATE argument instead builds an initial setup through
' AzureInitialize and exits. WebApiSync events from a background SyncWorker are marshalled onto
' MainWindow's thread, and unhandled errors are logged through LogExceptionHandler using the
' session values that Login stores in DbConnection.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Serilog
Imports WebApiSyncClient
Imports WebApiSyncClient.Models
Imports StarkePraxis

''' <summary>
''' Many members use MainWindow, SplashWindow or the sign-in values in DbConnection, which exist
''' only after the matching steps of Main have run.
''' </summary>
Public Module MainModule
    ''' <summary>
    ''' Verweis auf das einzelen Splash Fenster
    ''' </summary>
    Public WithEvents SplashWindow As SplashForm
    ''' <summary>
    ''' Verweis auf das Terminkalender Fenster
    ''' </summary>
    Public MainWindow As MainForm
    ''' <summary>
    ''' DataSetFactory - OBSOLET
    ''' </summary>
    Public DataSetFactory As New DataSetFactory()
    ''' <summary>
    ''' Verweis auf das XmlDll Interface
    ''' </summary>
    Public XmlDll As IXmlDll = Nothing
    ''' <summary>
    ''' Credentials für die Anmeldung an TelteVex
    ''' </summary>
    Public Credentials As New UserCredentialsModel()

    ''' <summary>
    ''' Triggerwert für Anzeigen des Konsolenfensters
    ''' </summary>
    Public IsConsoleVisible As Boolean = False

    ''' <summary>
    ''' AutomapAuftrag aus der Konfiguration gelesen!
    ''' </summary>
    Public AutomapAuftrag As Boolean = False

    ''' <summary>
    ''' Interval für WebApiSync (Kommandozeilenschalter /INTERVAL)
    ''' </summary>
    Public TestInterval As Integer

#Region "Exception Handler"
    ''' <summary>
    ''' GlobalExceptionHandler replaces this instance for each exception, so Main's closing Catch
    ''' shows whichever instance was created last. Main hooks LogExceptionHandler to the first
    ''' instance only, and the global handler hooks each new one itself.
    ''' </summary>
    Public ExceptionDialog As New ExceptionDialog()
    ''' <summary>
    ''' Starts False, so until Main reads the Global/HideError setting every unhandled exception
    ''' shows the dialog.
    ''' </summary>
    Public HideError As Boolean = False

    ''' <summary>
    ''' Globaler Unhandled Exceptions-Handler. Zeigt den ExceptionDialog an oder beendet die Anwendung. Loggt Exceptions in die ST_ERRORLOG-Tabelle.
    ''' </summary>
    Private Sub GlobalExceptionHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        ' Windows Forms calls this for exceptions thrown on the UI thread once Main has registered
        ' it on Application.ThreadException.
        Try
            ' Dialog neu initialisieren
            ExceptionDialog = New ExceptionDialog()
            ' Each exception gets a fresh dialog, so nothing from an earlier exception carries
            ' over into this one.
            ExceptionDialog.Exception = e.Exception

            ' With HideError on, exceptions whose text contains "callwindowproc" are only logged
            ' and the application keeps running; all others go to the dialog. ToLower makes the
            ' match ignore case, so a stack trace containing "CallWindowProc" matches.
            If (HideError = True) AndAlso e.Exception.ToString().ToLower().IndexOf("callwindowproc") > -1 Then
                LogExceptionHandler(e.Exception.Message, e.Exception.ToString())
            Else
                AddHandler ExceptionDialog.LogException, AddressOf LogExceptionHandler

                ' Any result other than Ignore ends the process: Application.Exit closes the
                ' windows, and End then stops execution at once.
                If ExceptionDialog.ShowDialog() <> DialogResult.Ignore Then
                    Application.Exit()
                    End
                End If
            End If

        Catch ex As Exception
            ' Reached when showing the dialog itself fails; the original error is still logged,
            ' then a plain message box is shown and the process ends.
            LogExceptionHandler(e.Exception.Message, e.Exception.ToString())

            MsgBox("In der Anwendung ist ein Fehler aufgetreten: " & vbNewLine & vbNewLine & e.Exception.Message &
                   vbNewLine & vbNewLine & "Die Anwendung wird jetzt beendet.", MsgBoxStyle.Information,
                   "Fehler in " & Application.ProductName)

            End
        End Try
    End Sub

    ''' <summary>
    ''' Loggt eine Exception in die ST_ERRORLOG-Tabelle.
    ''' </summary>
    ''' <param name="message"></param>
    ''' <param name="exception"></param>
    Private Sub LogExceptionHandler(ByVal message As String, ByVal exception As String)
        ' Every failure is swallowed, including a missing connection or stored procedure, because
        ' this runs while another error is already being handled.
        Try
            Dim cmdPr As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ERRORLOG")
            cmdPr.HasResult = False

            ' User and login time are the values Login wrote to DbConnection, which ties each log
            ' row to the current session.
            Dim param As New DbParameter("@ben_kurz", GetType(String))
            param.Value = DbConnection.UserName
            cmdPr.Parameters.Add(param)

            param = New DbParameter("@anm_zeit", GetType(Date))
            param.ValueObject = Priderex.Common.DbConnection.LoginTime
            cmdPr.Parameters.Add(param)

            param = New DbParameter("@text", GetType(String))
            param.Value = message
            cmdPr.Parameters.Add(param)

            param = New DbParameter("@exception", GetType(String))
            param.Value = exception
            ' BinaryText is set on the full exception text, the same way InsertReport passes the
            ' report text.
            param.BinaryText = True
            cmdPr.Parameters.Add(param)

            cmdPr.Execute()
        Catch

        End Try

    End Sub
#End Region

#Region "Login"


    ''' <summary>
    ''' Thrown only to end startup: Main and the CREATE path catch it and return exit code 2.
    ''' </summary>
    Private Class LoginException
        Inherits Exception

    End Class

    ''' <summary>
    ''' Anmelden in der Datenbank
    ''' </summary>
    Private Function Login() As Boolean
        ' Ends up True when a sign-in dialog was shown, or when more than one ordinary user
        ' exists. Main passes it to MainWindow.LogoutVisible.
        Dim loginDialog As Boolean = False
        Dim loginPassword As String

        Dim userDs As New DbDataSet
        ' Picks an active user whose stored password is the literal "Auto". If there are several,
        ' ordering by BEN_RECHTE descending takes the one whose rights string sorts highest.
        Dim userCmd As New DbCommand("select top 1 * from ST_BENUTZER where BEN_PASSWORT = 'Auto' and BEN_STATUS = 'A' order by BEN_RECHTE desc")
        userCmd.Fill(userDs.DataSet)
        If (Not userCmd.HasErrors) AndAlso (userDs.Rows IsNot Nothing) AndAlso (userDs.Rows.Count > 0) Then
            DbConnection.UserName = userDs.GetString("BEN_KURZ")
            DbConnection.UserRights = userDs.GetString("BEN_RECHTE")
            loginPassword = "Auto"
        Else
            ' Without such a user, the sign-in is tried as SUPER with an empty password and full
            ' rights "*". The procedure's outputs below decide whether that succeeds.
            DbConnection.UserName = "SUPER"
            DbConnection.UserRights = "*"
            loginPassword = ""
        End If

        Dim loginDs As New DbDataSet()
        ' The procedure records the session and returns its id, the user id, the short name and
        ' the login time through output parameters.
        Dim loginCmd As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ANMELDUNG")
        loginCmd.HasResult = False

        loginCmd.Parameters.Add(New DbParameter("@kurz", DbConnection.UserName))
        loginCmd.Parameters.Add(New DbParameter("@passwort", loginPassword))

        loginCmd.Parameters.Add(New DbParameter("@id", GetType(Integer), ParameterDirection.Output))
        loginCmd.Parameters.Add(New DbParameter("@ben_id", GetType(Integer), ParameterDirection.Output))
        loginCmd.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), ParameterDirection.Output, 20))
        loginCmd.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date), ParameterDirection.Output))
        loginCmd.TableName = "ST_ANMELDUNG"

        ' Errors are not shown here, because a failing sign-in leads to the dialog or to a
        ' LoginException below.
        loginCmd.ShowErrors = False
        loginDs.DataSet = loginCmd.Execute()
        If Not loginCmd.HasErrors Then
            Try
                ' If the result has no ANM_HOSTNAME row or column, the exception is ignored and
                ' HostName keeps its value.
                DbConnection.HostName = loginDs.GetString("ANM_HOSTNAME")
            Catch

            End Try
            ' These values identify the session for every later procedure call that passes
            ' @ben_kurz and @anm_zeit.
            DbConnection.LoginKey = DataConvert.ReadInteger(loginCmd.GetParameter("@id").ValueObject())
            DbConnection.UserName = loginCmd.GetParameter("@ben_kurz").Value
            DbConnection.LoginTime = DataConvert.ReadDateTime(loginCmd.GetParameter("@anm_zeit").ValueObject())

            ' A login time of Date.MinValue is treated as a rejected sign-in.
            If DbConnection.LoginTime = Date.MinValue Then
                ' In CREATE mode no dialog can be shown, so a rejected sign-in ends startup
                ' directly.
                If Not Database.AutoCreateFlag Then
                    Try
                        loginDialog = True
                        Dim dlg As New AnmeldungDialog()
                        ' Cancelling throws inside the Try, so a cancel and any error from the
                        ' dialog both reach the Catch. Both show the same message and leave
                        ' through a new LoginException.
                        If dlg.ShowDialog() <> DialogResult.OK Then
                            Throw New LoginException()
                        End If
                    Catch
                        MessageBox.Show("Ungültige Anmeldung." & vbNewLine & vbNewLine &
                                        "Die Anwendung wird jetzt beendet.", "Anmeldung", MessageBoxButtons.OK,
                                        MessageBoxIcon.Error)
                        Throw New LoginException()
                    End Try
                Else
                    Throw New LoginException()
                End If
            Else
                loginDialog = True
                Try
                    ' After an automatic sign-in, the logout option stays visible unless exactly
                    ' one active user exists apart from WEB and XML. If the query fails,
                    ' loginDialog stays True. Example: active users SUPER, WEB and XML give a
                    ' count of 1, which hides the logout option.
                    If (DataConvert.ReadInteger(DbCommand.ExecuteScalar(
                            "select count(*) from ST_BENUTZER where BEN_STATUS = 'A' and not BEN_KURZ in ('WEB', 'XML')", True)) =
                        1) Then
                        loginDialog = False
                    End If
                Catch

                End Try
            End If
        Else
            ' When the sign-in procedure itself reports errors, the same dialog-or-exit path
            ' applies as for a rejected login.
            If Not Database.AutoCreateFlag Then
                Try
                    loginDialog = True
                    Dim dlg As New AnmeldungDialog()
                    If dlg.ShowDialog() <> DialogResult.OK Then
                        Throw New LoginException()
                    End If
                Catch
                    MessageBox.Show("Ungültige Anmeldung." & vbNewLine & vbNewLine &
                                    "Die Anwendung wird jetzt beendet.", "Anmeldung", MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
                    Throw New LoginException()
                End Try
            Else
                Throw New LoginException()
            End If
        End If

        Return loginDialog
    End Function
#End Region

#Region "Kompatibilitaet"
    ''' <summary>
    ''' Reads a value from an INI-style file. Main uses it to fetch IniFileName from the connection
    ''' file into a 260-character buffer.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" _
        (ByVal lpAppName As String,
         ByVal lpKeyName As String,
         ByVal lpDefault As String,
         ByVal lpReturnedString As StringBuilder,
         ByVal nSize As Integer,
         ByVal lpFileName As String) _
        As Integer

    ''' <summary>
    ''' Declared with the ANSI entry point, so strings are passed as single-byte text.
    ''' </summary>
    Public Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" _
        (ByVal lpApplicationName As String,
         ByVal lpKeyName As String,
         ByVal lpString As String,
         ByVal lpFileName As String) _
        As Integer

    ''' <summary>
    ''' Backwardcompatibility
    ''' </summary>
    Public HelpActive As Boolean = True

#End Region

#Region "TelteVex"

    ''' <summary>
    ''' Stores one report template through PRC_INSERT_REPORT under the current session and returns
    ''' True when the command reported no errors. When reportBereich is empty, the area is derived
    ''' from the comment text; a comment not listed below keeps an empty area.
    ''' </summary>
    Private Function InsertReport(ByVal reportName As String, ByVal reportText As String, ByVal reportDate As Date,
                                  ByVal reportStatus As String, ByVal reportKommentar As String, ByVal reportBereich As String) As Boolean


        Dim cmdPr As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_REPORT")
        cmdPr.HasResult = False
        cmdPr.ShowErrors = False

        Dim param As New DbParameter("@ben_kurz", GetType(String))
        param.Value = DbConnection.UserName
        cmdPr.Parameters.Add(param)

        param = New DbParameter("@anm_zeit", GetType(Date))
        param.ValueObject = Priderex.Common.DbConnection.LoginTime
        cmdPr.Parameters.Add(param)

        cmdPr.Parameters.Add(New DbParameter("@name", reportName))

        Dim reportTextParameter As New DbParameter("@text", GetType(String))
        reportTextParameter.BinaryText = True
        reportTextParameter.Value = reportText
        cmdPr.Parameters.Add(reportTextParameter)

        cmdPr.Parameters.Add(New DbParameter("@datum", reportDate))

        If reportBereich = "" Then
            ' Matches the comment in the form LoadReports builds it: first letter upper, the rest
            ' lower. Example: "dienstplanmitpausen.rpx" gives the comment "Dienstplanmitpausen",
            ' which becomes "Dienstplan mit Pausen" in the area "Termine".
            Select Case reportKommentar
                Case "Benutzer", "Berufsgruppen", "Geräte", "Gerätegruppen", "Gruppen", "Kalender", "Kategorien",
                       "Leistungen", "Leistungsgruppen", "Mitarbeiter", "Patienten", "Qualifikationen", "Räume",
                       "Raumgruppen", "Serien", "Tarife", "Termine", "Verordnungen"

                    reportBereich = reportKommentar

                Case "Auslastunggruppen"

                    reportKommentar = "Auslastung Gruppen"
                    reportBereich = "Termine"

                Case "Dienstplanmitpausen"

                    reportKommentar = "Dienstplan mit Pausen"
                    reportBereich = "Termine"

                Case "Dienstplanmitsumme"

                    reportKommentar = "Dienstplan mit Summe"
                    reportBereich = "Termine"

                Case "Gruppenuebersicht"

                    reportKommentar = "Gruppenübersicht"
                    reportBereich = "Termine"

                Case "Terminauswertung-summen"

                    reportKommentar = "Terminauswertung Summen"
                    reportBereich = "Termine"

                Case "Dienstplan", "Fangoliste", "Gruppentermine", "Kursplan", "Stundennachweis",
                       "Teilnahmebescheinigung", "Teilnehmerliste", "Terminauswertung", "Verwaltungstermine"

                    reportBereich = "Termine"

                Case "Behandlungsnachweis"

                    reportBereich = "Terminzettel"

                Case "Checklistetherapeutenausfall"

                    reportKommentar = "Checkliste Therapeutenausfall"
                    reportBereich = "Terminzettel"

            End Select

            ' Checked after the Select, so any comment containing "Terminzettel" in any case ends
            ' in the area "Terminzettel", even if a case above chose another area.
            If reportKommentar.ToUpper().Contains("TERMINZETTEL") Then
                reportBereich = "Terminzettel"
            End If
        End If

        cmdPr.Parameters.Add(New DbParameter("@kommentar", reportKommentar))
        cmdPr.Parameters.Add(New DbParameter("@bereich", reportBereich))

        cmdPr.Parameters.Add(New DbParameter("@status", reportStatus))

        cmdPr.Execute()

        Return Not cmdPr.HasErrors
    End Function

    ''' <summary>
    ''' Loads the .rpx templates shipped beside the program into ST_REPORT. A name not yet stored is
    ''' inserted as active. A stored name is imported again only when the file is newer than the
    ''' newest stored version.
    ''' </summary>
    Private Sub LoadReports()
        Try
            ' "reports" lies in the program's folder, whatever the current directory. Any exception
            ' stops the remaining files silently, because of the outer Catch.
            For Each rptPath As String In Directory.GetFiles(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "reports"), "*.rpx")
                Dim rptName As String = ""
                ' Both slash characters are searched, so the file name is split correctly
                ' whichever separator the path uses.
                Dim pos As Integer = rptPath.LastIndexOfAny("\/".ToCharArray())
                If (pos >= 0) Then
                    rptName = rptPath.Substring(pos + 1)
                End If

                Dim cmdGet As New DbCommand(CommandType.StoredProcedure, "PRC_GET_REPORT")
                cmdGet.HasResult = False
                cmdGet.ShowErrors = False

                Dim param As New DbParameter("@ben_kurz", GetType(String))
                param.Value = DbConnection.UserName
                cmdGet.Parameters.Add(param)

                param = New DbParameter("@anm_zeit", GetType(Date))
                param.ValueObject = Priderex.Common.DbConnection.LoginTime
                cmdGet.Parameters.Add(param)

                cmdGet.Parameters.Add(New DbParameter("@name", GetType(String)))

                ' An empty name, from a path ending in a separator, is skipped.
                If (rptName > "") Then
                    Dim ds As New DbDataSet
                    cmdGet.GetParameter("@name").Value = rptName
                    cmdGet.Fill(ds.DataSet)
                    ' A lookup failure and a missing row both count as a new template, so a
                    ' database error also leads to a fresh insert with status "A" and the current
                    ' time.
                    If (cmdGet.HasErrors OrElse ds.Rows.Count = 0) Then

                        Dim sr As StreamReader = New StreamReader(rptPath)
                        Dim rptText As String = sr.ReadToEnd()
                        sr.Close()

                        Dim rptKommentar As String

                        ' The comment is the name without extension, first letter upper and the
                        ' rest lower. For "abc.rpx", pos is 3, Substring(1, 2) is "bc" and the
                        ' comment is "Abc". IndexOf is case-sensitive, so for a file named
                        ' "ABC.RPX" pos is -1 and the comment becomes "Abc.rpx".
                        pos = rptName.IndexOf(".rpx")
                        If (pos >= 0) Then
                            rptKommentar =
                                rptName.Substring(0, 1).ToUpper() & rptName.Substring(1, pos - 1).ToLower()
                        Else
                            rptKommentar = rptName.Substring(0, 1).ToUpper() & rptName.Substring(1).ToLower()
                        End If

                        If Not InsertReport(rptName, rptText, Now, "A", rptKommentar, "") Then
                            MessageBox.Show("Fehler beim Einlesen von """ & rptPath & """.",
                                            rptName & " einlesen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    ElseIf (CInt(DataConvert.ReadDateTime(
                        DbCommand.ExecuteScalar(
                            "select max(REP_DATUM) from ST_REPORT where REP_NAME = " & DataConvert.Write(rptName),
                            True)).Subtract(File.GetLastWriteTime(rptPath)).TotalMinutes()) < 0) Then

                        ' Reached when the newest stored REP_DATUM minus the file's write time is
                        ' negative in whole minutes after CInt rounding. Example: a file 2 minutes
                        ' newer gives -2 and is imported again; a file 0.4 minutes newer rounds to
                        ' 0 and is not.
                        Dim sr As StreamReader = New StreamReader(rptPath)
                        Dim rptText As String = sr.ReadToEnd()
                        sr.Close()

                        Dim rptDate As Date = File.GetLastWriteTime(rptPath)

                        ' The stored comment and area are carried over, so the new row keeps the
                        ' classification of the existing one.
                        Dim rptKommentar As String = ds.GetString("REP_KOMMENTAR")
                        Dim rptBereich As String = ds.GetString("REP_BEREICH")

                        ' Only when the stored row has version 0 and REP_KUNDE is false is that
                        ' row set to status 'I' and the file inserted as active. Otherwise the
                        ' stored row stays as it is and the file is added with status 'I'.
                        If (ds.GetInteger("REP_VERSION") = 0 AndAlso Not ds.GetBoolean("REP_KUNDE")) Then
                            DbCommand.ExecuteNonQuery(
                                "update ST_REPORT set REP_STATUS = 'I' where REP_ID = " &
                                DataConvert.Write(ds.GetInteger("REP_ID")), True)

                            InsertReport(rptName, rptText, rptDate, "A", rptKommentar, rptBereich)
                        Else
                            InsertReport(rptName, rptText, rptDate, "I", rptKommentar, rptBereich)
                        End If
                    End If
                End If
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The return value is the process exit code. It is 0 after a normal run or CREATE, and 1 after
    ''' a failed Check outside server mode. It is 2 for a rejected sign-in or a missing INI file,
    ''' and 4 when startup throws. STAThread is needed for the Windows Forms dialogs.
    ''' </summary>
    <STAThread()>
    Friend Function Main() As Integer
        Try

            Dim bAzure As Boolean

            ' Handlers are attached first, so errors in the rest of startup reach the dialog and
            ' the log.
            AddHandler ExceptionDialog.LogException, AddressOf LogExceptionHandler
            AddHandler Application.ThreadException, AddressOf GlobalExceptionHandler

            ' A missing or non-numeric variable makes Int32.Parse throw, and the empty Catch keeps
            ' the flag's previous value. "/AZURE" below can still set AzureFlag.
            Try
                'WorkaroundKonfiguration
                AzureFlag = Int32.Parse(Environment.GetEnvironmentVariable("AzureFlag"))
            Catch

            End Try
            Try
                'WorkaroundKonfiguration
                vServerFlag = Int32.Parse(Environment.GetEnvironmentVariable("StarkeServer"))
            Catch

            End Try

            Dim sArgs() As String = Environment.GetCommandLineArgs()

            Try
                ' Switches match the whole argument, ignoring case. Arguments of the form
                ' NAME=value are handled in the second part; for example "CONNECT=praxis.ini" sets
                ' ConnectionFileName. The "/INTERVAL" key keeps its slash, so it is written
                ' "/INTERVAL=5000".
                For Each s As String In sArgs
                    Dim ss As String = s.ToUpper()
                    Select Case ss
                        Case "/AZURE"
                            AzureFlag = 1
                            bAzure = True
                        Case "/CONSOLE"
                            IsConsoleVisible = True
                        Case "/TEST"
                            TestConfig = True
                        Case Else

                    End Select

                    ' An '=' at position 0 or as the last character is ignored, so "=x" and
                    ' "CONFIG=" change nothing.
                    If (s.IndexOf("=") > 0) Then
                        If (s.Length > (s.IndexOf("=") + 1)) Then
                            Dim command As String = s.Substring(0, s.IndexOf("="))
                            Dim value As String = s.Substring(s.IndexOf("=") + 1)

                            Select Case command.ToUpper()
                                Case "CONNECT"
                                    ConnectionFileName = value
                                Case "CONFIG"
                                    Config.Config.ConfigFileName = value
                                ' CREATE uses one file both as the connection file and as the
                                ' employee list for AzureInitialize, and switches startup into the
                                ' unattended setup path.
                                Case "CREATE"
                                    CreateFileName = value
                                    ConnectionFileName = value
                                    AutoCreateFlag = True
                                Case "/INTERVAL"
                                    ' TryParse failing short-circuits OrElse, so the range is
                                    ' only checked for a number.
                                    Dim interval As Integer
                                    If Not Integer.TryParse(value, interval) OrElse interval < 1000 Then
                                        MessageBox.Show(
                                            "Der Wert für /INTERVAL muss eine Zahl und mindestens 1000 sein! Interval für WebApiSync bleibt unverändert.",
                                            "WebApiSync", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Else
                                        TestInterval = interval
                                    End If
                            End Select
                        End If
                    End If
                Next

                ' In the positional form, a first argument without '=' whose extension is INI is
                ' the connection file, and a second one of the same kind is the configuration
                ' file. GetValue throws when an argument is absent; the Catch then ends argument
                ' handling quietly and keeps the flags already read in the loop.
                If (sArgs.GetValue(1).ToString.Length > 0) Then
                    If (sArgs.GetValue(1).ToString.IndexOf("=") < 0) Then
                        ' LastIndexOf(".") > 0 rejects names that start with a dot, such as
                        ' ".ini", while "praxis.ini", with its dot at 6, passes.
                        If (sArgs.GetValue(1).ToString().LastIndexOf(".") > 0) Then
                            If (sArgs.GetValue(1).ToString.Substring(
                                sArgs.GetValue(1).ToString.LastIndexOf(".") + 1).ToUpper() = "INI") Then

                                ConnectionFileName = sArgs.GetValue(1).ToString()

                                If sArgs.GetValue(2).ToString.Length > 0 Then
                                    If (sArgs.GetValue(2).ToString.IndexOf("=") < 0) Then
                                        If (sArgs.GetValue(2).ToString().LastIndexOf(".") > 0) Then
                                            If (sArgs.GetValue(2).ToString.Substring(
                                                sArgs.GetValue(2).ToString.LastIndexOf(".") + 1).ToUpper() =
                                                "INI") Then
                                                Config.Config.ConfigFileName = sArgs.GetValue(2).ToString()
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            Catch
            End Try

            XmlInterface.IsTelteVex = True
            DbCommand.LoginError = 1

            FormBase.HelpActive = True
            FormBase.HelpDefaultIndex = 1

            ' Server mode is on when either environment flag is nonzero. It also bypasses the
            ' forced-update exit and the update search below.
            FormBase.ServerMode = (AzureFlag <> 0) OrElse (vServerFlag <> 0)
            FormBase.TimerInterval = 5000

            SplashWindow = New SplashForm()
            ' In CREATE mode the splash stays hidden and Database.Splash is not set, because that
            ' path runs without user interaction.
            If (AutoCreateFlag = False) Then
                SplashWindow.Show(True)
                SplashWindow.StatusText = "Konfiguration lesen..."
            End If
            Config.Config.Initialize()
            If (AutoCreateFlag = False) Then
                SplashWindow.StatusText = "Verbindung prüfen..."
                Database.Splash = SplashWindow
            End If

            Dim FORCE_UPDATE As Boolean = False
            ' AndAlso binds tighter than OrElse, so the inner condition reads (no server flag) or
            ' DebugFlag. In server mode without DebugFlag, a failed Check does not stop startup;
            ' otherwise the update check runs with force and the process returns 1.
            If Not Check("TelteVex", "TelteVex") Then
                If (AzureFlag = 0) AndAlso (vServerFlag = 0) OrElse DebugFlag Then
                    FORCE_UPDATE = True
                    OnlineUpdateCheck(FORCE_UPDATE, TestConfig)
                    Application.Exit()
                    Return 1
                End If
            End If

            ' ConsoleFlag opens the console before WebApiSync starts and directs Serilog output to
            ' it; without that flag no logger is configured here.
            If (ConsoleFlag) Then
                IsConsoleVisible = True
                ShowConsoleWindow()

                Log.Logger = New LoggerConfiguration() _
                    .WriteTo.Console(outputTemplate:="[{Timestamp:HH:mm:ss} {Level:u3}] {Message:lj}{NewLine}{Exception}") _
                    .CreateLogger()

                Log.Information("TelteVex gestartet.")
            End If

            ' In CREATE mode the initial setup is built and the process exits; success is
            ' confirmed in a message only when /AZURE was given. A rejected sign-in inside returns
            ' 2, while other exceptions fall to the outer Catch.
            If (AutoCreateFlag = True) Then
                Try
                    AzureInitialize()
                    If bAzure Then
                        MessageBox.Show("Azure-Konfiguration erfolgreich.", "TelteVex", MessageBoxButtons.OK,
                                        MessageBoxIcon.Information)
                    End If
                    Application.Exit()
                    Return 0
                Catch ex As LoginException
                    Application.Exit()
                    Return 2
                End Try
            End If

            '####################################### starte Update Suche ####################################################
            SplashWindow.StatusText = "Suche nach Updates..."
            'Update Prüfung ob unterdrückt:
            If (AzureFlag = 0) AndAlso (vServerFlag = 0) OrElse DebugFlag Then
                ' FORCE_UPDATE is still False at this point, so the update runs only if the
                ' updater itself is enabled.
                OnlineUpdateCheck(FORCE_UPDATE, TestConfig)
            End If
            '----------------------------------------------------------------------------------------------------------------


            If (ConnectionDialog.Spxml.ToLower = "exe") Then
                ' With Spxml set to "exe", the interface runs from the program folder; any other
                ' value loads the DLL variant. The chosen XmlDll is then shared with Database and
                ' XmlInterface.
                XmlDll = XmlDllFactory.GetDll("exe", True, Application.StartupPath)
            Else
                XmlDll = XmlDllFactory.GetDll("dll", False, "")
            End If
            Database.XmlDll = XmlDll

            XmlInterface.XmlDll = XmlDll

            Dim pcIniFileName As StringBuilder = New StringBuilder(260)
            ' An empty result means the connection file names no INI file, and the interface keeps
            ' its default. A named file that does not exist stops startup with exit code 2.
            GetPrivateProfileString("Starke Praxis", "IniFileName", "", pcIniFileName, 260,
                                    Database.GetConnectionFile())
            If (pcIniFileName.ToString > "") Then
                If (File.Exists(pcIniFileName.ToString)) Then
                    XmlInterface.IniFileName = pcIniFileName.ToString
                    XmlDll.SetIniFile(pcIniFileName.ToString)
                Else
                    MessageBox.Show(
                        "Die in der Datei " & GetConnectionFile() &
                        " angegebene Ini-Datei wurde nicht gefunden (" & pcIniFileName.ToString() &
                        "). Bitte korrigieren Sie die Datei.", "TelteVex", MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                    Application.Exit()
                    Return 2
                End If

            End If


            Database.InterfaceActive = XmlInterface.Active("default")
            Database.Mandant = XmlInterface.Mandant

            ' If Database reports values other than those it was just given, XmlInterface takes
            ' Database's Mandant and logs in again with an XML key naming it.
            If (XmlInterface.Active("default") <> Database.InterfaceActive) OrElse
               (XmlInterface.Mandant <> Database.Mandant) Then

                XmlInterface.Mandant = Database.Mandant
                XmlInterface.Login("<?xml version=""1.0"" encoding=""iso8859-1""?>" & "<key mandant=" &
                                   DataConvert.Quote(XmlInterface.Mandant) & " />")
            End If

            SplashWindow.StatusText = "Konfiguration anpassen..."

            Config.Config.Localization()
            Config.Config.SQLServerConfig()

            Dim loginDialog As Boolean = False

            SplashWindow.StatusText = "Benutzer anmelden..."

            ' A rejected sign-in ends with code 2. Login has to run before any DbSetting or
            ' procedure call that passes the session user.
            Try
                loginDialog = Login()
            Catch ex As LoginException
                Application.Exit()
                Return 2
            End Try

            ' Runs after Login because the toggles are written as DbSettings.
            CheckToggles(TestConfig)

            SplashWindow.StatusText = "Lizenz prüfen..."

            ' The product code for the license check is a hash of the database connection, taken
            ' from GetAzureHash when AzureFlag is 1.
            If AzureFlag = 1 Then
                FormBase.ProductCode = DbCommand.DefaultConnection.GetAzureHash
            Else
                FormBase.ProductCode = DbCommand.DefaultConnection.GetServerHash("TelteVex")
            End If

            Dim licenseDone As Boolean = False
            ' Loops until a decision is reached. A valid license without an end date exits at
            ' once. Expiry within 30 days shows LizenzDialog; OK sets licenseDone, and the next
            ' pass re-reads the license and exits. An invalid license shows the dialog on each
            ' pass until OK yields a valid license; cancelling makes the configuration read-only.
            Do
                Database.License.Read(FormBase.LicenseKey, FormBase.LicenseCode, FormBase.CustomerCode)
                If Database.License.Verify() Then
                    If (License.Ablaufdatum = Date.MaxValue) OrElse licenseDone Then
                        Exit Do
                    Else
                        ' Whole days until expiry, as rounded by CInt. With a license code, 5 days
                        ' give "Ihre Lizenz läuft in 5 Tagen ab" and 1 day gives "1 Tag".
                        Dim dblCount As Integer = CInt(CType(Database.License.Ablaufdatum - Today.Date, TimeSpan).TotalDays)
                        If dblCount < 30 Then
                            Dim warningMessage As String

                            ' An empty LicenseCode marks a demo license, which changes the wording
                            ' of the warning.
                            If FormBase.LicenseCode > "" Then
                                warningMessage = "Ihre "
                            Else
                                warningMessage = "Die Demo-"
                            End If

                            warningMessage &= "Lizenz läuft in " & dblCount.ToString & " Tag"
                            If dblCount > 1 Then
                                warningMessage &= "en"
                            End If
                            warningMessage &= " ab. Klicken Sie auf OK, um jetzt Ihren Lizenzcode einzugeben."

                            Dim dlg As New LizenzDialog() With {
                                .WarningMessage = warningMessage,
                                .GetOnline = True
                            }
                            If dlg.ShowDialog() = DialogResult.OK Then
                                licenseDone = True
                            Else
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    End If
                Else
                    Dim dlg As New LizenzDialog() With {
                        .WarningMessage = License.ErrorText & vbNewLine & "Bitte geben Sie jetzt einen gültigen Lizenzcode ein.",
                        .GetOnline = True
                    }
                    If dlg.ShowDialog() <> DialogResult.OK Then
                        Config.Config.IsReadOnly = True
                        Exit Do
                    End If
                End If
            Loop

            DbLog.ClearSTO()
            DbLog.ClearErrorLog()
            DbLog.ClearProtokoll()

            ' Keeps the 5000 set earlier unless Global/Timer holds another value.
            FormBase.TimerInterval = New DbSetting("Global", "Timer", "5000").GetInteger()

            Dim sColors As String = New DbSetting("Global", "Colors", "").GetString()
            If (sColors > "") Then ColorDialog.SetColors(sColors)

            Dim dbSetTerminprotokoll As New DbSetting("FeatureToggle", "Terminprotokoll", "False")
            dbSetTerminprotokoll.Read()
            Database.TerminprotokollActive = dbSetTerminprotokoll.GetBoolean()

            ' Runs unless Global/Init is False or the configuration is Express. Past rows in
            ' ST_TERMIN_INIT are removed first, then PRC_INIT runs once for each active employee,
            ' room and device.
            If ((New DbSetting("Global", "Init", "True")).GetBoolean() = True) And (Config.Config.Express = False) Then

                SplashWindow.StatusText = "Kalender initialisieren..."
                SplashWindow.InfoColor = Color.Blue
                SplashWindow.InfoText = ""

                Dim dbSetHor As New DbSetting("Global", "TerminHorizont", "42")
                Dim dbSetInt As New DbSetting("Global", "TerminIntervall", "14")

                ' Keys in yyyyMMdd form sort in date order both as text and as numbers, so all
                ' earlier days fall below today's key.
                Dim cmd As New DbCommand(
                    "DELETE FROM ST_TERMIN_INIT WHERE TER_KEY < " & Today.ToString("yyyyMMdd"))
                cmd.HasResult = False
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()

                cmd = New DbCommand("PRC_INIT")
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = 0
                cmd.HasResult = False

                Dim param As New DbParameter("@ben_kurz", GetType(String))
                param.Value = DbConnection.UserName
                cmd.Parameters.Add(param)

                param = New DbParameter("@anm_zeit", GetType(Date))
                param.ValueObject = Priderex.Common.DbConnection.LoginTime
                cmd.Parameters.Add(param)

                ' One command is reused for all three loops. Each call sets one id and blanks the
                ' other two, so each call concerns a single employee, room or device. Horizont and
                ' Intervall default to 42 and 14.
                cmd.Parameters.Add(New DbParameter("@mit_id", GetType(Integer)))
                cmd.Parameters.Add(New DbParameter("@rau_id", GetType(Integer)))
                cmd.Parameters.Add(New DbParameter("@ger_id", GetType(Integer)))
                cmd.Parameters.Add(New DbParameter("@horizont", dbSetHor.GetInteger))
                cmd.Parameters.Add(New DbParameter("@intervall", dbSetInt.GetInteger))

                Dim ds As New DbDataSet
                Dim cmdDs As DbCommand

                cmdDs = New DbCommand(
                    "select MIT_ID, MIT_KURZ + ' - ' + MIT_NAME as DisplayMember from ST_MITARBEITER where MIT_STATUS = 'A'")
                cmdDs.Fill(ds.DataSet)
                If Not cmdDs.HasErrors Then
                    SplashWindow.StatusText = "Mitarbeiter initialisieren..."
                    Dim count As Integer = 0
                    For Each dr As DataRow In ds.Rows
                        count += 1
                        ' Shows position, total and the display name, for example "3 von 12"
                        ' followed by the employee's short name and name.
                        SplashWindow.InfoText =
                            count.ToString() & " von " & ds.Rows.Count.ToString() & " " &
                            DataConvert.ReadString(dr("DisplayMember"))
                        cmd.GetParameter("@mit_id").ValueObject = dr("MIT_ID")
                        cmd.GetParameter("@rau_id").Value = ""
                        cmd.GetParameter("@ger_id").Value = ""
                        cmd.Execute()
                    Next
                End If

                ds = New DbDataSet
                cmdDs = New DbCommand(
                    "select RAU_ID, RAU_KURZ + ' - ' + RAU_NAME as DisplayMember from ST_RAUM where RAU_STATUS = 'A'")
                cmdDs.Fill(ds.DataSet)
                If Not cmdDs.HasErrors Then
                    SplashWindow.StatusText = "Räume initialisieren..."
                    Dim count As Integer = 0
                    For Each dr As DataRow In ds.Rows
                        count += 1
                        SplashWindow.InfoText =
                            count.ToString() & " von " & ds.Rows.Count.ToString() & " " &
                            DataConvert.ReadString(dr("DisplayMember"))
                        cmd.GetParameter("@mit_id").Value = ""
                        cmd.GetParameter("@rau_id").ValueObject = dr("RAU_ID")
                        cmd.GetParameter("@ger_id").Value = ""
                        cmd.Execute()
                    Next
                End If

                ds = New DbDataSet
                cmdDs = New DbCommand(
                    "select GER_ID, GER_KURZ + ' - ' + GER_NAME as DisplayMember from ST_GERAET where GER_STATUS = 'A'")
                cmdDs.Fill(ds.DataSet)
                If Not cmdDs.HasErrors Then
                    SplashWindow.StatusText = "Geräte initialisieren..."
                    Dim count As Integer = 0
                    For Each dr As DataRow In ds.Rows
                        count += 1
                        SplashWindow.InfoText =
                            count.ToString() & " von " & ds.Rows.Count.ToString() & " " &
                            DataConvert.ReadString(dr("DisplayMember"))
                        cmd.GetParameter("@mit_id").Value = ""
                        cmd.GetParameter("@rau_id").Value = ""
                        cmd.GetParameter("@ger_id").ValueObject = dr("GER_ID")
                        cmd.Execute()
                    Next
                End If
            End If

            ' Ergo-Blankoleistungen aktualisieren

            Dim ErgoBlankoChecked As New DbSetting("Global", "ErgoBlankoChecked", "False")
            ' Runs on each start until PRC_CREATE_LEISTUNG_BLANKO succeeds once; only then is
            ' ErgoBlankoChecked set to True.
            If Not ErgoBlankoChecked.GetBoolean() Then
                Dim pcErgo As New DbCommand("PRC_CREATE_LEISTUNG_BLANKO")
                pcErgo.CommandType = CommandType.StoredProcedure
                pcErgo.ShowErrors = False

                pcErgo.Parameters.Add(New DbParameter("@ben_kurz", DbConnection.UserName))
                pcErgo.Parameters.Add(New DbParameter("@anmzeit", DbConnection.LoginTime))
                pcErgo.Parameters.Add(New DbParameter("@physio", False))
                pcErgo.Parameters.Add(New DbParameter("@logo", False))
                pcErgo.Parameters.Add(New DbParameter("@ergo", True))

                pcErgo.ExecuteNonQuery()
                If Not pcErgo.HasErrors Then
                    ErgoBlankoChecked.SetValue(True)
                End If
            End If

            ' Series are extended before the import and before MainWindow exists, in the
            ' foreground, with the splash's cancel button.
            SerienVerlaengern()

            ' Mandants are imported on every start. Categories, tariffs, positions, and depending
            ' on the interface also patients and orders, follow the FastLoad rule below.
            If XmlInterface.Active("default") Then
                If (Config.Config.Express = False) Or (Config.Config.Schnittstelle = True) Then
                    SplashWindow.StatusText = "Mandanten importieren..."
                    SplashWindow.InfoColor = Color.Green
                    SplashWindow.InfoText = ""

                    DbMandant.Import()

                    Dim fastLoad As DbSetting = New DbSetting("Global", "FastLoad", "True")
                    Dim lastLoad As DbSetting = New DbSetting("Global", "LastLoad", "")
                    Dim bFastLoad As Boolean = fastLoad.GetBoolean()
                    ' Nothing is Date.MinValue here, so an unreadable LastLoad counts as older
                    ' than today and triggers the import.
                    Dim dLastLoad As DateTime = Nothing

                    If bFastLoad Then
                        Try
                            dLastLoad = lastLoad.GetDateTime()
                        Catch ex As Exception
                        End Try
                    End If

                    ' With FastLoad on, the full import runs once per day. If LastLoad holds
                    ' yesterday, dLastLoad < Today, the import runs and LastLoad becomes today, so
                    ' later starts that day skip it. With FastLoad off, it runs on every start and
                    ' LastLoad is not written.
                    If (bFastLoad = False) OrElse (dLastLoad < Today) Then
                        If XmlInterface.Active("default") Then

                            SplashWindow.StatusText = Config.Config.Kategorie.P1 & " importieren..."
                            SplashWindow.InfoText = ""

                            DbKategorie.Import()

                            SplashWindow.StatusText = "Tarife importieren..."
                            SplashWindow.InfoText = ""

                            DbTarif.Import()

                            SplashWindow.StatusText = "Positionen importieren..."
                            SplashWindow.InfoText = ""

                            DbPosition.Import()

                            Dim dbSetErgoBlankoCreated As New DbSetting("Global", "ErgoBlankoCreated", "False")
                            ' While ErgoBlankoCreated is True, MapBlanko is tried after the
                            ' position import; the flag is cleared only when MapBlanko succeeds.
                            If dbSetErgoBlankoCreated.GetBoolean = True Then
                                If (DbTarifLeistung.MapBlanko() = True) Then
                                    dbSetErgoBlankoCreated.SetValue(False)
                                End If
                            End If

                            ' Patients and orders are imported only when the interface reports
                            ' synchronization for them.
                            If (XmlInterface.SyncPatient("")) Then
                                SplashWindow.StatusText = Config.Config.Patient.P1 & " importieren..."
                                SplashWindow.InfoText = ""

                                DbPatient.Import()
                            End If

                            If (XmlInterface.SyncAuftrag("")) Then
                                SplashWindow.StatusText = Config.Config.Auftrag.P1 & " importieren..."
                                SplashWindow.InfoText = ""

                                DbAuftrag.Import(False)
                            End If
                        End If

                        If (bFastLoad) Then
                            lastLoad.SetValue(Today.ToShortDateString)
                        End If
                    End If
                End If
            End If

            Database.Splash = Nothing
            If (FormBase.CustomerCode > "") Then
                SplashWindow.InfoColor = Color.Blue
                SplashWindow.InfoText = "Kunden-Nr. " & FormBase.CustomerCode
            Else
                SplashWindow.InfoColor = Color.Red
                SplashWindow.InfoText = "UNREGISTRIERT"
            End If

            'Reports bereitstellen
            SplashWindow.StatusText = "Druckvorlagen laden..."
            ' Reports are loaded after sign-in because every lookup and insert passes the session
            ' user and login time.
            LoadReports()

            ' The current HideError value is the default, so a missing setting leaves it False.
            HideError = (New DbSetting("Global", "HideError", HideError.ToString())).GetBoolean

            ' WebApiSync
            If Not Config.Config.IsReadOnly Then
                ' Skipped when the license dialog was cancelled, because that makes the
                ' configuration read-only. ShowConsoleWindow runs before InitSyncWorker, so
                ' IsConsoleVisible already has its final value when it is passed to the worker.
                Dim dbSetWebApiSync As New DbSetting("WebApiSync", "Active", "False")
                dbSetWebApiSync.Read()
                If dbSetWebApiSync.GetBoolean Then
                    Database.WebSyncActive = True

                    ShowConsoleWindow()

                    SplashWindow.StatusText = "TERMINHELD verbinden..."

                    ' check für WebApiSync
                    Dim dbSetAutomapAuftrag As New DbSetting("WebApiSync", "AutomapAuftrag", "False")
                    dbSetAutomapAuftrag.Read()
                    AutomapAuftrag = dbSetAutomapAuftrag.GetBoolean()

                    InitSyncWorker()
                    ' Runs on a thread pool thread once MainWindow is shown, because the
                    ' worker's events call into MainWindow, which is created further below.
                End If
            End If

            ' With AzureFlag 1, the Termin/Modal setting is forced to True whenever it is not
            ' already.
            If AzureFlag = 1 Then
                Dim dbSetTerminStatusModal As New DbSetting("Termin", "Modal", "False")
                If Not dbSetTerminStatusModal.GetBoolean() Then
                    dbSetTerminStatusModal.SetValue("True")
                End If
            End If

            SplashWindow.StatusText = "Anwendung starten..."
            MainWindow = New MainForm()
            MainWindow.LogoutVisible = loginDialog
            ' SyncWorker exists only if WebApiSync was initialized above.
            If SyncWorker IsNot Nothing Then
                AddHandler MainWindow.Shown, Sub(sender As Object, e As EventArgs) ThreadPool.QueueUserWorkItem(AddressOf StartSyncWorker)
            End If

            SplashWindow.Close()

        Catch ex As Exception
            ExceptionDialog.Exception = ex
            ' Ignore continues to Application.Run only if MainWindow exists.
            If ExceptionDialog.ShowDialog() <> DialogResult.Ignore OrElse MainWindow Is Nothing Then
                Application.Exit()
                Return 4
            End If
        End Try

        ' Blocks until MainWindow closes; the sync worker is disposed afterwards and its console
        ' hidden.
        Application.Run(MainWindow)

        ' Sicherstellen, dass WebApiSync beendet wurde
        If SyncWorker IsNot Nothing Then
            SyncWorker.Dispose()
            HideConsoleWindow()
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Creates one employee with working-time plan rows for weekdays, links the professional group
    ''' when it is found, and creates that group's services. cmdPlan is the command prepared by
    ''' AzureInitialize and keeps its type, hours and timestamp; only employee, value, status, guid
    ''' and weekday are replaced. takt is passed ByRef but only read here.
    ''' </summary>
    Private Sub AzureCreateMitarbeiter(ByVal kurzname As String, ByVal nachname As String,
                                       ByVal vorname As String, ByVal berufsgruppe As String, ByVal cmdPlan As DbCommand, ByRef takt As Integer)

        Dim mit_id As Integer = 0


        ' @takt carries the shared value from AzureInitialize, while hausbesuch True and
        ' tagesansicht "1" are the same for every created employee.
        Dim cmdMit As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_MITARBEITER")

        cmdMit.Parameters.Add(New DbParameter("@ben_kurz", DbConnection.UserName))
        cmdMit.Parameters.Add(New DbParameter("@anm_zeit", DbConnection.LoginTime))

        cmdMit.Parameters.Add(New DbParameter("@kurz", kurzname))
        cmdMit.Parameters.Add(New DbParameter("@nachname", nachname))
        cmdMit.Parameters.Add(New DbParameter("@vorname", vorname))
        cmdMit.Parameters.Add(New DbParameter("@geburtsdatum", GetType(Date)))
        cmdMit.Parameters.Add(New DbParameter("@geschlecht", GetType(String)))
        cmdMit.Parameters.Add(New DbParameter("@titel", GetType(String)))
        cmdMit.Parameters.Add(New DbParameter("@namenszusatz", GetType(String)))
        cmdMit.Parameters.Add(New DbParameter("@takt", takt))
        cmdMit.Parameters.Add(New DbParameter("@5in2", False))
        cmdMit.Parameters.Add(New DbParameter("@beginn", GetType(Date)))
        cmdMit.Parameters.Add(New DbParameter("@hausbesuch", True))
        cmdMit.Parameters.Add(New DbParameter("@text", GetType(String)))
        cmdMit.Parameters.Add(New DbParameter("@rau_id", GetType(Integer)))
        cmdMit.Parameters.Add(New DbParameter("@tagesansicht", "1"))

        cmdMit.Execute()

        If Not cmdMit.HasErrors Then
            ' The new id is read as the negated RetValue, so -17 gives 17. A RetValue of zero or
            ' more gives mit_id 0 or less, and the group link below is then skipped.
            mit_id = -cmdMit.RetValue

            cmdPlan.GetParameter("@mit_id").ValueObject = mit_id
            cmdPlan.GetParameter("@wert").ValueObject = CInt(MitarbeiterPlanStatus.ARBEITSZEIT)
            cmdPlan.GetParameter("@status").Value = "ARBEITSZEIT"
            ' One guid is set per employee, so all five weekday rows of that employee share it.
            cmdPlan.GetParameter("@guid").ValueObject = System.Guid.NewGuid()

            ' Weekdays 1 to 5 get rows; 6 and 7 get none.
            For wochentag As Integer = 1 To 5
                cmdPlan.GetParameter("@wochentag").ValueObject = wochentag
                cmdPlan.ExecuteNonQuery()
            Next
        End If

        ' An unknown group code gives 0 and skips both the link and the service creation. The
        ' service procedure runs once for each employee with a known group, even if that
        ' employee's insert failed.
        Dim ber_id As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT BER_ID FROM ST_BERUFSGRUPPE WHERE BER_KURZ = " & DataConvert.Write(berufsgruppe), False))
        If ber_id > 0 Then
            If (mit_id > 0) Then
                Dim cmdBer As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_MITARBEITER_BERUFSGRUPPE")

                cmdBer.Parameters.Add(New DbParameter("@ben_kurz", DbConnection.UserName))
                cmdBer.Parameters.Add(New DbParameter("@anm_zeit", DbConnection.LoginTime))

                cmdBer.Parameters.Add(New DbParameter("@mit_id", mit_id))
                cmdBer.Parameters.Add(New DbParameter("@ber_id", ber_id))

                cmdBer.Execute()
            End If

            Dim cmdLei As New DbCommand(CommandType.StoredProcedure, "PRC_CREATE_LEISTUNG")

            cmdLei.Parameters.Add(New DbParameter("@ben_kurz", DbConnection.UserName))
            cmdLei.Parameters.Add(New DbParameter("@anm_zeit", DbConnection.LoginTime))

            ' Exactly one of the three flags is True for PHY, LOG or ERG; any other known code
            ' passes all three as False.
            cmdLei.Parameters.Add(New DbParameter("@physio", berufsgruppe = "PHY"))
            cmdLei.Parameters.Add(New DbParameter("@logo", berufsgruppe = "LOG"))
            cmdLei.Parameters.Add(New DbParameter("@ergo", berufsgruppe = "ERG"))
            cmdLei.Parameters.Add(New DbParameter("@azure", True))

            cmdLei.Execute()
        End If

    End Sub

    ''' <summary>
    ''' Builds the initial data for CREATE mode. It signs in, stores opening hours, writes opening
    ''' plan rows for weekdays 1 to 5, creates the employees listed in the CREATE file and stores
    ''' the resulting Takt. A LoginException from Login propagates to Main, which returns 2.
    ''' </summary>
    Private Sub AzureInitialize()
        Dim takt As Integer = 15

        Login()

        ' The defaults match the 07:00 and 20:00 used for the plan rows below.
        Dim dbSetBeginn As New DbSetting("Global", "Beginn", "01.01.1900 07:00:00")
        dbSetBeginn.Read()
        dbSetBeginn.Write()

        Dim dbSetEnde As New DbSetting("Global", "Ende", "01.01.1900 20:00:00")
        dbSetEnde.Read()
        dbSetEnde.Write()

        Dim cmdPlan As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_PLAN")

        cmdPlan.Parameters.Add(New DbParameter("@ben_kurz", DbConnection.UserName))
        cmdPlan.Parameters.Add(New DbParameter("@anm_zeit", DbConnection.LoginTime))

        ' Type 1 rows with status GEOEFFNET make up the opening schedule. AzureCreateMitarbeiter
        ' later reuses the same command for ARBEITSZEIT rows.
        cmdPlan.Parameters.Add(New DbParameter("@typ", 1))
        cmdPlan.Parameters.Add(New DbParameter("@wochentag", 1))
        cmdPlan.Parameters.Add(New DbParameter("@beginn", New DateTime(1900, 1, 1, 7, 0, 0)))
        cmdPlan.Parameters.Add(New DbParameter("@ende", New DateTime(1900, 1, 1, 20, 0, 0)))
        cmdPlan.Parameters.Add(New DbParameter("@mit_id", GetType(Integer)))
        cmdPlan.Parameters.Add(New DbParameter("@rau_id", GetType(Integer)))
        cmdPlan.Parameters.Add(New DbParameter("@ger_id", GetType(Integer)))
        cmdPlan.Parameters.Add(New DbParameter("@pat_id", GetType(Integer)))
        cmdPlan.Parameters.Add(New DbParameter("@wert", CInt(MandantPlanStatus.GEOEFFNET)))
        cmdPlan.Parameters.Add(New DbParameter("@status", "GEOEFFNET"))
        cmdPlan.Parameters.Add(New DbParameter("@guid", System.Guid.NewGuid().ToString()))
        ' Timestamp is January 1 of the current year at midnight.
        cmdPlan.Parameters.Add(New DbParameter("@timestamp", New DateTime(Today.Year, 1, 1, 0, 0, 0)))

        ' The first call uses weekday 1 from the parameter list; the loop adds weekdays 2 to 5.
        cmdPlan.Execute()

        For wochentag As Integer = 2 To 5
            cmdPlan.GetParameter("@wochentag").ValueObject = wochentag
            cmdPlan.Execute()
        Next

        Dim mit_id As String = ""
        Dim mit_kurzname As String = ""
        Dim mit_nachname As String = ""
        Dim mit_vorname As String = ""
        Dim ber_kurzname As String = ""

        ' An employee's values are collected until the section name changes; then that employee is
        ' created and the values reset. Entries before any section are ignored. Only sections
        ' whose name starts with "mitarbeiter", ignoring case, supply values. A section without
        ' kurzname creates no employee.
        Dim reader As New IniReader(CreateFileName)
        While (reader.Read())
            If (reader.Section IsNot Nothing) Then
                If (reader.Section <> mit_id) Then
                    If (mit_kurzname > "") Then
                        AzureCreateMitarbeiter(mit_kurzname, mit_nachname, mit_vorname, ber_kurzname, cmdPlan, takt)
                        mit_kurzname = ""
                        mit_nachname = ""
                        mit_vorname = ""
                        ber_kurzname = ""
                    End If
                    mit_id = reader.Section
                End If

                If (reader.Section.ToLower.StartsWith("mitarbeiter")) Then
                    Select Case reader.Name.ToLower()
                        Case "kurzname"
                            mit_kurzname = reader.Value
                        Case "nachname"
                            mit_nachname = reader.Value
                        Case "vorname"
                            mit_vorname = reader.Value
                        Case "berufsgruppe"
                            ber_kurzname = reader.Value
                            ' Takt starts at 15 and drops to 10 with the first PHY group, then
                            ' stays 10 for later employees and the final setting. Example: for
                            ' [Mitarbeiter1] ERG then [Mitarbeiter2] PHY, the first is created at
                            ' the section change with 15, the second after the loop with 10, and
                            ' Global/Takt becomes 10.
                            If (ber_kurzname = "PHY") Then
                                takt = 10
                            End If
                        Case Else
                    End Select
                End If
            End If
        End While
        reader.Close()

        ' The last employee has no following section change, so it is created here.
        If (mit_kurzname > "") Then
            AzureCreateMitarbeiter(mit_kurzname, mit_nachname, mit_vorname, ber_kurzname, cmdPlan, takt)
            mit_kurzname = ""
            mit_nachname = ""
            mit_vorname = ""
            ber_kurzname = ""
        End If

        Dim dbSetTakt As New DbSetting("Global", "Takt", takt.ToString)
        dbSetTakt.Read()
        dbSetTakt.Write()

    End Sub

    ''' <summary>
    ''' Only InvalidOperationException is answered here with a message; other exceptions go to the
    ''' caller.
    ''' </summary>
    Private Sub OnlineUpdateCheck(ByVal forceUpdate As Boolean, ByVal testConfig As Boolean)
        Try
            Dim updater As New Common.OnlineUpdate.Updater(testConfig)

            ' forceUpdate bypasses the updater's Enabled setting. The dialog appears only when the
            ' updater reports a version newer than Application.ProductVersion.
            If (updater.Enabled) OrElse forceUpdate Then
                If (updater.NewVersionAvailable(Application.ProductVersion)) Then
                    ShowUpdateInfoDialog(updater.VersionFile)
                End If
            End If

        Catch ex As InvalidOperationException
            MessageBox.Show("Die automatische Updatesuche konnte nicht durchgeführt werden. Bitte kontrollieren Sie Ihre Netzwerkeinstellungen oder kontaktieren Sie den technischen Support unter 0000/00000-000." & vbNewLine & vbNewLine &
                            String.Format("Fehlercode: {0}", ex.Message), "TelteVex", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Public Sub ShowUpdateInfoDialog(ByVal versionFile As Common.OnlineUpdate.VersionFile)
        Dim dialog As New UpdateInfoDialog() With {
            .TopMost = False,
            .DownloadLink = versionFile.DownloadLink
        }
        dialog.lblCaption.Text = versionFile.DownloadLinkText
        dialog.SetupUrl = versionFile.SetupUrl
        dialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Downloads the version file and writes its feature and configuration toggles into DbSettings.
    ''' It runs when the updater is enabled or in server mode. A failed download returns silently,
    ''' and errors while writing are shown only with DebugFlag.
    ''' </summary>
    Public Sub CheckToggles(ByVal testConfig As Boolean)
        Dim toggler As New Common.OnlineUpdate.Updater(testConfig)

        If (toggler.Enabled) OrElse (AzureFlag <> 0) OrElse (vServerFlag <> 0) Then
            Try
                toggler.DownloadVersionFile()
            Catch
                Exit Sub
            End Try

            Try
                ' ToggleFeatures runs first, so an error there also skips ToggleConfig.
                ToggleFeatures(toggler)
                ToggleConfig(toggler)

            Catch
                If DebugFlag Then
                    MessageBox.Show(
                        "Bei der Konfiguration der Features ist ein Fehler aufgetreten!" & vbNewLine & vbNewLine &
                        "Funktion: CheckToggles",
                        "Konfiguration", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Try
        End If
    End Sub

    Public Sub ToggleFeatures(ByVal toggler As Common.OnlineUpdate.Updater)
        If (toggler.VersionFile.Features IsNot Nothing) Then
            For Each ft As KeyValuePair(Of String, Boolean) In toggler.VersionFile.Features
                Dim dbSetFeature As DbSetting
                ' The first letter is made upper case and the rest kept. For example,
                ' "terminprotokoll" becomes "Terminprotokoll", the key Main reads for
                ' TerminprotokollActive.
                Dim key As String = ft.Key.Substring(0, 1).ToUpper() & ft.Key.Substring(1, (Len(ft.Key)) - 1)
                If (ft.Value) Then
                    dbSetFeature = New DbSetting("FeatureToggle", key, "True")
                Else
                    dbSetFeature = New DbSetting("FeatureToggle", key, "False")
                End If
                dbSetFeature.WriteExplicit()

            Next
        End If
    End Sub

    Public Sub ToggleConfig(ByVal toggler As Common.OnlineUpdate.Updater)
        If (toggler.VersionFile.Config IsNot Nothing) Then
            For Each ft As KeyValuePair(Of String, String) In toggler.VersionFile.Config
                ' Keys have the form section_key and are split at the first underscore; the
                ' section's first letter is made upper case. Example: "webApiSync_Active" gives
                ' section "WebApiSync" and key "Active". A key without an underscore makes
                ' Substring throw; CheckToggles catches that, and the remaining entries are
                ' skipped.
                Dim s As String = ft.Key.Substring(0, 1).ToUpper() & ft.Key.Substring(1, ft.Key.IndexOf("_") - 1)
                Dim k As String = ft.Key.Substring(ft.Key.IndexOf("_") + 1, (Len(ft.Key) - (ft.Key.IndexOf("_") + 1)))

                Dim dbSetConfig As New DbSetting(s, k, ft.Value)
                dbSetConfig.WriteExplicit()

            Next
        End If
    End Sub
#End Region

#Region "WebApiSync-Client - IMPORTIEREN !! "

    ''' <summary>
    ''' Declared WithEvents, so WorkerCompletedHandler is bound through Handles. Setting the field
    ''' to Nothing detaches that handler, while handlers added with AddHandler stay on the old
    ''' worker.
    ''' </summary>
    Public WithEvents SyncWorker As SyncWorker

    ''' <summary>
    ''' Creates the worker only when none exists. The constructor takes IsConsoleVisible,
    ''' AutomapAuftrag and TestInterval as they are now, so they must be set before this call.
    ''' </summary>
    Public Sub InitSyncWorker()
        If SyncWorker Is Nothing Then
            SyncWorker = New SyncWorker(
                DbCommand.DefaultConnection.DataSource, DbCommand.DefaultConnection.InitialCatalog,
                DbCommand.DefaultConnection.UserId, DbCommand.DefaultConnection.Password, XmlInterface.IniFileName,
                Credentials, IsConsoleVisible, AutomapAuftrag, TestInterval
                )
            AddHandler SyncWorker.RefreshAuftragTask, AddressOf RefreshAuftragTask
            AddHandler SyncWorker.CellChanged, AddressOf RefreshCell
            AddHandler SyncWorker.SyncProgressChanged, AddressOf RefreshSyncProgressBar
            AddHandler SyncWorker.InitializingChanged, AddressOf InitializingDone
            DbConnection.WebSyncActive = WebSyncStatus.Disconnected
        End If
    End Sub

    Private Sub RefreshAuftragTask()
        ' Worker events arrive on a background thread. BeginInvoke reposts the same call onto
        ' MainWindow's thread without waiting; the reposted call then passes this check and
        ' updates the controls.
        If MainWindow.InvokeRequired Then
            MainWindow.BeginInvoke(New MethodInvoker(AddressOf RefreshAuftragTask))
            Return
        End If
        If MainWindow.AuftragTask IsNot Nothing Then
            MainWindow.AuftragTask.Refresh()
        End If
    End Sub

    Private Sub RefreshCell(id As Integer, timestamp As Date, syncStatus As Integer, syncSent As DateTime)
        If MainWindow.InvokeRequired Then
            MainWindow.BeginInvoke(New Action(Of Integer, Date, Integer, DateTime)(AddressOf RefreshCell),
                                   id, timestamp, syncStatus, syncSent)
            Return
        End If
        ' Without a calendar, the cell update is dropped.
        If MainWindow.Calendar IsNot Nothing Then
            MainWindow.Calendar.RefreshCell(id, timestamp, syncStatus, syncSent)
        End If
    End Sub

    Private Sub RefreshSyncProgressBar(count As Integer, total As Integer, syncStep As String)
        If MainWindow.InvokeRequired Then
            MainWindow.BeginInvoke(New Action(Of Integer, Integer, String)(AddressOf RefreshSyncProgressBar),
                                   count, total, syncStep)
            Return
        End If
        MainWindow.ToolBarForm.SyncProgressBar.Refresh(count, total, syncStep)
    End Sub

    Private Sub InitializingDone()
        If MainWindow.InvokeRequired Then
            MainWindow.BeginInvoke(New MethodInvoker(AddressOf InitializingDone))
            Return
        End If
        MainWindow.ToolBarForm.SyncProgressBar.Done = True
    End Sub

    ''' <summary>
    ''' force starts the sync even when WebApiSync/Active is False. Database.WebSyncActive is set
    ''' True in both cases.
    ''' </summary>
    Public Sub StartWebApiSync(Optional force As Boolean = False)
        Database.WebSyncActive = True

        Dim dbSetWebApiSync As New DbSetting("WebApiSync", "Active", "False")
        dbSetWebApiSync.Read()
        If dbSetWebApiSync.GetBoolean OrElse force Then

            ' check für WebApiSync
            Dim dbSetAutomapAuftrag As New DbSetting("WebApiSync", "AutomapAuftrag", "False")
            dbSetAutomapAuftrag.Read()
            AutomapAuftrag = dbSetAutomapAuftrag.GetBoolean()

            MainWindow.ShowSyncProgress()
            ShowConsoleWindow()
            InitSyncWorker()
            ' Start runs on a thread-pool thread, so the UI thread stays free to process the
            ' worker's marshalled events.
            ThreadPool.QueueUserWorkItem(AddressOf StartSyncWorker)
        End If
    End Sub

    ''' <summary>
    ''' Only asks the worker to stop. When it finishes, WorkerCompletedHandler hides the console and
    ''' clears SyncWorker, so the next start creates a new worker.
    ''' </summary>
    Public Sub StopWebApiSync()
        If SyncWorker IsNot Nothing Then
            SyncWorker.Stop()
        End If
    End Sub

    Private Sub DisposeSyncWorker()
        RemoveHandler SyncWorker.CellChanged, AddressOf RefreshCell
        SyncWorker = Nothing
    End Sub

    Private Sub WorkerCompletedHandler() Handles SyncWorker.WorkerCompleted
        HideConsoleWindow()
        DisposeSyncWorker()
    End Sub

    ''' <summary>
    ''' Queued from StartWebApiSync or from MainWindow.Shown. If SyncWorker was cleared in the
    ''' meantime, a new worker is built here before Start.
    ''' </summary>
    Private Sub StartSyncWorker(state As Object)
        If SyncWorker Is Nothing Then
            SyncWorker = New SyncWorker(
                DbCommand.DefaultConnection.DataSource, DbCommand.DefaultConnection.InitialCatalog,
                DbCommand.DefaultConnection.UserId, DbCommand.DefaultConnection.Password, XmlInterface.IniFileName,
                Credentials, IsConsoleVisible, AutomapAuftrag, TestInterval
                )
            AddHandler SyncWorker.CellChanged, AddressOf RefreshCell
            AddHandler SyncWorker.SyncProgressChanged, AddressOf RefreshSyncProgressBar
            AddHandler SyncWorker.InitializingChanged, AddressOf InitializingDone
        End If
        SyncWorker.Start()
    End Sub

    Public Sub ShowConsoleWindow()
        Dim dbSetConsole As New DbSetting("WebApiSync", "Console", "False")
        dbSetConsole.Read()
        ' The Console setting or an earlier /CONSOLE switch turns it on, and IsConsoleVisible
        ' stays True afterwards. &H5 shows an existing console window; if there is none,
        ' AllocConsole creates one.
        If dbSetConsole.GetBoolean OrElse IsConsoleVisible Then
            IsConsoleVisible = True
            Dim window As IntPtr = GetConsoleWindow()
            If window = IntPtr.Zero Then
                AllocConsole()
            Else
                ShowWindow(window, &H5I)
            End If
        End If
    End Sub

    Public Sub HideConsoleWindow()
        ' 0 hides the window. Without a console, GetConsoleWindow returns IntPtr.Zero.
        ShowWindow(GetConsoleWindow(), 0)
    End Sub

    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error report why AllocConsole failed.
    ''' </summary>
    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Function AllocConsole() As Boolean
    End Function

    <DllImport("kernel32.dll")>
    Private Function GetConsoleWindow() As IntPtr
    End Function

    <DllImport("user32.dll")>
    Private Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function

#End Region

#Region "Serien verlaengern "

    ''' <summary>
    ''' Extends recurring series during startup. The lock, taken with a fresh guid, keeps this from
    ''' running while another extension holds it; without the lock nothing is done. The user can
    ''' cancel through the splash, which leaves the remaining series for a later run, and the lock
    ''' is released either way.
    ''' </summary>
    Private Sub SerienVerlaengern()
        ' serien verlaengern
        If DbSerie.SetLock(Guid.NewGuid()) Then
            SplashWindow.StatusText = "Serien verlängern..."
            SplashWindow.CancelVisible = True
            ' The table function returns the series rows for today's date, read below as SER_ID,
            ' SER_MAXBEGINN and SER_SMS.
            Dim cmdSerie As New DbCommand("SELECT * FROM dbo.UDF_FILL_SERIE_INIT(?)")
            cmdSerie.Parameters.Add(New DbParameter("@datum", Today.Date))
            cmdSerie.CommandTimeout = 0
            Dim ds As New DataSet()
            cmdSerie.Fill(ds)
            If Not IsNothing(ds.Tables) AndAlso ds.Tables.Count > 0 Then
                Dim dt As DataTable = ds.Tables(0)
                Dim count As Integer = dt.Rows.Count
                Dim i As Integer = 0
                If dt.Rows.Count > 0 Then
                    Dim cmdInitSerie As New DbCommand("PRC_INIT_SERIE")
                    cmdInitSerie.Parameters.Add(New DbParameter("@ben_kurz", DbConnection.UserName))
                    cmdInitSerie.Parameters.Add(New DbParameter("@anm_zeit", DbConnection.LoginTime))
                    cmdInitSerie.Parameters.Add(New DbParameter("@ser_id", GetType(Integer)))
                    cmdInitSerie.Parameters.Add(New DbParameter("@ser_maxbeginn", GetType(Date)))
                    cmdInitSerie.CommandType = CommandType.StoredProcedure
                    cmdInitSerie.CommandTimeout = 0
                    For Each dr As DataRow In dt.Rows
                        If SplashWindow.ShouldCancel Then
                            Exit For
                        Else
                            i = i + 1
                            SplashWindow.InfoText = i.ToString() & " von " & count.ToString()
                            Dim ser_id As Integer = DataConvert.ReadInteger(dr("SER_ID"))
                            Dim ser_maxbeginn As Date = DataConvert.ReadDateTime(dr("SER_MAXBEGINN"))
                            Dim ser_sms As Boolean = DataConvert.ReadBoolean(dr("SER_SMS"))
                            cmdInitSerie.GetParameter("@ser_id").ValueObject = ser_id
                            cmdInitSerie.GetParameter("@ser_maxbeginn").ValueObject = dr("SER_MAXBEGINN")
                            cmdInitSerie.ExecuteNonQuery()
                            'SMS
                            If AzureFlag = 1 Then
                                ' SMS updates apply only with AzureFlag 1, SMS active and the
                                ' series' own SMS flag set.
                                If DbSms.IsActive Then
                                    If ser_sms Then
                                        DbSms.UpdateSerieAsync(ser_id, ser_maxbeginn)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            SplashWindow.CancelVisible = False
            DbSerie.ReleaseLock()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same extension in the background after startup; its events come back through the
    ''' Handles methods below.
    ''' </summary>
    Private WithEvents _serieWorker As SerienVerlaengernBackgroundWorker

    ''' <summary>
    ''' The lock is taken here and released only in SerienVerlaengernCompleted, so a second call
    ''' while the worker runs does nothing.
    ''' </summary>
    Public Sub StartTaskSerienVerlaengern()
        If DbSerie.SetLock(System.Guid.NewGuid()) Then
            _serieWorker = New SerienVerlaengernBackgroundWorker()
            _serieWorker.Start()
        End If
    End Sub

    ''' <summary>
    ''' Applies the same SMS rule as SerienVerlaengern to each series the worker reports.
    ''' </summary>
    Private Sub SerieVerlaengert(ser_id As Integer, ser_sms As Boolean, ser_maxbeginn As DateTime) Handles _serieWorker.SerieVerlaengert

        'SMS
        If AzureFlag = 1 Then
            If DbSms.IsActive Then
                If ser_sms Then
                    DbSms.UpdateSerieAsync(ser_id, ser_maxbeginn)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Releases the lock taken in StartTaskSerienVerlaengern, so a later extension can run.
    ''' </summary>
    Private Sub SerienVerlaengernCompleted() Handles _serieWorker.WorkerCompleted

        DbSerie.ReleaseLock()

    End Sub

#End Region
End Module
