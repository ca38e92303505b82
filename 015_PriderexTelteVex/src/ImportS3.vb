' Imports person records from an ODBC data source on a timer. S3Settings reads config.ini at
' startup: the DSN, the client list, the timer interval, a validity date per status and the
' database login. It can also write the validity dates back. S3Import logs in, keeps one
' S3PersonReader and runs an import on every timer tick, skipping a tick while a run is still
' active. The reader filters rows by status and by change time against the stored validity date,
' and it tracks the newest change time per status. On Close it copies those times into the
' settings and saves them, so the next run starts where this one ended.
Imports System.Data.Odbc
Imports System.Timers
Imports System.Text
Imports System.Xml
Imports System.Collections
Imports System.Windows.Forms
Imports Priderex.Common

Public Class S3Settings

    ''' <summary>
    ''' Parsed from the [connection] section. A value that is not an integer makes Integer.Parse
    ''' throw out of the constructor, because only FileNotFoundException is caught there.
    ''' </summary>
    Public Autostart As Integer
    Public DSN As String
    Public IniFileName As String

    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Client keys to import into. Each person row is written once per entry, and the list is
    ''' filled from the database when config.ini names none.
    ''' </summary>
    Public Mandanten As New ArrayList
    ''' <summary>
    ''' Keys are status numbers from the [import] section. A row is read only if its status is a key
    ''' here or the key "*ALLE*" exists.
    ''' </summary>
    Public Status As New Hashtable
    ''' <summary>
    ''' Seconds between timer ticks. OnStart multiplies it by 1000, so the default 30 gives a 30000
    ''' ms timer.
    ''' </summary>
    Public TimerInterval As Integer = 30
    ''' <summary>
    ''' Maps a status number to the lowest change time still imported. DateTime.MinValue means
    ''' everything is imported.
    ''' </summary>
    Public Validity As New Hashtable

    ' Konstruktor
    Public Sub New()
        Dim conn As DbConnection = New DbConnection
        Dim reader As IniReader

        IniFileName = Application.StartupPath.TrimEnd("\"c) + "\config.ini"
        Try
            reader = New IniReader(IniFileName)
            While reader.Read
                Select Case reader.Section.ToLower
                    Case "connection"
                        Select Case reader.Name.ToLower
                            Case "autostart"
                                Autostart = Integer.Parse(reader.Value)
                            Case "dsn"
                                DSN = reader.Value
                            Case "mandant"
                                Mandanten.Add(reader.Value)
                            Case "timer"
                                TimerInterval = Integer.Parse(reader.Value)
                        End Select
                    Case "validity"
                        ' An empty value is skipped here. Every status listed under [import] still
                        ' gets DateTime.MinValue below, so an empty date means import everything.
                        If reader.Value > "" Then
                            ' The [import] section may come before [validity] and has then already
                            ' added MinValue, so an existing key is overwritten rather than added
                            ' again.
                            If Validity.ContainsKey(reader.Name) Then
                                Validity(reader.Name) = DateTime.Parse(reader.Value)
                            Else
                                Validity.Add(reader.Name, DateTime.Parse(reader.Value))
                            End If
                        End If
                    Case "import"
                        ' Hashtable.Add throws on a key that is already present, so each status
                        ' may appear only once in [import].
                        Status.Add(reader.Name, reader.Value)
                        If Not Validity.ContainsKey(reader.Name) Then Validity.Add(reader.Name, DateTime.MinValue)
                    Case "teltevex"
                        Select Case reader.Name.ToLower
                            Case "server", "datasource"
                                conn.DataSource = reader.Value
                            Case "database", "initialcatalog"
                                conn.InitialCatalog = reader.Value
                            Case "user", "userid"
                                conn.UserId = reader.Value
                            Case "pass", "password"
                                conn.Password = reader.Value
                        End Select
                End Select
            End While
            reader.Close()
        Catch e As System.IO.FileNotFoundException
            MessageBox.Show("Datei " + IniFileName + " nicht gefunden.", "S3Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' Set after parsing so that the fallback query below, and every later DbCommand, uses the
        ' [teltevex] login. This happens even when the file was missing.
        DbCommand.DefaultConnection = conn
        ' With no configured client, the first active client by MAN_ID is used. That keeps the
        ' loop in InsertFromS3 from running zero times.
        If Mandanten.Count = 0 Then Mandanten.Add(DataConvert.ReadString(DbCommand.ExecuteScalar("select top 1 MAN_IK from ST_MANDANT where MAN_STATUS = 'A' order by MAN_ID", True)))
    End Sub

    ''' <summary>
    ''' Writes only the [Validity] section. MinValue becomes an empty string, which the constructor
    ''' turns back into MinValue on the next start. Other dates are stored as a short date in the
    ''' current culture, with the time dropped. Rows changed earlier on the same day as the stored
    ''' date therefore pass the &gt;= test again after a restart.
    ''' </summary>
    Public Sub Save()
        Dim entry As System.Collections.DictionaryEntry

        For Each entry In Validity
            If CDate(entry.Value) = DateTime.MinValue Then
                WritePrivateProfileString("Validity", entry.Key.ToString, "", IniFileName)
            Else
                WritePrivateProfileString("Validity", entry.Key.ToString, CType(entry.Value, DateTime).ToShortDateString, IniFileName)
            End If
        Next
    End Sub

End Class

Public Class S3Import

    ''' <summary>
    ''' Shared, so the ini file is read once when S3Import is first used. The reader classes also
    ''' use this instance for the DSN, the statuses and the validity dates.
    ''' </summary>
    Public Shared Settings As New S3Settings

    ' Anmeldedaten
    Private ActiveFlag As Boolean
    Private PersonReader As S3PersonReader = Nothing
    Private ImportTimer As System.Timers.Timer
    Private LogControl As Windows.Forms.Control = Nothing
    ''' <summary>
    ''' Zero means not logged in. OnStart treats a zero result from Login as failure, and OnStop
    ''' only calls Logout when it is not zero.
    ''' </summary>
    Private CurrentLoginKey As Integer = 0
    Private CurrentLoginTime As DateTime
    Private StatusControl As Windows.Forms.Control = Nothing
    Private WaitTimer As System.Timers.Timer
    ''' <summary>
    ''' Guards ActiveFlag and StopRequested between the timer threads and OnStop.
    ''' </summary>
    Private ImportLock As New Object
    Private StopRequested As Boolean = False

    Private Delegate Sub SetTextDelegate(ByVal ctl As Windows.Forms.Control, ByVal text As String, ByVal append As Boolean)

    Private LoginUserName As String = "XML"
    Private LoginPassword As String = ""

    ''' <summary>
    ''' Calls PRC_INSERT_ANMELDUNG with the encrypted password and reads the session id and login
    ''' time from output parameters. loginKey is reset to 0 first, so any error leaves it at 0.
    ''' </summary>
    Public Shared Sub Login(ByVal userName As String, ByVal password As String, ByRef loginKey As Integer, ByRef loginTime As DateTime)
        Dim cmd As DbCommand

        loginKey = 0
        cmd = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ANMELDUNG")
        cmd.ShowErrors = False
        cmd.HasResult = False
        cmd.Parameters.Add(New DbParameter("@kurz", GetType(String), userName))
        cmd.Parameters.Add(New DbParameter("@passwort", GetType(String), Priderex.Common.Password.Encrypt(password)))
        cmd.Parameters.Add(New DbParameter("@id", GetType(Integer), ParameterDirection.Output))
        cmd.Parameters.Add(New DbParameter("@ben_id", GetType(Integer), ParameterDirection.Output))
        cmd.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), ParameterDirection.Output, 20))
        cmd.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime), ParameterDirection.Output))
        cmd.Execute()
        If Not cmd.HasErrors Then
            loginKey = DataConvert.ReadInteger(cmd.GetParameter("@id").ValueObject)
            loginTime = DataConvert.ReadDateTime(cmd.GetParameter("@anm_zeit").ValueObject)
        End If
    End Sub

    Public Shared Sub Logout(ByVal loginKey As Integer)
        Dim cmd As DbCommand

        cmd = New DbCommand(CommandType.StoredProcedure, "PRC_DELETE_ANMELDUNG")
        cmd.ShowErrors = False
        cmd.Parameters.Add(New DbParameter("@id", GetType(Integer), loginKey))
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' Timer callbacks run off the UI thread. When that is the case, the call is posted back to the
    ''' control's thread through BeginInvoke, where it runs again and then sets or appends the text.
    ''' </summary>
    Private Sub SetControlText(ByVal ctl As Windows.Forms.Control, ByVal text As String, ByVal append As Boolean)
        If ctl.InvokeRequired Then
            ctl.BeginInvoke(New SetTextDelegate(AddressOf SetControlText), New Object() {ctl, text, append})
        ElseIf append Then
            ctl.Text += text
        Else
            ctl.Text = text
        End If
    End Sub

    ''' <summary>
    ''' Returns silently when Open fails, with the reason left in PersonReader.LastError. The
    ''' Finally always calls Close, and Close also saves the validity times reached so far.
    ''' </summary>
    Private Sub DoImport()
        If Not PersonReader.Open() Then Return
        Try
            ' StopRequested is checked before every row, so a stop ends the run after the current
            ' row.
            While Not StopRequested AndAlso PersonReader.Read
                ' Read sets Nachname to Nothing for rows it filters out, and Nothing compares as
                ' empty. Filtered rows and rows without a surname are therefore skipped.
                If PersonReader.Nachname > "" Then
                    If S3PersonReader.InsertFromS3(PersonReader) Then
                        If Not LogControl Is Nothing Then
                            SetControlText(LogControl, PersonReader.Nachname + ", " + PersonReader.Vorname + vbCrLf, True)
                        End If
                    End If
                End If
            End While
        Finally
            PersonReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Has two modes. After OnStart, the shared reader is reused and the lock lets only one run
    ''' proceed, while later ticks return at once. Without OnStart, a temporary reader and an
    ''' XmlInterface login are created for a single run, and that path does not take the lock.
    ''' </summary>
    Public Sub Import()
        If Not PersonReader Is Nothing Then
            SyncLock ImportLock
                If ActiveFlag Then Return
                ActiveFlag = True
                StopRequested = False
            End SyncLock
            Try
                DoImport()
            Finally
                ' Reset in Finally so an exception during the run does not block every later tick.
                ActiveFlag = False
            End Try
        Else
            PersonReader = New S3PersonReader
            Try
                XmlInterface.IniFileName = Settings.IniFileName
                XmlInterface.Login(LoginUserName)
                DoImport()
            Finally
                PersonReader = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' SignalTime.Second Mod 3 gives 0 to 2, and the loop adds that many plus one dots. For
    ''' example, second 14 gives 2 and so "Schnittstelle aktiv...". The first call from OnStart
    ''' passes Nothing and shows no dots.
    ''' </summary>
    Private Sub ImportHandler(ByVal obj As Object, ByVal e As ElapsedEventArgs)
        Dim count As Integer
        Dim i As Integer
        Dim statusText As String

        If Not StatusControl Is Nothing Then
            statusText = "Schnittstelle aktiv"
            If Not e Is Nothing Then
                count = e.SignalTime.Second Mod 3
                For i = 0 To count
                    statusText += "."
                Next
            End If
            SetControlText(StatusControl, statusText, False)
        End If
        Call Import()
    End Sub

    ''' <summary>
    ''' The order matters. The database login must succeed before anything else. The reader and the
    ''' XmlInterface login must exist before the first import. That first import runs synchronously
    ''' on the calling thread, and only then does the timer start.
    ''' </summary>
    Protected Sub OnStart()
        ActiveFlag = False
        S3Import.Login(LoginUserName, LoginPassword, CurrentLoginKey, CurrentLoginTime)
        If CurrentLoginKey = 0 Then Throw New Exception("Login failed")
        PersonReader = New S3PersonReader
        XmlInterface.IniFileName = Settings.IniFileName
        XmlInterface.Login(LoginUserName)
        ImportHandler(Nothing, Nothing)
        ' Timer Elapsed handlers run on pool threads and can overlap. The ActiveFlag check in
        ' Import turns an overlapping tick into a no-op.
        ImportTimer = New System.Timers.Timer(1000 * Settings.TimerInterval)
        AddHandler ImportTimer.Elapsed, AddressOf ImportHandler
        ImportTimer.Start()
    End Sub

    Protected Sub OnStop()
        ' Stopping during an active run ends it after the current row, and its Close also saves
        ' the validity times reached so far.
        SyncLock ImportLock
            If ActiveFlag Then
                StopRequested = True
            End If
        End SyncLock
        If CurrentLoginKey <> 0 Then
            S3Import.Logout(CurrentLoginKey)
            CurrentLoginKey = 0
        End If
        If Not WaitTimer Is Nothing Then
            WaitTimer.Stop()
            WaitTimer = Nothing
        End If
        If Not ImportTimer Is Nothing Then
            ImportTimer.Stop()
            ImportTimer = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The optional controls receive the animated status text and one line per imported person.
    ''' Either may be omitted.
    ''' </summary>
    Public Sub Start(Optional ByVal status As Windows.Forms.Control = Nothing, Optional ByVal log As Windows.Forms.Control = Nothing)
        StatusControl = status
        LogControl = log
        OnStart()
    End Sub

    Public Sub [Stop]()
        OnStop()
    End Sub

End Class

Public Class S3PersonReader
    Inherits S3Reader

    Public PersonNr As String
    Public ManipulationZeit As Date
    Public Vorname As String
    Public Nachname As String
    Public Geburtsdatum As Date
    Public StrasseHNr As String
    Public Land As String
    Public PLZ As String
    Public Ort As String
    Public Telefon As String
    Public Fax As String
    Public Mobil As String
    Public Email As String
    Public Geschlecht As String
    Public StatusNr As String

    Public Sub New()
        ' Every call to Open reruns this full-table query. The filtering by status and change time
        ' happens in Read, not in SQL.
        MyBase.New("select * from DBA.T00801Person")
    End Sub

    Public Overrides Function Open() As Boolean
        Return MyBase.Open()
    End Function

    ''' <summary>
    ''' Always returns True while rows remain, even for filtered rows. The caller tells the two
    ''' apart by Nachname, which is set only for rows that pass both tests.
    ''' </summary>
    Public Overrides Function Read() As Boolean
        If Not MyBase.Read() Then Return False
        StatusNr = DataConvert.ReadString(dr.Item("T00801_00802StatusNr"))
        Nachname = Nothing
        'Abfangen von nicht vorhandenen Status
        If (S3Import.Settings.Status.ContainsKey(StatusNr) OrElse S3Import.Settings.Status.ContainsKey("*ALLE*")) Then
            ' The column holds a whole OLE Automation day number, so the time of day is always
            ' midnight. For example, 2 converts to 1 Jan 1900.
            ManipulationZeit = DateTime.FromOADate(DataConvert.ReadInteger(dr.Item("T00801ManipulationZeit")))
            'Lese alle Datensätze nach Zeitpunkt der Validity
            If ManipulationZeit >= CType(S3Import.Settings.Validity(StatusNr), Date) Then
                PersonNr = DataConvert.ReadString(dr.Item("T00801PersonNr"))
                Vorname = DataConvert.ReadString(dr.Item("T00801Vorname"))
                Nachname = DataConvert.ReadString(dr.Item("T00801Nachname"))
                Geburtsdatum = DateTime.MinValue
                Try
                    ' A conversion failure leaves MinValue in place. Dates before 1 Jan 1753 are
                    ' also replaced by MinValue on the next line.
                    Geburtsdatum = DateTime.FromOADate(DataConvert.ReadInteger(dr.Item("T00801Geburtsdatum")))
                Catch
                End Try
                If Geburtsdatum < #1/1/1753# Then Geburtsdatum = DateTime.MinValue
                StrasseHNr = DataConvert.ReadString(dr.Item("T00801StrasseHNr"))
                Land = DataConvert.ReadString(dr.Item("T00801Land"))
                ' Country defaults to "D" when the column is empty or null.
                If Land <= "" Then Land = "D"
                PLZ = DataConvert.ReadString(dr.Item("T00801PLZ"))
                Ort = DataConvert.ReadString(dr.Item("T00801Ort"))
                Telefon = DataConvert.ReadString(dr.Item("T00801Telefon"))
                Fax = DataConvert.ReadString(dr.Item("T00801Fax"))
                Mobil = DataConvert.ReadString(dr.Item("T00801Mobil"))
                Email = DataConvert.ReadString(dr.Item("T00801Email"))
                Geschlecht = DataConvert.ReadString(dr.Item("T00801Geschlecht"))
                'Ermitteln der letzten Änderung
                If ManipulationZeit >= CType(NewValidity(StatusNr), Date) Then NewValidity(StatusNr) = ManipulationZeit
            End If
        End If
        Return True
    End Function

    ' InsertFromS3 - import record from S3 database
    Public Shared Function InsertFromS3(ByVal dr As S3PersonReader) As Boolean
        Dim anredeKurz As String = String.Empty
        Dim anredeLang As String = String.Empty
        Dim mandant As String
        Dim newKey As String
        Dim patientXml As String
        Dim personXml As String
        Dim sb As StringBuilder
        Dim adressName As String

        ' Only "M" and "W" produce salutations. Any other value leaves both salutation strings
        ' empty.
        Select Case dr.Geschlecht.ToUpper
            Case "M"
                anredeKurz = "Herrn"
                anredeLang = "Sehr geehrter Herr " + dr.Nachname
            Case "W"
                anredeKurz = "Frau"
                anredeLang = "Sehr geehrte Frau " + dr.Nachname
        End Select
        ' Trim removes the separator when a name part is empty. For example, an empty first name
        ' and "Meier" give "Meier".
        adressName = String.Concat(dr.Vorname, " ", dr.Nachname).Trim
        'Fehlerhafte Adressen durchlaufen lassen
        For Each mandant In S3Import.Settings.Mandanten
            ' Two documents are built per client. patientXml carries only client, names and birth
            ' date, while personXml carries the full record.
            patientXml = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + _
             "<patient " + _
              "mandant=" + DataConvert.Quote(mandant) + " " + _
              "nachname=" + DataConvert.Quote(dr.Nachname) + " " + _
              "vorname=" + DataConvert.Quote(dr.Vorname) + " " + _
              "geburtsdatum=" + DataConvert.Quote(dr.Geburtsdatum) + " " + _
              "/>"
            personXml = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + _
             "<patient " + _
              "mandant=" + DataConvert.Quote(mandant) + " " + _
              "nummer=" + DataConvert.Quote(dr.PersonNr) + " " + _
              "nachname=" + DataConvert.Quote(dr.Nachname) + " " + _
              "vorname=" + DataConvert.Quote(dr.Vorname) + " " + _
              "geburtsdatum=" + DataConvert.Quote(dr.Geburtsdatum) + " " + _
              "geschlecht=" + DataConvert.Quote(dr.Geschlecht.ToUpper) + " " + _
              "telefon=" + DataConvert.Quote(dr.Telefon) + " " + _
              "anredekurz=" + DataConvert.Quote(anredeKurz) + " " + _
              "anredelang=" + DataConvert.Quote(anredeLang) + " " + _
              "adressname=" + DataConvert.Quote(adressName) + " " + _
              "strasse=" + DataConvert.Quote(dr.StrasseHNr) + " " + _
              "land=" + DataConvert.Quote(dr.Land) + " " + _
              "plz=" + DataConvert.Quote(dr.PLZ) + " " + _
              "ort=" + DataConvert.Quote(dr.Ort) + " " + _
              "mobil=" + DataConvert.Quote(dr.Mobil) + " " + _
              "fax=" + DataConvert.Quote(dr.Fax) + " " + _
              "email=" + DataConvert.Quote(dr.Email) + " " + _
              "/>"
            ' Reset for each client so WriteXml starts from an empty key every time.
            newKey = String.Empty
            Try
                XmlPatient.WriteXml(patientXml, personXml, newKey, 1000)
                ' TelteVex notify
                If XmlInterface.Active AndAlso XmlInterface.SyncPatient(mandant) Then
                    Try
                        ' The buffer is seeded with patientXml and its capacity is passed along
                        ' with it.
                        sb = New StringBuilder(1000)
                        sb.Append(patientXml)
                        Database.Database.UpdateInbox(patientXml, personXml, sb, sb.Capacity)
                    Catch e As DllNotFoundException
                    End Try
                End If
            Catch e As XmlException
            End Try
        Next
        Return True
    End Function

End Class

Public Class S3PersonStammdatenReader
    Inherits S3Reader

    Public Nr As String
    Public Bezeichnung As String
    Public Art As Integer

    Public Sub New()
        MyBase.New("SELECT * FROM dba.[T00802PersonStammdaten]")
    End Sub

    ''' <summary>
    ''' Maps one master-data row to Nr, Bezeichnung and Art, and returns False when no rows remain.
    ''' </summary>
    Public Overrides Function Read() As Boolean
        If Not MyBase.Read() Then Return False
        Nr = DataConvert.ReadString(dr.Item("T00802PersonStammdatenNr"))
        Bezeichnung = DataConvert.ReadString(dr.Item("T00802PersonStammdatenbezeichnung"))
        Art = DataConvert.ReadInteger(dr.Item("T00802PersonStammdatenart"))
        Return True
    End Function

End Class

Public Class S3Reader

    Public CommandText As String
    Public ConnectString As String
    Public LastError As String
    ''' <summary>
    ''' A per-reader copy of the validity dates taken when the reader is constructed. Read raises
    ''' entries here while filtering still uses Settings.Validity, and Close publishes this copy.
    ''' Because the reader from OnStart lives across runs, it keeps its maxima from one run to the
    ''' next.
    ''' </summary>
    Public NewValidity As New Hashtable
    ''' <summary>
    ''' When True, Close skips replacing and saving the validity dates, so a run leaves config.ini
    ''' unchanged.
    ''' </summary>
    Public TestFlag As Boolean = False

    Protected conn As OdbcConnection
    Protected dr As OdbcDataReader

    ' Konstruktor
    Public Sub New(ByVal commandText As String)
        Dim e As IDictionaryEnumerator

        e = S3Import.Settings.Validity.GetEnumerator
        While e.MoveNext
            Dim entry As DictionaryEntry = CType(e.Current, DictionaryEntry)
            NewValidity.Add(entry.Key, entry.Value)
        End While
        ConnectString = "DSN=" & S3Import.Settings.DSN + ";"
        Me.CommandText = commandText
        ' Changes the culture only of the thread that constructs the reader. That culture then
        ' governs date parsing and formatting on that thread.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("de-DE")
    End Sub

    Default Public ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return dr.Item(name)
        End Get
    End Property

    Public Overridable Function Open() As Boolean
        Dim cmd As OdbcCommand

        Try
            'Lesen mit Hilfe von ODBC DSN
            conn = New OdbcConnection(ConnectString)
            conn.Open()
            cmd = New OdbcCommand(CommandText, conn)
            ' CommandBehavior.CloseConnection makes dr.Close in Close also close conn.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Catch e As Exception
            LastError = e.Message
            Return False
        End Try
        LastError = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Clears Settings.Validity and refills it from NewValidity before saving. A failure is
    ''' reported through LastError and a False return, which DoImport does not check.
    ''' </summary>
    Public Overridable Function Close() As Boolean
        Dim entry As DictionaryEntry
        Dim e As IDictionaryEnumerator

        Try
            If Not TestFlag Then
                S3Import.Settings.Validity.Clear()
                e = NewValidity.GetEnumerator
                While e.MoveNext
                    entry = CType(e.Current, DictionaryEntry)
                    S3Import.Settings.Validity.Add(entry.Key, entry.Value)
                End While
                S3Import.Settings.Save()
            End If
            dr.Close()
        Catch ex As Exception
            LastError = ex.Message
            Return False
        End Try
        LastError = Nothing
        Return True
    End Function

    Public Overridable Function Read() As Boolean
        Return dr.Read()
    End Function

End Class
