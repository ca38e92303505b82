' Sets up and maintains the application's SQL Server database and its connection file. Check finds
' the connection file through GetConnectionFile and a ConnectionDialog, then compares the highest
' ST_VERSION number with DbVersion.RequiredDbVersion to pick a full Create, an Update under a
' lock, or a refusal. Create and Update unpack the scripts in Database.zip beside the assembly,
' either into a folder (Prepare) or, when AzureFlag is 1, into an in-memory dictionary
' (PrepareAzure). They run two bootstrap scripts and then work through pending ST_VERSION rows via
' Execute or ExecuteAzure, marking each row done. The public fields are shared state read and
' written across these methods, and Splash, when set, receives progress text and colours.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config

Public Module Database

    ''' <summary>
    ''' When exactly 1, Create and Update hand over to CreateAzure and UpdateAzure, which keep the
    ''' scripts in memory; any other value extracts them to disk.
    ''' </summary>
    Public AzureFlag As Integer = 0
    Public vServerFlag As Integer = 0
    ''' <summary>
    ''' When True, Check gives the dialog CreateFileName as the connection file path instead of the
    ''' result of GetConnectionFile.
    ''' </summary>
    Public AutoCreateFlag As Boolean = False
    ''' <summary>
    ''' GetConnectionFile returns this path unchanged only when it is non-empty and the file exists;
    ''' otherwise it searches the program folder and then the user data folder.
    ''' </summary>
    Public ConnectionFileName As String = ""
    ''' <summary>
    ''' ConsoleFlag, DebugFlag and ForceUpdateFlag are overwritten by Check from the dialog after it
    ''' closes, so values set earlier last only until then.
    ''' </summary>
    Public ConsoleFlag As Boolean = False
    Public CreateFileName As String = ""
    Public DebugFlag As Boolean = False
    Public TestConfig As Boolean = False
    ''' <summary>
    ''' When set and the database is already at the required version, Check deletes that version's
    ''' ST_VERSION row and runs Update again.
    ''' </summary>
    Public ForceUpdateFlag As Boolean = False
    ''' <summary>
    ''' InterfaceActive and Mandant are passed into the connection dialog and read back from it
    ''' afterwards, so the dialog's final values win.
    ''' </summary>
    Public InterfaceActive As Boolean = False
    Public Mandant As String = ""
    ''' <summary>
    ''' Check assigns ProductName and ProductPath before it calls GetConnectionFile. That method
    ''' searches UserAppDataPath for ProductName and uses ProductPath as the subfolder that holds
    ''' connect.ini.
    ''' </summary>
    Public ProductName As String
    Public ProductPath As String
    ''' <summary>
    ''' Optional progress form; every use in this module first checks it against Nothing, so leaving
    ''' it unset just hides progress.
    ''' </summary>
    Public Splash As FormBase = Nothing
    Public WebSyncActive As Boolean = False
    Public TerminprotokollActive As Boolean = False
    ''' <summary>
    ''' UpdateInbox calls this object directly when no inbox folder is configured.
    ''' </summary>
    Public XmlDll As StarkePraxis.IXmlDll = Nothing

    ' *********************************************************************************
    '
    ' Konfigurationsdatei auslesen
    '
    ' *********************************************************************************
    Public Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ' *********************************************************************************
    '
    ' Datenbank wechseln
    '
    ' Parameter:
    ' - keine
    '
    ' Rückgabewert:
    ' - DialogResult
    '
    ' *********************************************************************************
    Public Function Change() As DialogResult
        ' Opens the dialog on the current connection file with the backup name and extension it
        ' should use. The Boolean result of Check is ignored here, whereas in the Check function a
        ' False result is what makes the dialog appear.
        Dim frmConn As New ConnectionDialog

        frmConn.Path = GetConnectionFile()
        frmConn.BackupName = "TelteVex-Backup"
        frmConn.BackupExtension = "stb"

        frmConn.Check()
        Return frmConn.ShowDialog
    End Function

    ' *********************************************************************************
    '
    ' Verbindungsdatei prüfen, Datenbanken erstellen und aktualisieren
    '
    ' Parameter:
    ' - path Pfad der Verbindungsdatei
    ' - name Produktname
    '
    ' Rückgabewert:
    ' - True/False
    '
    ' *********************************************************************************
    Public Function Check(ByVal path As String, ByVal name As String) As Boolean
        ' Stays True unless the dialog is shown and closed with anything other than OK.
        Dim blnRun As Boolean = True
        Dim intVersion As Integer
        Dim strGuid As Guid

        ' Points DbCommand's shared error settings at the ST_FEHLER table and its FEH_ columns.
        ' They are set before this method issues any query.
        Priderex.Common.DbCommand.ErrorMember = "ST_FEHLER"
        Priderex.Common.DbCommand.ErrorNumberMember = "FEH_ID"
        Priderex.Common.DbCommand.ErrorTypeMember = "FEH_TYP"
        Priderex.Common.DbCommand.ErrorTitleMember = "FEH_TITEL"
        Priderex.Common.DbCommand.ErrorTextMember = "FEH_TEXT"

        ' Stored first because GetConnectionFile, called a few lines below, depends on both
        ' values.
        ProductPath = path
        ProductName = name

        ' Defaults for a local named instance are handed to the dialog. AutoCreate is switched on
        ' so the dialog can raise CreateDatabase.
        Dim frmConn As New ConnectionDialog
        frmConn.AutoCreate = True
        frmConn.Server = "(local)\TELTEVEX"
        frmConn.Datenbank = "TELTEVEX"
        frmConn.Benutzer = "sa"
        frmConn.Passwort = "<SA_PASSWORD>"
        frmConn.InterfaceActive = InterfaceActive
        frmConn.Mandant = Mandant
        If AutoCreateFlag Then
            frmConn.Path = CreateFileName
        Else
            frmConn.Path = GetConnectionFile()
        End If

        frmConn.Splash = Splash
        ' Create is attached to the dialog's CreateDatabase event only while Check, ShowDialog or
        ' Update run on the dialog, and it is detached right after.
        AddHandler frmConn.CreateDatabase, AddressOf Create

        ' A failed Check opens the dialog for the user. If Check passes but no file exists at the
        ' chosen path, the dialog's Update is called instead.
        If Not frmConn.Check Then
            If frmConn.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
                blnRun = False
            End If
        Else
            If Not File.Exists(frmConn.Path) Then
                frmConn.Update()
            End If
        End If
        RemoveHandler frmConn.CreateDatabase, AddressOf Create

        ' An Abort result also ends here, including on the branch where the dialog was never
        ' shown.
        If Not blnRun OrElse frmConn.DialogResult = System.Windows.Forms.DialogResult.Abort Then
            Return False
        End If

        ' The dialog's settings are copied into module state. The inbox folder goes into the
        ' shared configuration, where UpdateInbox later reads it.
        DebugFlag = frmConn.Debug
        ForceUpdateFlag = frmConn.ForceUpdate
        ConsoleFlag = frmConn.Console
        Config.Config.InboxPath = frmConn.Inbox
        InterfaceActive = frmConn.InterfaceActive
        Mandant = frmConn.Mandant

        ' A missing ST_VERSION table is treated as an empty database. Create runs without the
        ' update lock, and because Create reports its own errors and returns nothing, True is
        ' returned either way.
        If Not Exists("ST_VERSION") Then
            Create()
            Return True
        End If

        ' DbVersion.RequiredDbVersion (1406) is the schema version this build installs, and it recurs as the upper limit in
        ' every ST_VERSION query below. A result of 0 leads to a full Create.
        intVersion = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select max(VER_NUMMER) from ST_VERSION", True))
        If intVersion = 0 Then
            Create()
            Return True

        ElseIf intVersion > DbVersion.RequiredDbVersion Then
            MessageBox.Show("Diese Programmversion ist veraltet!" & vbNewLine & vbNewLine & "Führen Sie bitte im folgenden Dialog ein Update durch, um weiter arbeiten zu können.", _
                            "Versionskonflikt", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
            Return False

        End If

        ' A fresh Guid identifies this caller to DBUpdate.SetLock. If the lock is not granted, no
        ' update runs and Check still returns True.
        strGuid = Guid.NewGuid()
        If DBUpdate.SetLock(strGuid) Then

            ' The database is behind the required version, so the pending steps are applied.
            If intVersion < DbVersion.RequiredDbVersion Then
                Update()

            ElseIf ForceUpdateFlag Then
                ' The row for the required version is removed, the lock is requested again with
                ' the same Guid, and Update runs the scripts once more.
                DbCommand.ExecuteNonQuery("delete from ST_VERSION where VER_NUMMER = " & DbVersion.RequiredDbVersion.ToString, True)

                If DBUpdate.SetLock(strGuid) Then
                    Update()
                End If

            Else
                ' intVersion is reused as a count of unfinished steps at or below the required
                ' version. For example, if the maximum equals the required number but two rows
                ' still have VER_ERLEDIGT = 0, the count is 2 and the user is asked.
                intVersion = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(*) from ST_VERSION where VER_NUMMER <= " & DbVersion.RequiredDbVersion.ToString & " and VER_ERLEDIGT = 0", True))
                If intVersion > 0 Then
                    ' The custom format "0\.00" inserts a literal dot before the last two digits
                    ' of the integer, so 1406 is shown as 14.06 and 205 as 2.05.
                    If MessageBox.Show("Das Update auf die Datenbank-Version " & DbVersion.RequiredDbVersion.ToString("0\.00") & " wurde nicht vollständig durchgeführt. Wollen Sie das Update jetzt fortsetzen?", _
                                       "Datenbank", _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question) = DialogResult.Yes Then
                        If DBUpdate.SetLock(strGuid) Then
                            Update()
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

            ' Reached after any branch above once the first SetLock succeeded, so the lock is
            ' handed back.
            DBUpdate.ReleaseLock()
        End If

        Return True
    End Function

    ' *********************************************************************************
    '
    ' Datenbank erstellen
    '
    ' Parameter:
    ' - keine
    '
    ' Rückgabewert:
    ' - keiner
    '
    ' *********************************************************************************
    Public Sub Create()
        Dim strPath As String
        Dim blnDelete As Boolean
        Dim dtsDelete As DbDataSet
        Dim dbcDelete As DbCommand
        Dim drDelete As DataRow
        Dim strFile As String
        Dim dtsVersion As DbDataSet
        Dim dbcVersion As DbCommand
        Dim drVersion As DataRow

        ' Azure mode reads scripts from memory and skips all folder work, including Finish.
        If AzureFlag = 1 Then
            CreateAzure()
            Return
        End If

        Try
            ' Prepare returns the extraction folder with a trailing backslash, and file names are
            ' appended to it directly.
            strPath = Prepare()

            If Splash IsNot Nothing Then
                Splash.StatusText = "Datenbank erstellen..."
            End If

            ' The two bootstrap scripts run before ST_VERSION is read, because the loop below is
            ' driven entirely by the rows in that table.
            DbCommand.ExecuteScript(strPath & "SQL_ALTER_VERSION.sql", False)
            DbCommand.ExecuteScript(strPath & "SQL_BOOT.sql", False)

            blnDelete = False
            ' AndAlso means the prompt appears only when both LIZENZIERUNG and ST_TERMIN are
            ' queryable. The default button is No, so pressing Enter keeps the data.
            If Exists("LIZENZIERUNG") AndAlso _
               Exists("ST_TERMIN") AndAlso _
               MessageBox.Show("Die Datenbank " & DbCommand.DefaultConnection.Database & " ist bereits vorhanden. Wollen Sie die Datenbank dennoch neu erstellen?" & vbNewLine & vbNewLine & _
                               "ACHTUNG: Durch diesen Vorgang werden alle vorhandenen Daten endgültig gelöscht!", "Datenbank erstellen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                blnDelete = True
            End If

            ' On Yes, each Delete step at or below the required version has its script header run,
            ' in query order. Files missing from the extraction folder are skipped without notice.
            If blnDelete Then
                dtsDelete = New DbDataSet
                dbcDelete = New DbCommand("select * from ST_VERSION  where VER_AKTION = 'Delete' and VER_NUMMER <= " & DataConvert.Write(DbVersion.RequiredDbVersion))
                dbcDelete.Fill(dtsDelete.DataSet)
                If Not dbcDelete.HasErrors Then
                    For Each drDelete In dtsDelete.Rows
                        strFile = strPath & DataConvert.ReadString(drDelete("VER_DATEI")) & ".sql"
                        If System.IO.File.Exists(strFile) Then
                            DbCommand.ExecuteScriptHeader(strFile)
                        End If
                    Next
                End If
            End If

            ' Each pass re-reads every unfinished row in the order the query returns them, without
            ' ORDER BY, and marks each one done. Rows added by a step's script are picked up on
            ' the next pass. The loop ends when the query fails or returns no rows.
            Do
                dtsVersion = New DbDataSet
                dbcVersion = New DbCommand("select * from ST_VERSION  where VER_ERLEDIGT = 0 and VER_NUMMER <= " & DataConvert.Write(DbVersion.RequiredDbVersion))
                dbcVersion.Fill(dtsVersion.DataSet)
                If dbcVersion.HasErrors Then
                    Exit Do
                End If

                If dtsVersion.Rows.Count = 0 Then
                    Exit Do
                End If

                For Each drVersion In dtsVersion.Rows
                    Dim strAktion As String = DataConvert.ReadString(drVersion("VER_AKTION"))
                    Dim strDatei As String = DataConvert.ReadString(drVersion("VER_DATEI"))
                    Dim _text As String = DataConvert.ReadString(drVersion("VER_TEXT"))

                    ' A VER_DATEI containing * is used as a file pattern in the extraction folder.
                    ' Each match loses its directory and its .sql suffix, ignoring case, before
                    ' Execute runs it under the same action. For example, pattern AB* matching
                    ' ...\AB_1.sql runs AB_1.
                    If strDatei.IndexOf("*") >= 0 Then
                        For Each strTempFile As String In Directory.GetFiles(strPath, strDatei)
                            Dim intIndex As Integer = strTempFile.LastIndexOf("\")
                            If intIndex >= 0 Then
                                strTempFile = strTempFile.Substring(intIndex + 1)
                            End If
                            intIndex = strTempFile.ToUpper.LastIndexOf(".SQL")
                            If intIndex >= 0 Then
                                strTempFile = strTempFile.Substring(0, intIndex)
                            End If
                            Execute(strAktion, strPath, strTempFile, _text, dbcVersion)
                        Next

                    Else
                        Execute(strAktion, strPath, strDatei, _text, dbcVersion)
                    End If

                    ' The row is marked done once its action returns, even when a pattern matched
                    ' no files. An exception from Execute jumps to the Catch, leaving the row
                    ' pending and the extracted files in place.
                    dbcVersion.CommandText = "update ST_VERSION set VER_ERLEDIGT = 1 where VER_ID = " & DataConvert.Write(drVersion("VER_ID"))
                    dbcVersion.Execute()
                Next

            Loop

            If Splash IsNot Nothing Then
                Splash.InfoText = ""
            End If

            ' The extracted script folder is deleted only after every step has succeeded.
            Finish(strPath)

        Catch exp As System.Exception
            ' Errors are shown to the user and not rethrown, so callers cannot tell whether
            ' creation succeeded.
            MessageBox.Show("Fehler beim Erstellen der Datenbank." & vbNewLine & vbNewLine & exp.Message, _
                            "Datenbank erstellen", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        End Try
    End Sub

    ' *********************************************************************************
    '
    ' Datenbank erstellen
    '
    ' Parameter:
    ' - keine
    '
    ' Rückgabewert:
    ' - keiner
    '
    ' *********************************************************************************
    Public Sub CreateAzure()
        Dim dicFiles As Dictionary(Of String, String)
        Dim blnDelete As Boolean
        Dim dtsDelete As DbDataSet
        Dim dbcDelete As DbCommand
        Dim drDelete As DataRow
        Dim dtsVersion As DbDataSet
        Dim dbcVersion As DbCommand
        Dim drVersion As DataRow

        Try
            ' Keys are upper-case entry names without .sql. A missing bootstrap key below throws
            ' KeyNotFoundException, which the Catch reports.
            dicFiles = PrepareAzure()

            If Splash IsNot Nothing Then
                Splash.StatusText = "Datenbank erstellen..."
            End If

            DbCommand.ExecuteScriptText(dicFiles("SQL_ALTER_VERSION"), False)
            DbCommand.ExecuteScriptText(dicFiles("SQL_BOOT"), False)

            blnDelete = False
            If Exists("LIZENZIERUNG") AndAlso _
               Exists("ST_TERMIN") AndAlso _
               MessageBox.Show("Die Datenbank " & DbCommand.DefaultConnection.Database & " ist bereits vorhanden. Wollen Sie die Datenbank dennoch neu erstellen?" & vbNewLine & vbNewLine & _
                               "ACHTUNG: Durch diesen Vorgang werden alle vorhandenen Daten endgültig gelöscht!", "Datenbank erstellen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                blnDelete = True
            End If

            If blnDelete Then
                dtsDelete = New DbDataSet
                dbcDelete = New DbCommand("select * from ST_VERSION  where VER_AKTION = 'Delete' and VER_NUMMER <= " & DataConvert.Write(DbVersion.RequiredDbVersion))
                dbcDelete.Fill(dtsDelete.DataSet)
                If Not dbcDelete.HasErrors Then
                    For Each drDelete In dtsDelete.Rows
                        ' Keys are upper case, so the name is upper-cased before the lookup.
                        ' Delete steps without a matching entry are skipped.
                        Dim _fileName As String = DataConvert.ReadString(drDelete("VER_DATEI")).ToUpper

                        If dicFiles.ContainsKey(_fileName) Then
                            DbCommand.ExecuteScriptHeaderText(dicFiles(_fileName))
                        End If
                    Next
                End If
            End If

            Do
                dtsVersion = New DbDataSet
                dbcVersion = New DbCommand("select * from ST_VERSION  where VER_ERLEDIGT = 0 and VER_NUMMER <= " & DataConvert.Write(DbVersion.RequiredDbVersion))
                dbcVersion.Fill(dtsVersion.DataSet)
                If dbcVersion.HasErrors Then
                    Exit Do
                End If

                If dtsVersion.Rows.Count = 0 Then
                    Exit Do
                End If

                For Each drVersion In dtsVersion.Rows
                    Dim strAktion As String = DataConvert.ReadString(drVersion("VER_AKTION"))
                    Dim strDatei As String = DataConvert.ReadString(drVersion("VER_DATEI"))
                    Dim _text As String = DataConvert.ReadString(drVersion("VER_TEXT"))

                    ' Only the part before the first * is kept, and it is compared with StartsWith
                    ' against the upper-case keys, so anything after the * is ignored. For
                    ' example, VIEW_* becomes VIEW_ and matches VIEW_A and VIEW_B, in dictionary
                    ' order.
                    If strDatei.IndexOf("*") >= 0 Then
                        strDatei = strDatei.Substring(0, strDatei.IndexOf("*"))
                        For Each _kvp As KeyValuePair(Of String, String) In dicFiles
                            If _kvp.Key.StartsWith(strDatei) Then
                                ExecuteAzure(strAktion, _kvp.Value, _kvp.Key, _text, dbcVersion)
                            End If
                        Next

                    Else
                        ' Call and Execute steps have no script in the archive and run without one.
                        ExecuteAzure(strAktion, If(strAktion = "Call" OrElse strAktion = "Execute", "", dicFiles(strDatei.ToUpper)), strDatei, _text, dbcVersion)

                    End If

                    ' The row is marked done after its script or scripts return. An exception
                    ' skips this and leaves the row pending.
                    dbcVersion.CommandText = "update ST_VERSION set VER_ERLEDIGT = 1 where VER_ID = " & DataConvert.Write(drVersion("VER_ID"))
                    dbcVersion.Execute()
                Next

            Loop

            ' There is no Finish call here, because nothing was written to disk.
            If Splash IsNot Nothing Then
                Splash.InfoText = ""
            End If

        Catch exp As System.Exception
            MessageBox.Show("Fehler beim Erstellen der Datenbank." & vbNewLine & vbNewLine & exp.Message, _
                            "Datenbank erstellen", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        End Try
    End Sub

    ' *********************************************************************************
    '
    ' Vollständigen Namen der Verbindungsdatei ermitteln
    '
    ' Parameter:
    ' - keine
    '
    ' Rückgabewert:
    ' - Name der Verbindungsdatei
    '
    ' *********************************************************************************
    Public Function GetConnectionFile() As String
        Dim strResult As String = ConnectionFileName
        Dim intPos As Integer

        ' In VB, a string comparison treats Nothing like "", so this test fails for both an unset
        ' and an empty name.
        If strResult > "" AndAlso File.Exists(strResult) Then
            Return strResult

            'Zuerst im Exe-Verzeichnis prüfen
        Else
            Try
                ' connect.ini beside the executable takes priority over the user data folder. Any
                ' exception while probing is ignored.
                strResult = Application.StartupPath.TrimEnd("\"c) & "\connect.ini"
                If File.Exists(strResult) Then
                    Return strResult
                End If
            Catch
            End Try

            ' UserAppDataPath ends in a product and version folder that WinForms creates when it
            ' is read. The code tries to delete that version folder and then the ProductName
            ' folder. Directory.Delete removes only empty folders, so a non-empty one throws into
            ' the empty Catch.
            strResult = Application.UserAppDataPath
            intPos = strResult.IndexOf(ProductName)
            If intPos >= 0 Then
                Try
                    Directory.Delete(strResult)
                    strResult = strResult.Substring(0, intPos + ProductName.Length)
                    Directory.Delete(strResult)
                Catch
                End Try
                ' The path is cut just before ProductName whether or not the deletions worked. For
                ' example, ...\Roaming\Co\Prod\1.0 with ProductName Prod becomes ...\Roaming\Co\.
                strResult = strResult.Substring(0, intPos)

                'Win7 ?
            Else
                ' A doubled backslash marks an empty path segment. Everything from it on is
                ' dropped and "Priderex" is used as the folder instead.
                intPos = strResult.IndexOf("\\")
                ' Only this branch appends the fixed folder name; otherwise the value returned by
                ' UserAppDataPath is used as it stands.
                If intPos >= 0 Then
                    strResult = strResult.Substring(0, intPos)
                    strResult = strResult.TrimEnd("\"c) & "\Priderex\"
                End If
            End If

            ' If the folder worked out above does not exist, the executable's folder is used as
            ' the base instead.
            If Not Directory.Exists(strResult) Then
                strResult = Application.StartupPath
            End If

            ' ProductPath becomes a subfolder of the base, created when absent, and connect.ini is
            ' expected inside it.
            strResult = strResult.TrimEnd("\"c) & "\" & ProductPath & "\"
            If Not Directory.Exists(strResult) Then
                Directory.CreateDirectory(strResult)
            End If

            If Directory.Exists(strResult) Then
                Return strResult & "connect.ini"
            Else
                ' Without a folder, a bare file name is returned, which resolves against the
                ' current directory.
                Return "connect.ini"
            End If
        End If
    End Function

    ' *********************************************************************************
    '
    ' Aktion zum Update ausführen
    '
    ' Parameter:
    ' - aktion Name der Aktion
    ' - path Pfad der Scriptdatei
    ' - datei Name der Scriptdatei
    ' - dbcBoot Database Boot Command
    '
    ' Rückgabewert:
    ' - keiner
    '
    ' *********************************************************************************
    Public Sub Execute(ByVal aktion As String, ByVal path As String, ByVal datei As String, ByVal text As String, ByVal dbcBoot As DbCommand)

        ' The progress line shows the step's VER_TEXT when it is non-empty, and the script name
        ' otherwise.
        If Splash IsNot Nothing Then
            If text > "" Then
                Splash.InfoText = text
            Else
                Splash.InfoText = datei
            End If
        End If

        ' Each action sets a progress colour and a handler. Create, Run and Update all run the
        ' same ExecuteScript call and differ only in colour. An unknown action does nothing, yet
        ' the caller still marks the row done.
        Select Case aktion
            Case "Call"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.DarkOrange
                End If
                ' The name is upper-cased, so the match ignores case. Names other than these two
                ' do nothing.
                Select Case datei.ToUpper
                    Case "VB_LIZENZ_200_1"
                        VB_Lizenz_200_1()

                    Case "VB_MIGRATE_200_1"
                        VB_Migrate_200_1()
                End Select

            Case "Create"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.Blue
                End If
                DbCommand.ExecuteScript(path & datei & ".sql", False)

            Case "Delete"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.Firebrick
                End If
                ' Delete steps run only the header part of their script, through
                ' ExecuteScriptHeader.
                DbCommand.ExecuteScriptHeader(path & datei & ".sql")

            Case "Execute"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.Green
                End If
                ' The shared boot command has its CommandText replaced to call the stored
                ' procedure named in the row. The callers set CommandText again before marking the
                ' row done.
                dbcBoot.CommandText = "exec " & datei
                dbcBoot.Execute()

            Case "Run"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.OrangeRed
                End If
                DbCommand.ExecuteScript(path & datei & ".sql", False)

            Case "Update"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.BlueViolet
                End If
                DbCommand.ExecuteScript(path & datei & ".sql", False)

            Case "RunFull"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.OrangeRed
                End If
                ' RunFull is the only action that passes its file to ExecuteComplete instead of
                ' ExecuteScript.
                DbCommand.ExecuteComplete(path & datei & ".sql")

        End Select
    End Sub

    ' *********************************************************************************
    '
    ' Aktion zum Update ausführen
    '
    ' Parameter:
    ' - aktion Name der Aktion
    ' - cmdText Inhalt der Scriptdatei
    ' - datei Name der Scriptdatei
    ' - dbcBoot Database Boot Command
    '
    ' Rückgabewert:
    ' - keiner
    '
    ' *********************************************************************************
    Public Sub ExecuteAzure(ByVal aktion As String, ByVal cmdText As String, ByVal datei As String, ByVal text As String, ByVal dbcBoot As DbCommand)

        ' Same dispatch as Execute, but each script arrives as text from the zip dictionary
        ' instead of as a path. Call and Execute steps receive an empty text.
        If Splash IsNot Nothing Then
            If text > "" Then
                Splash.InfoText = text
            Else
                Splash.InfoText = datei
            End If
        End If

        Select Case aktion
            Case "Call"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.DarkOrange
                End If
                Select Case datei.ToUpper
                    Case "VB_LIZENZ_200_1"
                        VB_Lizenz_200_1()

                    Case "VB_MIGRATE_200_1"
                        VB_Migrate_200_1()
                End Select

            Case "Create"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.Blue
                End If
                ' Create, Run and Update again differ only in the colour shown.
                DbCommand.ExecuteScriptText(cmdText, False)

            Case "Delete"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.Firebrick
                End If
                DbCommand.ExecuteScriptHeaderText(cmdText)

            Case "Execute"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.Green
                End If
                dbcBoot.CommandText = "exec " & datei
                dbcBoot.Execute()

            Case "Run"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.OrangeRed
                End If
                DbCommand.ExecuteScriptText(cmdText, False)

            Case "Update"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.BlueViolet
                End If
                DbCommand.ExecuteScriptText(cmdText, False)

            Case "RunFull"
                If Splash IsNot Nothing Then
                    Splash.InfoColor = Color.OrangeRed
                End If
                ' RunFull sends the whole script text as one ExecuteNonQuery call, where the
                ' file-based version uses ExecuteComplete.
                DbCommand.ExecuteNonQuery(cmdText, False)
        End Select
    End Sub

    ' *********************************************************************************
    '
    ' Prüfen, ob die Tabelle bereits vorhanden ist
    '
    ' Parameter:
    ' - table Name der Tabelle
    '
    ' Rückgabewert:
    ' - True/False
    '
    ' *********************************************************************************
    Public Function Exists(ByVal table As String) As Boolean
        ' With ShowErrors off, the probe query runs quietly and any error counts as "missing".
        ' That includes a failed connection or a missing permission, not just an absent table, and
        ' a view with the name also counts as present.
        Dim dbc As New DbCommand

        dbc.ShowErrors = False
        dbc.CommandText = "select count(1) from " & table
        dbc.Execute()

        Return Not dbc.HasErrors
    End Function

    ' *********************************************************************************
    '
    ' Vorbereitung löschen
    '
    ' Parameter:
    ' - path Pfad der Dateien
    '
    ' Rückgabewert:
    ' - keiner
    '
    ' *********************************************************************************
    Private Sub Finish(ByVal path As String)

        ' Deletes the files directly inside the folder and then the folder itself.
        ' Directory.Delete throws if subfolders remain, and in Create and Update that exception
        ' lands in their Catch.
        If Splash IsNot Nothing Then
            Splash.InfoText = ""
        End If

        For Each file As String In System.IO.Directory.GetFiles(path)
            System.IO.File.Delete(file)
        Next
        Directory.Delete(path)
    End Sub


    ' *********************************************************************************
    '
    ' Eigenen Rechner als Server überprüfen
    '
    ' Parameter:
    ' - dataSource Datenquelle
    '
    ' Rückgabewert:
    ' - True/False
    '
    ' *********************************************************************************
    Public Function IsLocalServer(ByVal dataSource As String) As Boolean
        ' Both names are resolved through DNS. The server counts as local if any of its addresses
        ' equals one of this machine's addresses.
        Dim strHostName As String = Dns.GetHostName
        Dim ipeHostEntry As IPHostEntry = Dns.GetHostEntry(strHostName)
        Dim strServer As String = ""
        Dim ipeDataSource As IPHostEntry = Nothing
        Dim intPos As Integer

        ' Only the host part before an instance name counts. For example, "(local)\TELTEVEX"
        ' gives "(local)", which, like ".", stands for this machine's host name.
        intPos = dataSource.IndexOf("\"c)
        ' The test is > 0, so a data source starting with a backslash is kept whole as the server
        ' name.
        If intPos > 0 Then
            strServer = dataSource.Substring(0, intPos)
        Else
            strServer = dataSource
        End If

        If strServer = "(local)" OrElse strServer = "." Then
            strServer = strHostName
        End If

        ' A server name that does not resolve counts as not local, and no exception escapes.
        Try
            ipeDataSource = Dns.GetHostEntry(strServer)
        Catch exp As System.Exception
            Return False
        End Try

        ' Each pair of addresses is compared, and the first match returns True.
        For Each ipa As IPAddress In ipeHostEntry.AddressList
            For Each ipd As IPAddress In ipeDataSource.AddressList
                If ipd.Equals(ipa) Then
                    Return True
                End If
            Next
        Next

        Return False
    End Function

    ' *********************************************************************************
    '
    ' Vorbereitung für die Erstellung oder Aktualisierung der Datenbank
    '
    ' Parameter:
    ' - keine
    '
    ' Rückgabewert:
    ' - Pfad der Scriptdateien
    '
    ' *********************************************************************************
    Private Function Prepare() As String
        ' The extraction folder is database\ beside the connection file. If the connection path
        ' has no backslash, the executable's folder is used instead.
        Dim strPath As String, intIndex As Integer
        Dim fs As FileStream, zs As ICSharpCode.SharpZipLib.Zip.ZipInputStream, ze As ICSharpCode.SharpZipLib.Zip.ZipEntry
        Dim strFileName As String, lngLength As Long, intCount As Integer
        Dim otp As FileStream, buf(2047) As Byte

        If Splash IsNot Nothing Then
            Splash.StatusText = "Dateien vorbereiten..."
        End If

        strPath = GetConnectionFile()
        intIndex = strPath.LastIndexOf("\")
        If intIndex >= 0 Then
            strPath = strPath.Substring(0, intIndex + 1)
        Else
            strPath = Application.StartupPath
            ' Guarantees a trailing backslash before database\ is appended.
            If CStr(strPath.Chars(strPath.Length - 1)) <> "\" Then
                strPath &= "\"
            End If
        End If

        strPath &= "database\"
        If Not Directory.Exists(strPath) Then
            Directory.CreateDirectory(strPath)
        End If

        ' Database.zip lies beside this assembly, in the program's folder, whatever the current
        ' directory is.
        fs = File.OpenRead(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "Database.zip"))
        ' ZipInputStream reads the entries one after another. Each entry's name is appended to the
        ' folder unchanged.
        zs = New ICSharpCode.SharpZipLib.Zip.ZipInputStream(fs)
        ze = zs.GetNextEntry()
        While ze IsNot Nothing
            strFileName = strPath & ze.Name
            ' Copying uses the 2048-byte buffer and stops once Size bytes are written or Read
            ' returns nothing more.
            lngLength = ze.Size

            ' FileMode.Create overwrites any file left by an earlier run.
            otp = New FileStream(strFileName, FileMode.Create)
            While lngLength > 0
                intCount = zs.Read(buf, 0, buf.Length)
                If intCount <= 0 Then
                   Exit While
                End If
                lngLength -= intCount
                otp.Write(buf, 0, intCount)
            End While

            otp.Close()
            ze = zs.GetNextEntry()
        End While
        zs.Close()

        ' The returned folder ends in a backslash, which callers rely on when they concatenate
        ' script names.
        Return strPath
    End Function

    ''' <summary>
    ''' Reads every zip entry fully into a string, decoding it with Encoding.Default. Nothing is
    ''' written to disk.
    ''' </summary>
    Private Function PrepareAzure() As Dictionary(Of String, String)
        Dim fs As FileStream
        Dim dicFiles As New Dictionary(Of String, String)
        Dim strName As String

        If Splash IsNot Nothing Then
            Splash.StatusText = "Dateien vorbereiten..."
        End If

        fs = File.OpenRead(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "Database.zip"))

        Using zs As System.IO.Compression.ZipArchive = New System.IO.Compression.ZipArchive(fs, System.IO.Compression.ZipArchiveMode.Read)
            For Each zi As System.IO.Compression.ZipArchiveEntry In zs.Entries
                Dim sr As New StreamReader(zi.Open(), System.Text.Encoding.Default)

                ' Keys are upper case. When .SQL occurs after the first character, the last four
                ' characters are cut, so SQL_BOOT.sql becomes SQL_BOOT.
                strName = zi.Name.ToUpper
                If strName.IndexOf(".SQL") > 0 Then
                    strName = strName.Substring(0, strName.Length - 4)
                End If

                ' zi.Name has no directory part, so equal names in different zip folders collide.
                ' Dictionary.Add then throws ArgumentException, which reaches the caller's Catch.
                dicFiles.Add(strName, sr.ReadToEnd)
                sr.Close()
            Next
        End Using

        fs.Close()

        Return dicFiles
    End Function

    Private Function RunScAsAdmin(ByVal arguments As String) As Integer
        ' The runas verb with shell execute starts sc.exe elevated behind a UAC prompt. If the
        ' user declines, Process.Start throws a Win32Exception, which is not caught here.
        Dim p As Process = Process.Start(New ProcessStartInfo() With {.FileName = "sc.exe", .Arguments = arguments, .Verb = "runas", .UseShellExecute = True})

        ' sc.exe has no window, so WaitForInputIdle throws InvalidOperationException and
        ' WaitForExit is skipped. The loop then keeps polling HasExited until the process ends.
        While Not p.HasExited
            Try
                p.WaitForInputIdle()
                p.WaitForExit()
            Catch exp As System.Exception

            End Try
        End While
        Return p.ExitCode
    End Function

    ' *********************************************************************************
    '
    ' Update durchführen
    '
    ' Parameter:
    ' - keine
    '
    ' Rückgabewert:
    ' - keiner
    '
    ' *********************************************************************************
    Public Sub Update()
        Dim strPath As String
        Dim dtsVersion As DbDataSet
        Dim dbcVersion As DbCommand
        Dim drVersion As DataRow

        ' Azure mode works from the in-memory dictionary and skips Finish.
        If AzureFlag = 1 Then
            UpdateAzure()
            Return
        End If

        Try
            strPath = Prepare()

            If Splash IsNot Nothing Then
                Splash.StatusText = "Datenbank aktualisieren..."
            End If

            ' The bootstrap scripts run again before any pending row is read, just as in Create.
            DbCommand.ExecuteScript(strPath & "SQL_ALTER_VERSION.sql", False)
            DbCommand.ExecuteScript(strPath & "SQL_BOOT.sql", False)

            ' Unlike Create, there is no prompt about existing data, and only one row is fetched
            ' per pass. A step's own new rows are therefore considered before the next existing
            ' row.
            Do
                dtsVersion = New DbDataSet
                ' Rows are ordered by level first and then id. For example, a row at level 1 with
                ' id 9 runs before a row at level 2 with id 5.
                dbcVersion = New DbCommand("select top 1 * from ST_VERSION" & _
                                           " where VER_ERLEDIGT = 0" & _
                                           " and VER_NUMMER <= " & DataConvert.Write(DbVersion.RequiredDbVersion) & _
                                           " order by VER_LEVEL, VER_ID")
                dbcVersion.Fill(dtsVersion.DataSet)
                If dbcVersion.HasErrors Then
                    Exit Do
                End If

                If dtsVersion.Rows.Count = 0 Then
                    Exit Do
                End If

                For Each drVersion In dtsVersion.Rows
                    Dim strAktion As String = DataConvert.ReadString(drVersion("VER_AKTION"))
                    Dim strDatei As String = DataConvert.ReadString(drVersion("VER_DATEI"))
                    Dim _text As String = DataConvert.ReadString(drVersion("VER_TEXT"))

                    If strDatei.IndexOf("*") >= 0 Then
                        For Each strTempFile As String In Directory.GetFiles(strPath, strDatei)
                            Dim intIndex As Integer = strTempFile.LastIndexOf("\")
                            If intIndex >= 0 Then
                                strTempFile = strTempFile.Substring(intIndex + 1)
                            End If
                            intIndex = strTempFile.ToUpper.LastIndexOf(".SQL")
                            If intIndex >= 0 Then
                                strTempFile = strTempFile.Substring(0, intIndex)
                            End If
                            Execute(strAktion, strPath, strTempFile, _text, dbcVersion)
                        Next

                    Else
                        Execute(strAktion, strPath, strDatei, _text, dbcVersion)
                    End If

                    ' The row is marked done only after Execute returns. An exception skips this
                    ' and leaves the row pending for the next run.
                    dbcVersion.CommandText = "update ST_VERSION set VER_ERLEDIGT = 1 where VER_ID = " & DataConvert.Write(drVersion("VER_ID"))
                    dbcVersion.Execute()
                Next

            Loop

            If Splash IsNot Nothing Then
                Splash.InfoText = ""
            End If

            ' Deletes the extracted scripts only when every pending step succeeded.
            Finish(strPath)

        Catch exp As System.Exception
            MessageBox.Show("Fehler beim Aktualisieren der Datenbank." & vbNewLine & vbNewLine & exp.Message, _
                            "Datenbank aktualisieren", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors Update using in-memory scripts, but sets no status text before the steps run.
    ''' </summary>
    Public Sub UpdateAzure()
        Dim dicFiles As Dictionary(Of String, String)
        Dim dtsVersion As DbDataSet
        Dim dbcVersion As DbCommand
        Dim drVersion As DataRow

        Try
            dicFiles = PrepareAzure()

            DbCommand.ExecuteScriptText(dicFiles("SQL_ALTER_VERSION"), False)
            DbCommand.ExecuteScriptText(dicFiles("SQL_BOOT"), False)

            Do
                dtsVersion = New DbDataSet
                dbcVersion = New DbCommand("select top 1 * from ST_VERSION" & _
                                           " where VER_ERLEDIGT = 0" & _
                                           " and VER_NUMMER <= " & DataConvert.Write(DbVersion.RequiredDbVersion) & _
                                           " order by VER_LEVEL, VER_ID")
                dbcVersion.Fill(dtsVersion.DataSet)
                If dbcVersion.HasErrors Then
                    Exit Do
                End If

                If dtsVersion.Rows.Count = 0 Then
                    Exit Do
                End If

                For Each drVersion In dtsVersion.Rows
                    Dim strAktion As String = DataConvert.ReadString(drVersion("VER_AKTION"))
                    Dim strDatei As String = DataConvert.ReadString(drVersion("VER_DATEI"))
                    Dim _text As String = DataConvert.ReadString(drVersion("VER_TEXT"))

                    ' Same prefix matching as in CreateAzure: the text after the first * is
                    ' dropped, and StartsWith is compared against the upper-case keys.
                    If strDatei.IndexOf("*") >= 0 Then
                        strDatei = strDatei.Substring(0, strDatei.IndexOf("*"))
                        For Each _kvp As KeyValuePair(Of String, String) In dicFiles
                            If _kvp.Key.StartsWith(strDatei) Then
                                ExecuteAzure(strAktion, _kvp.Value, _kvp.Key, _text, dbcVersion)
                            End If
                        Next

                    Else
                        ' Call and Execute steps get an empty script text. Any other action whose
                        ' name is missing from the dictionary throws KeyNotFoundException, which
                        ' the Catch reports.
                        ExecuteAzure(strAktion, If(strAktion = "Call" OrElse strAktion = "Execute", "", dicFiles(strDatei.ToUpper)), strDatei, _text, dbcVersion)

                    End If

                    dbcVersion.CommandText = "update ST_VERSION set VER_ERLEDIGT = 1 where VER_ID = " & DataConvert.Write(drVersion("VER_ID"))
                    dbcVersion.Execute()
                Next

            Loop

            If Splash IsNot Nothing Then
                Splash.InfoText = ""
            End If

        Catch exp As System.Exception
            MessageBox.Show("Fehler beim Aktualisieren der Datenbank." & vbNewLine & vbNewLine & exp.Message, _
                            "Datenbank aktualisieren", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        End Try
    End Sub

    ' *********************************************************************************
    '
    ' Inbox - Datei anlegen oder XmlDll aufrufen
    '
    ' Parameter:
    ' - key XML
    ' - data XML
    ' - newKey: Returnwert vom XML
    ' - len: Returnwert vom XML
    '
    ' Rückgabewert:
    ' - Ergebnis
    '
    ' *********************************************************************************
    Public Function UpdateInbox(ByVal key As String, ByVal data As String, ByVal newKey As StringBuilder, ByVal len As Integer) As Integer
        ' With no inbox folder configured, UpdateXml is called and its result returned. Otherwise
        ' the request is written to a file, len is returned unchanged, and newKey is left
        ' untouched.
        Dim strTempFile As String
        Dim rtn As Integer
        Dim swtInbox As StreamWriter = Nothing

        If Config.Config.InboxPath = "" Then
            rtn = XmlDll.UpdateXml(key, data, newKey, len)
        Else
            ' Removing CRLF pairs keeps each value on its Key= or Data= line. A lone CR or LF is
            ' not removed.
            key = key.Replace(vbNewLine, "")
            data = data.Replace(vbNewLine, "")

            strTempFile = ""
            Do
                ' The name is the clock ticks modulo 100000000, so at most eight digits. For
                ' example, ticks ending in 12345678 give 12345678.ini. The loop retries until it
                ' finds a name that does not exist yet.
                strTempFile = Config.Config.InboxPath.TrimEnd("\"c) & "\" & (DateTime.Now.Ticks Mod 100000000).ToString & ".ini"
            Loop While File.Exists(strTempFile)

            ' append is False, and StreamWriter then writes UTF-8 without a byte order mark.
            swtInbox = New StreamWriter(strTempFile, False)
            swtInbox.WriteLine("[UpdateXml]")
            swtInbox.WriteLine("Key=" & key)
            swtInbox.WriteLine("Data=" & data)
            swtInbox.Close()

            rtn = len
        End If

        Return rtn
    End Function

    ' *********************************************************************************
    '
    ' Lizenz 2.00.1
    '
    ' Parameter:
    ' - keine
    '
    ' Rückgabewert:
    ' - keiner
    '
    ' *********************************************************************************
    Public Sub VB_Lizenz_200_1()
        ' Logs in as user SUPER with an empty password through PRC_INSERT_ANMELDUNG and reads the
        ' login data back from the output parameters. On success it reads the license against this
        ' server's hash, then removes the login record again.
        Dim dtsResult As DbDataSet
        Dim dbcLogin As DbCommand

        ' The shared user name is set before the call because it feeds @kurz. On success it is
        ' replaced by the @ben_kurz output.
        DbConnection.UserName = "SUPER"

        dtsResult = New DbDataSet

        dbcLogin = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ANMELDUNG")
        dbcLogin.Parameters.Add(New DbParameter("@kurz", DbConnection.UserName))
        dbcLogin.Parameters.Add(New DbParameter("@passwort", GetType(String)))
        dbcLogin.Parameters.Add(New DbParameter("@id", GetType(Integer), ParameterDirection.Output))
        dbcLogin.Parameters.Add(New DbParameter("@ben_id", GetType(Integer), ParameterDirection.Output))
        dbcLogin.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), ParameterDirection.Output, 20))
        dbcLogin.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime), ParameterDirection.Output))
        ' The password parameter was declared only by type and is filled with an empty string
        ' here.
        dbcLogin.GetParameter("@passwort").ValueObject = ""
        dbcLogin.TableName = "ST_ANMELDUNG"
        dbcLogin.HasResult = False
        dbcLogin.ShowErrors = False

        dtsResult.DataSet = dbcLogin.Execute()

        If Not dbcLogin.HasErrors Then
            DbConnection.LoginKey = DataConvert.ReadInteger(dbcLogin.GetParameter("@id").ValueObject)
            DbConnection.UserName = dbcLogin.GetParameter("@ben_kurz").Value
            DbConnection.LoginTime = DataConvert.ReadDateTime(dbcLogin.GetParameter("@anm_zeit").ValueObject)

            ' Nothing stands for DateTime.MinValue here, so only a returned login time other than
            ' that one counts as a login.
            If DateTime.Compare(DbConnection.LoginTime, Nothing) <> 0 Then
                ' A missing ANM_HOSTNAME column in the result is ignored.
                Try
                    DbConnection.HostName = dtsResult.GetString("ANM_HOSTNAME")
                Catch
                End Try

                ' The product code comes from the server hash for the given name, and License.Read
                ' then uses the shared license fields.
                FormBase.ProductCode = Priderex.Common.DbCommand.DefaultConnection.GetServerHash("TelteVex")
                License.Read(FormBase.LicenseKey, FormBase.LicenseCode, FormBase.CustomerCode)

                ' Deletes the login row identified by the key just received. The shared LoginKey,
                ' UserName and LoginTime values stay set.
                dbcLogin = New DbCommand(CommandType.StoredProcedure, "PRC_DELETE_ANMELDUNG")
                dbcLogin.Parameters.Add(New DbParameter("@id", DbConnection.LoginKey))
                dbcLogin.HasResult = False
                dbcLogin.Execute()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites LEI_FARBE in every ST_LEISTUNG row from the colour name in LEI_FARBNAME, one update
    ''' per row.
    ''' </summary>
    Public Sub VB_Migrate_200_1()
        Dim dtsUpdate As New DbDataSet
        Dim dbcUpdate As New DbCommand("select * from ST_LEISTUNG")
        Dim dbc As DbCommand
        Dim clr As Color
        Dim drUpdate As DataRow

        dbcUpdate.Fill(dtsUpdate.DataSet)
        If dbcUpdate.HasErrors Then
            Exit Sub
        End If

        dbc = New DbCommand()
        For Each drUpdate In dtsUpdate.Rows
            ' Color.FromName accepts known colour names. An unknown or empty name yields a colour
            ' whose ToArgb is 0, and that 0 is stored.
            clr = Color.FromName(DataConvert.ReadString(drUpdate("LEI_FARBNAME")))
            ' ToArgb gives a signed integer, so Red (alpha 255) is stored as -65536.
            dbc.CommandText = "update ST_LEISTUNG set LEI_FARBE = " & clr.ToArgb.ToString & _
                              " where LEI_ID = " & DataConvert.Write(drUpdate("LEI_ID"))
            dbc.Execute()
        Next
    End Sub

    ' *********************************************************************************
    '
    ' Datenbank sichern
    '
    ' Parameter:
    ' - Base
    '
    ' Rückgabewert:
    ' - keiner
    '
    ' *********************************************************************************
    Public Sub Backup(ByVal base As FormBase)
        Dim dlgBackup As SicherungDialog

        ' Nothing happens unless the current user has right D. After that, the backup dialog opens
        ' only when the default connection's CheckLocal passes, and otherwise the user is told
        ' backups are possible only on the server.
        If base.CheckRights("D", True) Then
            If DbCommand.DefaultConnection.CheckLocal Then
                dlgBackup = New SicherungDialog()
                dlgBackup.ShowDialog()
            Else
                MessageBox.Show("Die Datensicherung ist nur am Server möglich.", _
                                "Sichern", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
            End If
        End If
    End Sub

End Module
