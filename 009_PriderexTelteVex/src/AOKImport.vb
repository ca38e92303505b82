' Polls the DPS2.Personen table in SQL Server on a timer and passes new or changed persons to
' XmlPatient.WriteXml as patient XML, once for each configured client. AOKImport logs in, creates
' an AOKPersonReader and runs one pass at once, then repeats it on each timer tick. In each pass
' the reader is opened, its rows are read in LastChange order, and each row with a name goes to
' InsertFromAOK. AOKReader owns the SQL connection and prepares the schema, and AOKPersonReader
' maps rows to fields and moves the LastChange mark forward. AOKSettings holds the shared
' configuration from config.ini and writes that mark back when the reader closes, so rows already
' read are not returned by the next query.
Imports Priderex.Common
Imports System.IO
Imports System.Threading
Imports System.Collections
Imports System.Text
Imports System.Xml

Imports System.Timers

Public Class AOKImport
  ''' <summary>
  ''' Shared, so it is built on first use of AOKImport, before Login runs. Every reader,
  ''' InsertFromAOK and the save calls see these same values, and its constructor sets DbCommand's
  ''' default connection.
  ''' </summary>
  Public Shared Settings As New AOKSettings

  ''' <summary>
  ''' Set while a pass over a kept reader runs, so a tick that arrives during that pass skips it
  ''' instead of starting a second one. OnStop checks it to close a reader in mid-pass.
  ''' </summary>
  Private ActiveFlag As Boolean
  Private AOKPersonReader As AOKPersonReader = Nothing
  Private STPatientReader As STPatientReader = Nothing
  Private ImportTimer As System.Timers.Timer
  ''' <summary>
  ''' Zero means not logged in. Login resets it to zero and sets it only when the stored procedure
  ''' reports no error, which is how OnStart detects a failure.
  ''' </summary>
  Private LoginKey As Integer = 0
  Private LoginTime As Date

  Private WaitTimer As System.Timers.Timer
  Private UserName As String = "XML"
  Private Password As String = ""
  Private StatusDelegate As SetAutostartLabelCallback
  Private LogDelegate As SetLogTextCallback

  ''' <summary>
  ''' Opens a session through PRC_INSERT_ANMELDUNG and returns its id and login time through the
  ''' ByRef arguments. Errors are not shown, so the caller must test for a zero key.
  ''' </summary>
  Public Shared Sub Login(userName As String, password As String, ByRef loginKey As Integer, ByRef loginTime As DateTime)
    loginKey = 0
    Dim cmd As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ANMELDUNG")
    cmd.ShowErrors = False
    cmd.HasResult = False
    cmd.Parameters.Add(New DbParameter("@kurz", GetType(String), userName))
    cmd.Parameters.Add(New DbParameter("@passwort", GetType(String), password))
    cmd.Parameters.Add(New DbParameter("@id", GetType(Integer), ParameterDirection.Output))
    cmd.Parameters.Add(New DbParameter("@ben_id", GetType(Integer), ParameterDirection.Output))
    cmd.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), ParameterDirection.Output, 20))
    cmd.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime), ParameterDirection.Output))
    cmd.Execute()
    If cmd.HasErrors = False Then
      loginKey = DataConvert.ReadInteger(cmd.GetParameter("@id").ValueObject)
      loginTime = DataConvert.ReadDateTime(cmd.GetParameter("@anm_zeit").ValueObject)
    End If
  End Sub

  ''' <summary>
  ''' Deletes the session with the given key through PRC_DELETE_ANMELDUNG, without showing errors.
  ''' </summary>
  Public Shared Sub Logout(loginKey As Integer)
    Dim cmd As New DbCommand(CommandType.StoredProcedure, "PRC_DELETE_ANMELDUNG")
    cmd.ShowErrors = False
    cmd.Parameters.Add(New DbParameter("@id", GetType(Integer), loginKey))
    cmd.Execute()
  End Sub

  ''' <summary>
  ''' One pass: Open prepares the schema and runs the query, Read stops at the first row it rejects,
  ''' and Close saves the new mark. Rows without a name are not inserted, but Read has already moved
  ''' the mark past them.
  ''' </summary>
  Private Sub DoImportAOK()
    If Not AOKPersonReader.Open() Then Return
    While AOKPersonReader.Read
      If AOKPersonReader.Name > "" Then
        ' InsertFromAOK shortens the reader's own fields in place, so the log line shows the
        ' shortened names.
        If AOKPersonReader.InsertFromAOK(AOKPersonReader) Then
          If LogDelegate IsNot Nothing Then
            LogDelegate(AOKPersonReader.Name + ", " + AOKPersonReader.Vorname + vbCrLf)
          End If
        End If
      End If
    End While
    AOKPersonReader.Close()
  End Sub

  Private Sub DoImportST()
    If Not STPatientReader.Open() Then Return
    While STPatientReader.Read
      If STPatientReader.Nachname > "" Then
        If STPatientReader.InsertFromST(STPatientReader) Then
          If LogDelegate IsNot Nothing Then
            LogDelegate(STPatientReader.Nachname + ", " + STPatientReader.Vorname + vbCrLf)
          End If
        End If
      End If
    End While
    STPatientReader.Close()
  End Sub

  ''' <summary>
  ''' Each reader takes one of two paths. A reader kept from OnStart is reused and guarded by
  ''' ActiveFlag. With no reader, a new one is built, the XML interface is set up, one unguarded
  ''' pass runs and the reader is dropped again. OnStart creates only the AOK reader, so the ST
  ''' block always takes the build-and-drop path.
  ''' </summary>
  Public Sub Import()
    If AOKPersonReader IsNot Nothing Then
      If ActiveFlag = False Then
        ActiveFlag = True
        Try
          DoImportAOK()
        Finally
          ActiveFlag = False
        End Try
      End If
    Else
      AOKPersonReader = New AOKPersonReader
      XmlInterface.IniFileName = Settings.IniFileName
      XmlInterface.Login(UserName)
      DoImportAOK()
      ' Dropping it sends the next call down this branch again; the next new reader starts from
      ' the mark held in Settings.
      AOKPersonReader = Nothing
    End If

    If STPatientReader IsNot Nothing Then
      If ActiveFlag = False Then
        ActiveFlag = True
        Try
          DoImportST()
        Finally
          ActiveFlag = False
        End Try
      End If
    Else
      STPatientReader = New STPatientReader
      XmlInterface.IniFileName = Settings.IniFileName
      XmlInterface.Login(UserName)
      DoImportST()
      STPatientReader = Nothing
    End If
  End Sub

  ''' <summary>
  ''' Runs on each timer tick and once directly from OnStart. For SignalTime second 47, 47 Mod 3 is
  ''' 2, so the loop runs three times and the label shows one, two and then three dots; over ticks
  ''' the count cycles from one to three. The direct call passes Nothing and shows the text without
  ''' dots.
  ''' </summary>
  Private Sub ImportHandler(obj As Object, e As ElapsedEventArgs)
    If StatusDelegate IsNot Nothing Then
      Dim status As String = "Schnittstelle aktiv"
      StatusDelegate(status)
      If e IsNot Nothing Then
        For i = 0 To (e.SignalTime.Second Mod 3)
          status = status + "."
          StatusDelegate(status)
        Next
      End If
    End If
    Import()
  End Sub

  ''' <summary>
  ''' Login comes first, and if it fails the exception ends start-up before any timer exists. Then
  ''' the reader and XML interface are set up, and one pass runs at once so data is current before
  ''' the first tick.
  ''' </summary>
  Protected Sub OnStart()
    ActiveFlag = False

    Login(UserName, Password, LoginKey, LoginTime)
    If LoginKey = 0 Then Throw New Exception("Login failed")

    AOKPersonReader = New AOKPersonReader()
    XmlInterface.IniFileName = Settings.IniFileName
    XmlInterface.Login(UserName)
    ImportHandler(Nothing, Nothing)

    ' TimerInterval is in seconds, so the default 30 becomes 30000 ms. Elapsed is raised on a
    ' thread-pool thread, so later passes run off the caller's thread.
    ImportTimer = New System.Timers.Timer(1000 * Settings.TimerInterval)
    AddHandler ImportTimer.Elapsed, AddressOf ImportHandler
    ImportTimer.Start()
  End Sub

  ''' <summary>
  ''' If a pass is running, closing its reader saves the current mark and closes the data reader
  ''' under it. Both timers are then stopped and released.
  ''' </summary>
  Protected Sub OnStop()
    If ActiveFlag Then
      AOKPersonReader.Close()
    End If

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
  ''' Either callback may be Nothing, and each use checks for that. They are called on the caller's
  ''' thread for the first pass and on timer threads after that.
  ''' </summary>
  Public Sub Start(Optional status As SetAutostartLabelCallback = Nothing, Optional log As SetLogTextCallback = Nothing)
    StatusDelegate = status
    LogDelegate = log
    OnStart()
  End Sub

  Public Sub [Stop]()
    OnStop()
  End Sub

  Public Delegate Sub SetAutostartLabelCallback(s As String)
  Public Delegate Sub SetLogTextCallback(s As String)

End Class

''' <summary>
''' Maps one row of DPS2.Personen, with the joined Kasse name, to public fields that InsertFromAOK
''' then turns into patient XML. The fields hold only the last row that Read accepted.
''' </summary>
Public Class AOKPersonReader
  Inherits AOKReader

  Public PatientenID As String
  Public Name As String
  Public Vorname As String
  Public Strasse As String
  Public PLZ_Ort As String
  Public TelefonPrivat As String
  Public TelefonDienstlich As String
  Public Geburtsdatum As Date
  Public Geschlecht As Integer
  Public Kasse As String
  Public KVNr As String

  ''' <summary>
  ''' Read sets this before the filter, so it holds the last row seen even when Read returned False.
  ''' </summary>
  Public LastChange As DateTime

  Public Overrides Function Read() As Boolean
    ' A False return ends the caller's While loop, not just this row. A row older than the saved
    ' value therefore stops the whole pass; rows of the same time (the ALTER gives every existing
    ' row one time) all pass.
    If MyBase.Read = False Then Return False
    LastChange = DataConvert.ReadDateTime(dr("LastChange"))
    If LastChange >= AOKImport.Settings.AOKLastChange Then
      Name = DataConvert.ReadString(dr("Name"))
      Vorname = DataConvert.ReadString(dr("Vorname"))
      Strasse = DataConvert.ReadString(dr("Strasse"))
      PLZ_Ort = DataConvert.ReadString(dr("PLZ_Ort"))
      TelefonPrivat = DataConvert.ReadString(dr("TelefonPrivat"))
      TelefonDienstlich = DataConvert.ReadString(dr("TelefonDienstlich"))
      Geburtsdatum = DataConvert.ReadDateTime(dr("Geburtsdatum"))
      Geschlecht = DataConvert.ReadInteger(dr("Geschlecht"))
      Kasse = DataConvert.ReadString(dr("Kasse"))
      KVNr = DataConvert.ReadString(dr("KVNr"))

      ' Only a strictly later time moves the mark, both in Settings (saved by Close) and in
      ' LastValidity (used by this reader's next Open). A mark of 10:00:00.000 with rows at
      ' 10:00:05.120 and 10:00:07.300 ends at 10:00:07.300.
      If LastChange > AOKImport.Settings.AOKLastChange Then
        AOKImport.Settings.AOKLastChange = LastChange
        LastValidity = LastChange
      End If
      Return True
    End If
    Return False
  End Function

  ''' <summary>
  ''' Builds two patient XML texts from the reader's fields and writes them for each client in
  ''' Settings.Mandanten. It returns True whenever it finishes, whatever the XML calls did.
  ''' </summary>
  Public Shared Function InsertFromAOK(dr As AOKPersonReader) As Boolean
    Dim Anrede As String = String.Empty
    Dim AnredeLang As String = String.Empty
    Dim AdressName As String = String.Empty
    Dim Geschlecht As String = ""
    Dim plz As String = ""
    Dim ort As String = ""
    ' Only 0 and 1 are mapped. Any other value leaves both salutations and the sex code empty.
    Select Case dr.Geschlecht
      Case 0
        Anrede = "Herrn"
        AnredeLang = "Sehr geehrter Herr " & dr.Name
        Geschlecht = "M"
      Case 1
        Anrede = "Frau"
        AnredeLang = "Sehr geehrte Frau " & dr.Name
        Geschlecht = "W"
    End Select
    ' Trim stops an empty first name from leaving a leading blank, so the result is just the
    ' surname.
    AdressName = (dr.Vorname & " " & dr.Name).Trim()
    ' Splits at the first blank, so "12345 Bad Example" gives plz "12345" and ort "Bad Example".
    ' Text with no blank counts as a postal code up to five characters ("12345") and as a town
    ' when longer ("Hamburg").
    If dr.PLZ_Ort > "" Then
      Dim i As Integer = dr.PLZ_Ort.IndexOf(" ")
      If i >= 0 Then
        plz = dr.PLZ_Ort.Substring(0, i)
        ort = dr.PLZ_Ort.Substring(i + 1)
      Else
        If dr.PLZ_Ort.Length <= 5 Then
          plz = dr.PLZ_Ort
        Else
          ort = dr.PLZ_Ort
        End If
      End If
    End If
    ' Each value goes through Helpers.Delimit with a width. Nachname 50, vorname 30, strasse 50,
    ' plz 10, ort 50, telefon 100 and vnummer 12 equal the parameter widths UpdatePerson declares.
    dr.Name = Helpers.Delimit(dr.Name, 50)
    dr.Vorname = Helpers.Delimit(dr.Vorname, 30)
    dr.TelefonPrivat = Helpers.Delimit(dr.TelefonPrivat, 100)
    dr.TelefonDienstlich = Helpers.Delimit(dr.TelefonDienstlich, 100)
    dr.Strasse = Helpers.Delimit(dr.Strasse, 50)
    plz = Helpers.Delimit(plz, 10)
    ort = Helpers.Delimit(ort, 50)
    dr.Kasse = Helpers.Delimit(dr.Kasse, 80)
    dr.KVNr = Helpers.Delimit(dr.KVNr, 12)

    For Each mandant As String In AOKImport.Settings.Mandanten
      ' Holds only client, surname, first name and birth date, the fields UpdatePerson also
      ' matches on. The second text carries the full address record.
      Dim patientXml As String = _
          "<?xml version=""1.0"" encoding=""iso8859-1""?>" + _
          "<patient" + _
          " mandant=" + DataConvert.Quote(mandant) + _
          " nachname=" + DataConvert.Quote(dr.Name) + _
          " vorname=" + DataConvert.Quote(dr.Vorname) + _
          " geburtsdatum=" + DataConvert.Quote(dr.Geburtsdatum) + _
          " />"

      Dim xmlPatientAddresse As String = _
          "<?xml version=""1.0"" encoding=""iso8859-1""?>" + _
          "<patient" + _
          " mandant=" + DataConvert.Quote(mandant) + _
          " nachname=" + DataConvert.Quote(dr.Name) + _
          " vorname=" + DataConvert.Quote(dr.Vorname) + _
          " geburtsdatum=" + DataConvert.Quote(dr.Geburtsdatum) + _
          " geschlecht=" + DataConvert.Quote(Geschlecht) + _
          " telefon=" + DataConvert.Quote(dr.TelefonPrivat) + _
          " telefon2=" + DataConvert.Quote(dr.TelefonDienstlich) + _
          " anredekurz=" + DataConvert.Quote(Anrede) + _
          " anredelang=" + DataConvert.Quote(AnredeLang) + _
          " adressname=" + DataConvert.Quote(AdressName) + _
          " strasse=" + DataConvert.Quote(dr.Strasse) + _
          " plz=" + DataConvert.Quote(plz) + _
          " ort=" + DataConvert.Quote(ort) + _
          " kasse=" + DataConvert.Quote(dr.Kasse) + _
          " versichertennummer=" + DataConvert.Quote(dr.KVNr) + _
          " />"
      Dim errorMessage As String = String.Empty
      Try
        ' An XmlException skips the rest of this client, and the loop goes on with the next one.
        ' The inbox update runs only when the "default" interface is active and SyncPatient
        ' returns True for this client. A DllNotFoundException skips only that update.
        XmlPatient.WriteXml(patientXml, xmlPatientAddresse, errorMessage, 1000)
        If XmlInterface.Active("default") AndAlso XmlInterface.SyncPatient(mandant) Then
          Try
            ' The buffer starts with the key XML, and its capacity of 1000 is passed as its size.
            Dim sb As New StringBuilder(1000)
            sb.Append(patientXml)
            Database.Database.UpdateInbox(patientXml, xmlPatientAddresse, sb, sb.Capacity)
          Catch e As DllNotFoundException

          End Try
        End If
      Catch ex As XmlException
      End Try
    Next
    Return True
  End Function

End Class

''' <summary>
''' Owns the connection to the AOK database and the data reader of one pass. The order of calls is
''' Open, then Read until False, then Close. Close saves the mark and closes the reader, and through
''' CommandBehavior.CloseConnection that also closes the connection.
''' </summary>
Public Class AOKReader
  Public AOKConnection As Priderex.Common.DbConnection
  ''' <summary>
  ''' The LastChange mark that the next Open queries after. The constructor copies it from Settings,
  ''' and AOKPersonReader.Read moves it forward.
  ''' </summary>
  Public LastValidity As Date? = Nothing
  Public LastError As String
  ''' <summary>
  ''' When True, Close does not write the mark to config.ini.
  ''' </summary>
  Public TestFlag As Boolean = False
  Protected dr As SqlClient.SqlDataReader

  Public Sub New()
    LastValidity = AOKImport.Settings.AOKLastChange
    AOKConnection = New DbConnection()
    AOKConnection.DataSource = AOKImport.Settings.AOKDataSource
    AOKConnection.InitialCatalog = AOKImport.Settings.AOKInitialCatalog
    AOKConnection.UserId = AOKImport.Settings.AOKUserId
    AOKConnection.Password = AOKImport.Settings.AOKPassword
    ' Sets German culture only on the thread that creates the reader, for parsing and formatting
    ' there.
    Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("de-DE")
  End Sub

  ''' <summary>
  ''' Returns a column of the current row by name. It is only usable between a successful Open and
  ''' Close.
  ''' </summary>
  Default Public ReadOnly Property Item(name As String) As Object
    Get
      Return dr(name)
    End Get
  End Property

  Public Overridable Function Open() As Boolean
    ' The schema is checked on every Open, and missing columns, the trigger and the procedure are
    ' created here. The login needs ALTER and CREATE rights on DPS2. Any failure sets LastError,
    ' closes the connection for the next Open and returns False.
    Try
      Dim cn As SqlClient.SqlConnection = AOKConnection.GetNativeConnection(DataProvider.SqlClient)
      Dim sql As String = "SELECT COUNT(*) FROM sys.columns c INNER JOIN sys.tables t ON c.object_id = t.object_id " _
                        + "WHERE t.name = 'Personen' AND c.Name = 'LastChange'"
      Dim cmd As New SqlClient.SqlCommand(sql, cn)
      cn.Open()
      If DataConvert.ReadInteger(cmd.ExecuteScalar()) = 0 Then
        cmd.CommandText = "ALTER TABLE DPS2.Personen ADD [LastChange] [datetime] NOT NULL DEFAULT getdate()"
        cmd.ExecuteNonQuery()
      End If
      cmd.CommandText = "SELECT COUNT(*) FROM sys.columns c INNER JOIN sys.tables t ON c.object_id = t.object_id " _
                        + "WHERE t.name = 'Personen' AND c.Name = 'NoTrigger'"
      If DataConvert.ReadInteger(cmd.ExecuteScalar()) = 0 Then
        cmd.CommandText = "ALTER TABLE DPS2.Personen ADD [NoTrigger] [bit] NOT NULL DEFAULT 0"
        cmd.ExecuteNonQuery()
      End If

      cmd.CommandText = "SELECT COUNT(*) FROM sys.triggers WHERE name = 'PersonenUpdateTrigger'"
      If DataConvert.ReadInteger(cmd.ExecuteScalar()) = 0 Then
        ' Every update stamps LastChange with the current time, except on rows whose update set
        ' NoTrigger to 1. Those rows only get the flag reset, so the time UpdatePerson wrote is
        ' kept.
        cmd.CommandText = "CREATE TRIGGER PersonenUpdateTrigger ON DPS2.Personen FOR UPDATE AS " + _
                          "  SET NOCOUNT ON " + _
                          "  UPDATE Personen SET LastChange = GETDATE() WHERE PKey IN (SELECT PKey FROM inserted WHERE NoTrigger = 0) " + _
                          "  UPDATE Personen SET NoTrigger = 0 WHERE PKey IN (SELECT PKey FROM inserted WHERE NoTrigger = 1)"
        cmd.ExecuteNonQuery()
      End If

      cmd.CommandText = "SELECT COUNT(*) FROM sys.objects WHERE name = 'UpdatePerson' AND type = 'P'"
      If DataConvert.ReadInteger(cmd.ExecuteScalar()) = 0 Then
        ' Finds a person by surname, first name and birth date. A new person is inserted with the
        ' current time as PKey, and an existing one is updated with NoTrigger = 1. PLZ_Ort is
        ' rebuilt from both parts, so plz '' and ort 'Hamburg' give ' Hamburg', trimmed to
        ' 'Hamburg'. A sex code of 'W' becomes 1 and anything else 0.
        cmd.CommandText = "CREATE PROCEDURE UpdatePerson (" + _
                          "	@nachname		varchar(50)," + _
                          "	@vorname		varchar(30)," + _
                          "	@geburtsdatum	datetime," + _
                          "	@geschlecht		char(1)," + _
                          "	@strasse		varchar(50)," + _
                          "	@plz			varchar(10)," + _
                          "	@ort			varchar(50)," + _
                          "	@telefon		varchar(100)," + _
                          "	@firma			varchar(100)," + _
                          "	@vnummer		varchar(12)," + _
                          "	@lastchange 	datetime) AS " + _
                          "BEGIN " + _
                          "	DECLARE @pkey datetime" + _
                          "	SELECT @pkey = PKey FROM DPS2.Personen " + _
                          "  WHERE Name = @nachname AND Vorname = @vorname AND Geburtsdatum = @geburtsdatum" + _
                          "	IF @pkey IS null " + _
                          "      INSERT DPS2.Personen (PKey, Name, Vorname, Strasse, PLZ_Ort, " + _
                          "          KVNr, TelefonPrivat, TelefonDienstlich, Geburtsdatum, Geschlecht, LastChange) " + _
                          "      SELECT getdate(), @nachname, @vorname, @strasse, LTRIM(ISNULL(@plz, '') + ' ' + ISNULL(@ort, '')), " + _
                          "          @vnummer, @telefon, @firma, @geburtsdatum, CASE WHEN @geschlecht = 'W' THEN 1 ELSE 0 END, @lastchange " + _
                          "  ELSE " + _
                          "      UPDATE DPS2.Personen SET " + _
                          "          Geschlecht = CASE WHEN @geschlecht = 'W' THEN 1 ELSE 0 END, " + _
                          "          Strasse = @strasse, " + _
                          "          PLZ_Ort = LTRIM(ISNULL(@plz, '') + ' ' + ISNULL(@ort, '')), " + _
                          "          TelefonPrivat = @telefon, " + _
                          "          TelefonDienstlich = @firma, " + _
                          "          KVNr = @vnummer, " + _
                          "          LastChange = @lastchange, " + _
                          "          NoTrigger = 1 " + _
                          "      WHERE PKey = @pkey " + _
                          "END"
        cmd.ExecuteNonQuery()
      End If
      ' The connection is closed after the schema step and opened again for the query, so the data
      ' reader gets an open connection that its Close ends.
      cn.Close()

      ' Rows after the mark arrive in ascending LastChange order, which Read's early stop and its
      ' forward-only mark depend on. The LEFT JOIN keeps persons with no Krankenkasse, and their
      ' Kasse is null.
      cmd = New SqlClient.SqlCommand("SELECT p.*, k.Name AS Kasse FROM DPS2.Personen p LEFT JOIN DPS2.Krankenkasse k ON p.Krankenkasse = k.PKey WHERE LastChange > " +
                                     Helpers.WriteDateTime(LastValidity) + " ORDER BY LastChange", cn)
      cn.Open()
      dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
    Catch ex As Exception
      LastError = ex.Message
      AOKConnection.GetNativeConnection(DataProvider.SqlClient).Close()
      Return False
    End Try
    LastError = Nothing
    Return True
  End Function

  ''' <summary>
  ''' Saves the mark before closing the reader. Any exception sets LastError and returns False.
  ''' </summary>
  Public Overridable Function Close() As Boolean
    Try
      If TestFlag = False Then
        AOKImport.Settings.SaveAOK()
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

''' <summary>
''' Reads config.ini from the program folder. Section and key names are compared in lower case, and
''' each mandant key adds one client. Only FileNotFoundException is caught: a missing file shows a
''' message and keeps the defaults, while a bad number or date throws out of the constructor.
''' </summary>
Public Class AOKSettings
  Public AOKDataSource As String
  Public AOKInitialCatalog As String
  Public AOKPassword As String
  Public AOKUserId As String
  Public Autostart As Integer
  Public IniFileName As String
  Public Mandanten As New ArrayList()
  ''' <summary>
  ''' Seconds between passes.
  ''' </summary>
  Public TimerInterval As Integer = 30
  ''' <summary>
  ''' MinValue means no saved mark, so the first Open returns every row.
  ''' </summary>
  Public AOKLastChange As Date = Date.MinValue
  Public STLastChange As Date = Date.MinValue

  ''' <summary>
  ''' The Win32 call writes one key into a section of the ini file, creating both if needed. Its
  ''' return value is not checked.
  ''' </summary>
  Private Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

  Public Sub New()
    ' Collects the teltevex values and becomes DbCommand's default connection after reading, even
    ' when the file is missing.
    Dim stConnection As New DbConnection
    IniFileName = System.Windows.Forms.Application.StartupPath.TrimEnd("\"c) + "\config.ini"
    Try
      Dim ini As New IniReader(IniFileName)
      While ini.Read
        Select Case ini.Section.ToLower
          Case "aok"
            Select Case ini.Name.ToLower
              Case "autostart"
                Autostart = Integer.Parse(ini.Value)
              Case "server", "datasource"
                Me.AOKDataSource = ini.Value
              Case "database", "initialcatalog"
                Me.AOKInitialCatalog = ini.Value
              Case "user", "userid"
                Me.AOKUserId = ini.Value
              Case "pass", "password"
                Me.AOKPassword = ini.Value
              Case "mandant"
                Mandanten.Add(ini.Value)
              Case "timer"
                TimerInterval = Integer.Parse(ini.Value)
            End Select
          Case "lastchange"
            Select Case ini.Name.ToLower
              Case "aok"
                Me.AOKLastChange = Date.Parse(ini.Value, Globalization.CultureInfo.GetCultureInfo("de-DE"))
              Case "st"
                Me.STLastChange = Date.Parse(ini.Value, Globalization.CultureInfo.GetCultureInfo("de-DE"))
            End Select
          Case "teltevex"
            Select Case ini.Name.ToLower
              Case "server", "datasource"
                stConnection.DataSource = ini.Value
              Case "database", "initialcatalog"
                stConnection.InitialCatalog = ini.Value
              Case "user", "userid"
                stConnection.UserId = ini.Value
              Case "pass", "password"
                stConnection.Password = ini.Value
            End Select
        End Select
      End While
      ini.Close()
    Catch e As FileNotFoundException
      MessageBox.Show("Datei " + IniFileName + " nicht gefunden.", "AOKImport", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Try

    DbCommand.DefaultConnection = stConnection
    ' With no mandant in the file, the first active client in ST_MANDANT (MAN_STATUS 'A', lowest
    ' MAN_ID) is used, read through the connection just set.
    If Mandanten.Count = 0 Then
      Mandanten.Add(DataConvert.ReadString(DbCommand.ExecuteScalar("select top 1 MAN_IK from ST_MANDANT where MAN_STATUS = 'A' order by MAN_ID", True)))
    End If
  End Sub

  Public Sub SaveAOK()
    ' Date.ToString drops milliseconds, so they are appended. Millisecond 42 becomes ".042".
    ' Without them, a row in the same second would be re-read after a restart. The text is German
    ' (de-DE) on every thread, as the constructor reads it.
    WritePrivateProfileString("LastChange", "AOK", AOKLastChange.ToString(Globalization.CultureInfo.GetCultureInfo("de-DE")) & "." & AOKLastChange.Millisecond.ToString("000"), IniFileName)
  End Sub

  ''' <summary>
  ''' Uses the same format as SaveAOK under key ST, which the constructor reads back into
  ''' STLastChange.
  ''' </summary>
  Public Sub SaveST()
    WritePrivateProfileString("LastChange", "ST", STLastChange.ToString(Globalization.CultureInfo.GetCultureInfo("de-DE")) & "." & STLastChange.Millisecond.ToString("000"), IniFileName)
  End Sub

End Class
