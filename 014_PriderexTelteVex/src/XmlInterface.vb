' Exposes a COM-visible entry point that sends XML-keyed check, read, insert, update, delete and
' fill requests to the entity handlers XmlAuftrag, XmlKategorie, XmlMandant, XmlPatient and
' XmlTarif, picking the handler from the root element name of the key fragment. Most requests
' first read the client from the key's mandant attribute and fetch or build a cached
' SyncDescriptor from the INI file. Outside IsTelteVex mode they then switch the shared
' DbConnection login values and DbCommand.DefaultConnection to that client before the handler
' runs. The shared constructor picks the INI file and the HL7 settings once per process. All state
' is shared, so each request overwrites the connection choice left by the one before it.
Imports System.Data.OleDb
Imports System.Xml
Imports Priderex.Common
Imports System.Text
Imports System.Runtime.InteropServices
Imports Priderex.TelteVex.Config
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The three GUID constants below give the COM class, interface and events identities, so COM
''' clients can bind to this class by a fixed identity.
''' </summary>
<ComClass(XmlInterface.ClassId, XmlInterface.InterfaceId, XmlInterface.EventsId)> _
Public Class XmlInterface

  Public Const ClassId As String = "618FEE16-55BD-44CE-9D44-952EB5860588"
  Public Const InterfaceId As String = "F793EFC6-9E69-4712-9C5E-44D9FB6F1A68"
  Public Const EventsId As String = "FE00CFA5-6AEE-43C5-9EC4-C482CA689148"

  ''' <summary>
  ''' Starts True and is cleared by GetSyncDescriptor when the INI file has no Connection/DataSource
  ''' value; nothing in this class sets it back to True.
  ''' </summary>
  Public Shared IsStarkePraxis9 As Boolean = True
  ''' <summary>
  ''' Switches the class into a mode where ChangeConnection leaves the connection alone and
  ''' GetSyncDescriptor neither copies nor makes a shared login. In that mode a non-default client
  ''' is switched off unless its server and catalog match the default connection.
  ''' </summary>
  Public Shared IsTelteVex As Boolean = False
  Public Shared XmlDll As Global.StarkePraxis.IXmlDll = Nothing
  Public Shared Logger As New Priderex.Common.Logger("XmlInterface.log", False)

  Const IniSection = "TelteVex"

  ''' <summary>
  ''' Changed only through the IniFileName property or the command-line scan in the shared
  ''' constructor; every INI read and write in this class goes to this file.
  ''' </summary>
  Private Shared m_IniFileName As String = "sp.ini"
  ''' <summary>
  ''' Connection cache keyed by "default" plus each IK value from the MANDANT table;
  ''' GetSyncConnection fills it and nothing here ever removes entries.
  ''' </summary>
  Private Shared m_Connections As New Dictionary(Of String, Priderex.Common.DbConnection)
  ''' <summary>
  ''' Descriptor cache keyed by client name, with a blank name stored as "default". Clearing it
  ''' makes the next request for each client re-read the INI file and log in again.
  ''' </summary>
  Private Shared m_Status As New Dictionary(Of String, SyncDescriptor)

  ''' <summary>
  ''' LocalIniSection is shared scratch state that GetSyncDescriptor rebuilds on each cache miss; it
  ''' holds the section that the descriptor being built is read from.
  ''' </summary>
  Private Shared LocalIniSection, ProcessName As String

  ''' <summary>
  ''' Declared Auto, so the Unicode entry point is used on current Windows; nSize counts characters
  ''' including the terminating null, so at most nSize - 1 characters come back in the builder.
  ''' </summary>
  Public Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" ( _
  ByVal lpAppName As String, _
  ByVal lpKeyName As String, _
  ByVal lpDefault As String, _
  ByVal lpReturnedString As StringBuilder, _
  ByVal nSize As Integer, _
  ByVal lpFileName As String _
) As Integer

  ''' <summary>
  ''' Bound by alias to the ANSI entry point, unlike the reader above, which picks its character set
  ''' automatically.
  ''' </summary>
  Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

  Public Const MaxKeyLen As Integer = 1000
  Public Const MaxDataLen As Integer = 100000

  Shared Sub New()
    ' GetEntryAssembly returns Nothing when no managed entry assembly exists, for example when the
    ' class is created from an unmanaged host, and the process is then treated as "sp".
    If Assembly.GetEntryAssembly IsNot Nothing Then
      ProcessName = Assembly.GetEntryAssembly.GetName.Name.ToLower
    Else
      ProcessName = "sp"
    End If
    Dim HL7 As String = "HL7.ini"

    If ProcessName.ToLower = "sp" Then

      Dim IniFileName = ""
      ' Scans the arguments for the first one starting with "inifilename" in any case. For
      ' inifilename="C:\data\sp.ini" the part after "=" with its quotes removed gives
      ' C:\data\sp.ini, and it is used only if that file exists.
      For Each arg In Environment.GetCommandLineArgs
        If arg.ToLower.StartsWith("inifilename") Then
          IniFileName = arg.Split("="c)(1)
          IniFileName = IniFileName.Replace("""", "")
          Exit For
        End If
      Next
      If System.IO.File.Exists(IniFileName) Then
        XmlInterface.IniFileName = IniFileName
        m_Status.Clear()
      End If

      Try
        ' Puts HL7.ini in the executable's folder: everything up to and including the last
        ' backslash of argument zero. With no backslash LastIndexOf gives -1, Substring(0, 0) is
        ' empty, and the plain relative name "HL7.ini" remains.
        HL7 = Environment.GetCommandLineArgs(0).Substring(0, Environment.GetCommandLineArgs(0).LastIndexOf("\"c) + 1) & HL7
      Catch ex As Exception
      End Try
    End If
    ' HL7 support is on only when the HL7 file exists; otherwise its folder and section are left
    ' untouched.
    XmlPatient.HL7Active = File.Exists(HL7)
    If XmlPatient.HL7Active Then
      With New IniReader(HL7)
        ' Reads every entry in turn. HL7Section ends up as the lowercased section of the last
        ' entry read, and hl7folder from either the exchange or the proxos section sets HL7Folder,
        ' so the later of the two in the file wins.
        Do While .Read
          If .Section IsNot Nothing Then
            XmlPatient.HL7Section = .Section.ToLower
            Select Case XmlPatient.HL7Section
              Case "exchange"
                Select Case .Name.ToLower
                  Case "hl7folder" : XmlPatient.HL7Folder = .Value
                End Select
              Case "proxos"
                Select Case .Name.ToLower
                  Case "hl7folder" : XmlPatient.HL7Folder = .Value
                End Select
            End Select
          End If
        Loop
        .Close()
      End With
    End If
  End Sub

  ''' <summary>
  ''' HostName, LoginKey, LoginTime and UserName pass straight through to the shared members of
  ''' DbConnection, so setting them affects every connection in the process.
  ''' </summary>
  Public Shared Property HostName() As String
    Get
      Return DbConnection.HostName
    End Get
    Set(ByVal Value As String)
      DbConnection.HostName = Value
    End Set
  End Property

  Public Shared Property LoginKey() As Object
    Get
      Return DbConnection.LoginKey
    End Get
    Set(ByVal Value As Object)
      DbConnection.LoginKey = Value
    End Set
  End Property

  Public Shared Property LoginTime() As Date
    Get
      Return Priderex.Common.DbConnection.LoginTime
    End Get
    Set(ByVal Value As Date)
      Priderex.Common.DbConnection.LoginTime = Value
    End Set
  End Property

  Private Shared m_Mandant As String = ""
  Public Shared Property Mandant() As String
    Get
      Return m_Mandant
    End Get
    Set(ByVal Value As String)
      m_Mandant = Value
    End Set
  End Property

  Public Shared Property UserName() As String
    Get
      Return DbConnection.UserName
    End Get
    Set(ByVal Value As String)
      DbConnection.UserName = Value
    End Set
  End Property

  ''' <summary>
  ''' Changing the file name clears only the descriptor cache; connections already in m_Connections
  ''' stay cached from the old file.
  ''' </summary>
  Public Shared Property [IniFileName]() As String
    Get
      Return m_IniFileName
    End Get
    Set(ByVal value As String)
      If value <> m_IniFileName Then
        m_Status.Clear()
      End If
      m_IniFileName = value
    End Set
  End Property

  ''' <summary>
  ''' The setter changes only the cached copy in memory and writes nothing to the INI file.
  ''' SyncDescriptor is a value type, so the changed copy must be stored back into m_Status to take
  ''' effect.
  ''' </summary>
  Public Shared Property Active(Optional ByVal mandant As String = "default") As Boolean
    Get
      Return GetSyncDescriptor(mandant).Active
    End Get
    Set(ByVal Value As Boolean)
      ' Only the setter maps a blank name here, while the getter leaves that to GetSyncDescriptor.
      ' Either way a blank name ends up on the "default" entry.
      If mandant = "" Then mandant = "default"
      Dim SyncDescriptor As SyncDescriptor = GetSyncDescriptor(mandant)
      SyncDescriptor.Active = Value
      m_Status(mandant) = SyncDescriptor
    End Set
  End Property

  Public Shared Function IsActive(ByVal mandant As String) As Boolean
    Return Active(mandant)
  End Function

  ''' <summary>
  ''' Each Sync accessor below builds the client's descriptor on first use. That first call can show
  ''' the activation prompt or make the shared login as a side effect.
  ''' </summary>
  Public Shared Function SyncAuftrag(Optional ByVal mandant As String = "") As Boolean
    Return GetSyncDescriptor(mandant).Auftrag
  End Function

  Public Shared Function SyncConnection(Optional ByVal mandant As String = "") As Priderex.Common.DbConnection
    Return GetSyncConnection(mandant)
  End Function

  Public Shared Function SyncPatient(Optional ByVal mandant As String = "") As Boolean
    Return GetSyncDescriptor(mandant).Patient
  End Function

  Public Shared Function SyncStart(Optional ByVal mandant As String = "") As Date
    Return GetSyncDescriptor(mandant).Start
  End Function

  Public Shared Function SyncTermin(Optional ByVal mandant As String = "") As Boolean
    Return GetSyncDescriptor(mandant).Termin
  End Function

  Public Shared Function SyncUnterbrechung(Optional ByVal mandant As String = "") As Integer
    Return GetSyncDescriptor(mandant).Unterbrechung
  End Function

  ''' <summary>
  ''' Held by value in m_Status. A caller gets a copy, so changing a returned descriptor does
  ''' nothing to the cache unless it is stored back.
  ''' </summary>
  Private Structure SyncDescriptor
    Dim Active As Boolean
    Dim Auftrag As Boolean
    Dim Patient As Boolean
    Dim Start As Date
    Dim Termin As Boolean
    Dim Unterbrechung As Integer
    Dim Connection As Priderex.Common.DbConnection
    Dim BenutzerKurz As String
    Dim LoginKey As Integer
    Dim Logintime As DateTime
    Dim HostName As String
  End Structure

  ''' <summary>
  ''' Looks up the connection for a client by its IK value. On a miss it makes sure a "default"
  ''' connection exists from the INI Connection section. It then loads every row of the MANDANT
  ''' table as a further connection, keyed by IK. If the INI file has no DataSource it returns
  ''' Nothing at once.
  ''' </summary>
  Private Shared Function GetSyncConnection(ByVal Mandant As String) As Priderex.Common.DbConnection

    If Mandant = "" Then Mandant = "default"

    ' A client missing from the MANDANT table misses the cache every time, so each such call runs
    ' the MANDANT query again; the ContainsKey checks keep that repeat from adding duplicates.
    If Not m_Connections.ContainsKey(Mandant) Then

      Dim sb As New StringBuilder(512)
      Dim Connection As DbConnection
      GetPrivateProfileString("Connection", "DataSource", String.Empty, sb, 260, IniFileName)
      If sb.ToString = String.Empty Then
        Return Nothing
      End If
      Connection = New DbConnection
      If Not m_Connections.ContainsKey("default") Then
        GetPrivateProfileString("Connection", "DataSource", String.Empty, sb, 80, IniFileName)
        Connection.DataSource = sb.ToString
        GetPrivateProfileString("Connection", "InitialCatalog", String.Empty, sb, 80, IniFileName)
        Connection.InitialCatalog = sb.ToString
        GetPrivateProfileString("Connection", "UserId", String.Empty, sb, 80, IniFileName)
        Connection.UserId = sb.ToString
        GetPrivateProfileString("Connection", "Password", String.Empty, sb, 80, IniFileName)
        Connection.Password = sb.ToString
      Else
        Connection = m_Connections("default")
      End If
      If Not m_Connections.ContainsKey("default") Then
        m_Connections.Add("default", Connection)
      End If
      ' Runs against the default connection with error display off. For rows with IK values ABC
      ' and XYZ, a request for ABC caches default, ABC and XYZ, then returns ABC's connection.
      Dim Command As New DbCommand("SELECT * FROM MANDANT", Connection)
      Command.ShowErrors = False
      Dim ds As New DbDataSet
      Command.Fill(ds.DataSet)
      If Not Command.HasErrors Then
        For Each dr As DataRow In ds.Rows
          Dim Key As String = DataConvert.ReadString(dr("IK"))
          Dim Conn As New DbConnection
          Conn.DataSource = DataConvert.ReadString(dr("DataSource"))
          Conn.InitialCatalog = DataConvert.ReadString(dr("InitialCatalog"))
          Conn.UserId = DataConvert.ReadString(dr("UserId"))
          Conn.Password = DataConvert.ReadString(dr("Password"))
          If Not m_Connections.ContainsKey(Key) Then
            m_Connections.Add(Key, Conn)
          End If
        Next
      End If
    End If
    If m_Connections.ContainsKey(Mandant) Then
      Return m_Connections(Mandant)
    End If
    Return Nothing
  End Function

  ''' <summary>
  ''' Builds and caches the sync settings for one client, with "" meaning "default". They are read
  ''' from "TelteVex" or from "TelteVex_&lt;Mandant&gt;", and the shared login is made
  ''' here.
  ''' </summary>
  Private Shared Function GetSyncDescriptor(ByVal Mandant As String) As SyncDescriptor

    ' Blank maps to "default" before the cache lookup, so "" and "default" share one entry; other
    ' names are case-sensitive keys.
    If Mandant = "" Then Mandant = "default"

    If Not m_Status.ContainsKey(Mandant) Then

      LocalIniSection = IniSection
      Dim sb As New StringBuilder(512)
      ' The Connection/DataSource check only sets IsStarkePraxis9 and does not stop the descriptor
      ' from being built.
      GetPrivateProfileString("Connection", "DataSource", String.Empty, sb, 260, IniFileName)
      If sb.ToString = String.Empty Then
        IsStarkePraxis9 = False
      End If

      Dim NewMandant As Boolean = False
      ' A client section counts as configured when it has a Path value or when its Active value is
      ' "0". For client 42 with no TelteVex_42 section, Path is empty and Active is empty (not
      ' "0"), so NewMandant becomes True and reading falls back to the base section.
      If Mandant.ToLower <> "default" Then
        LocalIniSection &= "_" & Mandant
        GetPrivateProfileString(LocalIniSection, "Path", String.Empty, sb, 260, IniFileName)

        If sb.ToString = String.Empty Then
          GetPrivateProfileString(LocalIniSection, "Active", String.Empty, sb, 10, IniFileName)
          If sb.ToString <> "0" Then
            LocalIniSection = IniSection
            NewMandant = True
          End If
        End If
      End If

      Dim SyncDescriptor As New SyncDescriptor
      ' This read only feeds the prompt check. Active is read again after the prompt, because the
      ' prompt may have written to the client section.
      GetPrivateProfileString(LocalIniSection, "Active", String.Empty, sb, 10, IniFileName)
      ' The prompt appears only when the base section is active. Yes copies the base settings
      ' into "TelteVex_<Mandant>". No writes Active=0 there, so later calls find "0" and
      ' do not ask again.
      If NewMandant AndAlso sb.ToString = "1" Then
        If MsgBox("Die Schnittstelle wurde für den Mandanten " & Mandant & " noch nicht konfiguriert. Wollen Sie die Schnittstelle für diesen Mandanten aktivieren?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Schnittstelle prüfen") = MsgBoxResult.Yes Then
          LocalIniSection = IniSection & "_" & Mandant
          ' Copies each base setting into the client section, with "1" defaults for the three sync
          ' flags. Start and Unterbrechung are copied only when the base section has a value, and
          ' Path is copied last; the non-empty Path is what makes later runs treat the client as
          ' configured.
          WritePrivateProfileString(LocalIniSection, "Active", "1", IniFileName)
          GetPrivateProfileString(IniSection, "Rezepte", "1", sb, 10, IniFileName)
          WritePrivateProfileString(LocalIniSection, "Rezepte", sb.ToString, IniFileName)
          GetPrivateProfileString(IniSection, "Patienten", "1", sb, 10, IniFileName)
          WritePrivateProfileString(LocalIniSection, "Patienten", sb.ToString, IniFileName)
          GetPrivateProfileString(IniSection, "Termine", "1", sb, 10, IniFileName)
          WritePrivateProfileString(LocalIniSection, "Termine", sb.ToString, IniFileName)
          GetPrivateProfileString(IniSection, "Server", String.Empty, sb, 80, IniFileName)
          WritePrivateProfileString(LocalIniSection, "Server", sb.ToString, IniFileName)
          GetPrivateProfileString(IniSection, "Database", String.Empty, sb, 80, IniFileName)
          WritePrivateProfileString(LocalIniSection, "Database", sb.ToString, IniFileName)
          GetPrivateProfileString(IniSection, "User", String.Empty, sb, 80, IniFileName)
          WritePrivateProfileString(LocalIniSection, "User", sb.ToString, IniFileName)
          GetPrivateProfileString(IniSection, "Pass", String.Empty, sb, 80, IniFileName)
          WritePrivateProfileString(LocalIniSection, "Pass", sb.ToString, IniFileName)
          GetPrivateProfileString(IniSection, "Start", String.Empty, sb, 11, IniFileName)
          If sb.Length > 0 Then WritePrivateProfileString(LocalIniSection, "Start", sb.ToString, IniFileName)
          GetPrivateProfileString(IniSection, "Unterbrechung", String.Empty, sb, 10, IniFileName)
          If sb.Length > 0 Then WritePrivateProfileString(LocalIniSection, "Unterbrechung", sb.ToString, IniFileName)
          GetPrivateProfileString(IniSection, "Path", String.Empty, sb, 260, IniFileName)
          WritePrivateProfileString(LocalIniSection, "Path", sb.ToString, IniFileName)
        Else
          ' The written "0" makes the check above treat the client as configured, so later runs
          ' read this section and find the client inactive.
          LocalIniSection = "TelteVex_" & Mandant
          WritePrivateProfileString(LocalIniSection, "Active", "0", IniFileName)
        End If
      End If

      GetPrivateProfileString(LocalIniSection, "Active", String.Empty, sb, 10, IniFileName)
      ' Only the exact text "1" counts as on; a missing Active key gives an empty string and so
      ' inactive. The three sync flags below default to "1" and are therefore on unless set
      ' otherwise.
      SyncDescriptor.Active = sb.ToString = "1"
      GetPrivateProfileString(LocalIniSection, "Rezepte", "1", sb, 10, IniFileName)
      SyncDescriptor.Auftrag = sb.ToString = "1"
      GetPrivateProfileString(LocalIniSection, "Patienten", "1", sb, 10, IniFileName)
      SyncDescriptor.Patient = sb.ToString = "1"
      GetPrivateProfileString(LocalIniSection, "Termine", "1", sb, 10, IniFileName)
      SyncDescriptor.Termin = sb.ToString = "1"

      GetPrivateProfileString(LocalIniSection, "Provider", String.Empty, sb, 10, IniFileName)
      ' Provider is a shared setting on DbConnection, so the last client section read decides it
      ' for every connection in the process. It is read before the connection is made,
      ' which binds the provider's native connection.
      Select Case sb.ToString.ToUpper
        Case "OLEDB" : Common.DbConnection.Provider = DataProvider.oleDB
        Case "SQL" : Common.DbConnection.Provider = DataProvider.sQL
      End Select

      ' A new connection object is made for every descriptor built, even when another client
      ' points at the same database.
      SyncDescriptor.Connection = New DbConnection

      GetPrivateProfileString(LocalIniSection, "Server", String.Empty, sb, 80, IniFileName)
      SyncDescriptor.Connection.DataSource = sb.ToString
      GetPrivateProfileString(LocalIniSection, "Database", String.Empty, sb, 80, IniFileName)
      SyncDescriptor.Connection.InitialCatalog = sb.ToString
      GetPrivateProfileString(LocalIniSection, "User", String.Empty, sb, 80, IniFileName)
      SyncDescriptor.Connection.UserId = sb.ToString
      GetPrivateProfileString(LocalIniSection, "Pass", String.Empty, sb, 80, IniFileName)
      SyncDescriptor.Connection.Password = sb.ToString
      ' A buffer size of 11 allows at most ten characters. Date.Parse uses the current culture,
      ' and an unparsable value shows a message and switches the client off instead of failing the
      ' call.
      GetPrivateProfileString(LocalIniSection, "Start", String.Empty, sb, 11, IniFileName)
      If sb.Length > 0 Then
        Try
          SyncDescriptor.Start = Date.Parse(sb.ToString)
        Catch ex As Exception
          MsgBox("Ungültiges Datum für SyncStart. Die Schnittstelle wurde deaktiviert.", MsgBoxStyle.Exclamation, "Schnittstelle")
          SyncDescriptor.Active = False
        End Try
      End If
      ' A missing key gives the default "30", so Unterbrechung is 30 unless the INI file sets it;
      ' an unparsable value shows a message and switches the client off.
      GetPrivateProfileString(LocalIniSection, "Unterbrechung", "30", sb, 10, IniFileName)
      If sb.Length > 0 Then
        Try
          SyncDescriptor.Unterbrechung = Integer.Parse(sb.ToString)
        Catch ex As Exception
          MsgBox("Ungültiger Wert für SyncUnterbrechung. Die Schnittstelle wurde deaktiviert.", MsgBoxStyle.Exclamation, "Schnittstelle")
          SyncDescriptor.Active = False
        End Try
      End If

      ' Compares catalogs without regard to case and servers through GetDatabaseServer. A mismatch
      ' with the default connection switches the client off, though it stays cached.
      If IsTelteVex And Not Mandant = "default" Then
        If SyncDescriptor.Connection.InitialCatalog.ToLower <> DbCommand.DefaultConnection.InitialCatalog.ToLower Then
          SyncDescriptor.Active = False
        End If
        If GetDatabaseServer(SyncDescriptor.Connection.DataSource) <> GetDatabaseServer(DbCommand.DefaultConnection.DataSource) Then
          SyncDescriptor.Active = False
        End If
      End If

      If SyncDescriptor.Active And Not IsTelteVex Then
        ' Reuses the login of any cached descriptor on the same normalized server and catalog, so
        ' clients sharing a database share one login. The catalog comparison here is
        ' case-sensitive, unlike the check above.
        For Each s As SyncDescriptor In m_Status.Values
          If GetDatabaseServer(s.Connection.DataSource) = GetDatabaseServer(SyncDescriptor.Connection.DataSource) And
            s.Connection.InitialCatalog = SyncDescriptor.Connection.InitialCatalog Then
            SyncDescriptor.BenutzerKurz = s.BenutzerKurz
            SyncDescriptor.LoginKey = s.LoginKey
            SyncDescriptor.Logintime = s.Logintime
            SyncDescriptor.HostName = s.HostName
            Exit For
          End If
        Next
        ' No matching login was found, so a new one is made under the fixed user name "XML" with
        ' an empty password. Setting UserName also changes DbConnection.UserName for the whole
        ' process.
        If SyncDescriptor.BenutzerKurz = String.Empty Then
          UserName = "XML"
          Dim ds As New DbDataSet
          Dim cmd As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ANMELDUNG")
          ' The stored procedure runs on DbCommand.DefaultConnection. That is pointed at this
          ' client's connection when none is set yet, or when the process is sp or spimport.
          If DbCommand.DefaultConnection Is Nothing Or ProcessName = "sp" Or ProcessName = "spimport" Then
            DbCommand.DefaultConnection = SyncDescriptor.Connection
          End If
          cmd.HasResult = False
          cmd.Parameters.Add(New DbParameter("@kurz", UserName))
          cmd.Parameters.Add(New DbParameter("@passwort", GetType(String)))
          cmd.Parameters.Add(New DbParameter("@id", GetType(Integer), ParameterDirection.Output))
          cmd.Parameters.Add(New DbParameter("@ben_id", GetType(Integer), ParameterDirection.Output))
          cmd.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), ParameterDirection.Output, 20))
          cmd.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date), ParameterDirection.Output))
          cmd.GetParameter("@passwort").ValueObject = ""
          cmd.ShowErrors = False
          Try
            ds.DataSet = cmd.Execute
            If Not cmd.HasErrors Then
              ' Failures while reading the output values are ignored, so the descriptor can keep
              ' empty or partial login fields; an empty BenutzerKurz lets a later descriptor for
              ' the same database try to log in again.
              Try
                SyncDescriptor.BenutzerKurz = cmd.GetParameter("@ben_kurz").Value
                SyncDescriptor.LoginKey = DataConvert.ReadInteger(cmd.GetParameter("@id").ValueObject)
                SyncDescriptor.Logintime = DataConvert.ReadDateTime(cmd.GetParameter("@anm_zeit").ValueObject)
                SyncDescriptor.HostName = ds.GetString("ANM_HOSTNAME")
              Catch ex As Exception
              End Try
              ' When the shared LoginTime still holds the default Date, the shared LoginKey is
              ' cleared as well.
              If DbConnection.LoginTime = Nothing Then
                LoginKey = Nothing
              End If
              Logger.WriteLine("Shared Login", 5, "Login successful: " & DbConnection.UserName)
            Else
              Logger.WriteLine("Shared Login", 6, "Login error: " & cmd.GetLastError.Text)
            End If
          Catch ex As OleDb.OleDbException
            ' Only this one error code is shown to the user; every OleDb error is logged. A failed
            ' login is still cached below, so that client is not asked again until the cache is
            ' cleared.
            If ex.ErrorCode = &H80040E4D Then
              MsgBox(ex.Message, MsgBoxStyle.Information, "Schnittstelle")
            End If
            Logger.WriteLine("Shared Login", 7, ex.Message)
          Catch ex As Exception
            Logger.WriteLine("Shared Login", 8, ex.Message)
          End Try
        End If
      End If
      m_Status(Mandant) = SyncDescriptor
      Return SyncDescriptor
    End If
    Return m_Status(Mandant)
  End Function

  ''' <summary>
  ''' Runs whether or not the client is active. The root element of the key chooses the handler. An
  ''' unknown root element or an exception leaves -1, but errors from ChangeConnection are raised
  ''' before the Try and reach the caller.
  ''' </summary>
  Public Function CheckXml(ByVal key As String) As Integer
    Dim UseConnection As DbConnection = ChangeConnection(key)

    Logger.WriteLine("CheckXml", 0, key)
    Dim ReturnValue As Integer = -1
    Try
      ' The key is an XML fragment, not a file name. For a key such as <patient mandant="42"
      ' id="7"/>, MoveToContent lands on "patient" and XmlPatient handles it.
      Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
      reader.MoveToContent()
      Logger.WriteLine("CheckXml", 1, reader.Name)
      ' Every handler gets the client's connection, not just the one that will run, so they all
      ' point at the same database after any request; Nothing from ChangeConnection leaves them
      ' unchanged.
      If UseConnection IsNot Nothing Then XmlAuftrag.SwapConnection(UseConnection)
      If UseConnection IsNot Nothing Then XmlPatient.SwapConnection(UseConnection)
      If UseConnection IsNot Nothing Then XmlTarif.SwapConnection(UseConnection)
      If UseConnection IsNot Nothing Then XmlKategorie.SwapConnection(UseConnection)
      If UseConnection IsNot Nothing Then XmlMandant.SwapConnection(UseConnection)
      Select Case reader.Name
        Case "auftrag" : ReturnValue = XmlAuftrag.CheckXml(key)
        Case "kategorie" : ReturnValue = XmlKategorie.CheckXml(key)
        Case "mandant" : ReturnValue = XmlMandant.CheckXml(key)
        Case "patient" : ReturnValue = XmlPatient.CheckXml(key)
        Case "tarif" : ReturnValue = XmlTarif.CheckXml(key)
      End Select
      reader.Close()
      Logger.WriteLine("CheckXml", 2, "result=" & ReturnValue.ToString)
    Catch ex As Exception
      Logger.WriteLine("CheckXml", 3, ex.Message)
    End Try
    Return ReturnValue
  End Function

  ''' <summary>
  ''' Delete, insert and update act only for an active client. For an inactive one the function ends
  ''' without a Return and gives Integer's default 0, which differs from the -1 returned on failure.
  ''' </summary>
  Public Function DeleteXml(ByVal key As String) As Integer
    Dim Mandant As String = String.Empty
    ParseKey(key, Mandant)

    Dim SyncDescriptor As SyncDescriptor = GetSyncDescriptor(Mandant)
    If SyncDescriptor.Active Then
      Dim UseConnection As DbConnection = ChangeConnection(key)

      Logger.WriteLine("DeleteXml", 0, key)
      Dim ReturnValue As Integer = -1
      Try
        Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
        reader.MoveToContent()
        Logger.WriteLine("DeleteXml", 1, reader.Name)
        If UseConnection IsNot Nothing Then XmlAuftrag.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlPatient.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlTarif.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlKategorie.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlMandant.SwapConnection(UseConnection)
        Select Case reader.Name
          Case "auftrag" : ReturnValue = XmlAuftrag.DeleteXml(key)
          Case "kategorie" : ReturnValue = XmlKategorie.DeleteXml(key)
          Case "mandant" : ReturnValue = XmlMandant.DeleteXml(key)
          Case "patient" : ReturnValue = XmlPatient.DeleteXml(key)
          Case "tarif" : ReturnValue = XmlTarif.DeleteXml(key)
        End Select
        reader.Close()
        Logger.WriteLine("DeleteXml", 2, "result=" & ReturnValue.ToString)
      Catch ex As Exception
        Logger.WriteLine("DeleteXml", 3, ex.Message)
      End Try
      Return ReturnValue
    End If
  End Function

  ''' <summary>
  ''' The query's client gives the connection, as the key's does for the other calls; the
  ''' handlers keep the connection they last received.
  ''' </summary>
  Public Function FillXml(ByVal query As String, ByVal xmlFile As String) As Long
    ChangeConnection(query)
    Logger.WriteLine("FillXml", 0, query & ", " & xmlFile)
    Dim ReturnValue As Long = -1
    Try
      Dim reader As New XmlTextReader(query, XmlNodeType.Element, Nothing)
      reader.MoveToContent()
      Logger.WriteLine("FillXml", 1, reader.Name)
      Select Case reader.Name
        Case "auftrag" : ReturnValue = XmlAuftrag.FillXml(xmlFile)
        Case "kategorie" : ReturnValue = XmlKategorie.FillXml(xmlFile)
        Case "mandant" : ReturnValue = XmlMandant.FillXml(xmlFile)
        Case "patient" : ReturnValue = XmlPatient.FillXml(xmlFile)
        Case "tarif" : ReturnValue = XmlTarif.FillXml(xmlFile)
      End Select
      reader.Close()
      Logger.WriteLine("FillXml", 2, "result=" & ReturnValue.ToString)
    Catch ex As Exception
      Logger.WriteLine("FillXml", 3, ex.Message)
    End Try
    Return ReturnValue
  End Function

  ''' <summary>
  ''' Makes no login; it only logs and clears the shared LoginKey. The shared login is made when
  ''' GetSyncDescriptor builds a descriptor.
  ''' </summary>
  Public Shared Sub Login(ByVal key As String)
    Logger.WriteLine("Shared Login", 0, "")
    LoginKey = Nothing
  End Sub

  Public Function InsertXml(ByVal key As String, ByVal data As String, ByRef newKey As String, ByVal len As Integer) As Integer
    Dim Mandant As String = String.Empty
    ParseKey(key, Mandant)

    Dim SyncDescriptor As SyncDescriptor = GetSyncDescriptor(Mandant)
    If SyncDescriptor.Active Then
      Dim UseConnection As DbConnection = ChangeConnection(key)

      Logger.WriteLine("InsertXml", 0, key & ", " & data)
      Dim ReturnValue As Integer = -1
      Try
        Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
        reader.MoveToContent()
        Logger.WriteLine("InsertXml", 1, reader.Name)
        If UseConnection IsNot Nothing Then XmlAuftrag.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlPatient.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlTarif.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlKategorie.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlMandant.SwapConnection(UseConnection)
        Select Case reader.Name
          ' Order inserts pass True as an extra argument to XmlAuftrag.WriteXml; the other
          ' entities use the four-argument form.
          Case "auftrag" : ReturnValue = XmlAuftrag.WriteXml(key, data, newKey, len, True)
          Case "kategorie" : ReturnValue = XmlKategorie.WriteXml(key, data, newKey, len)
          Case "mandant" : ReturnValue = XmlMandant.WriteXml(key, data, newKey, len)
          Case "patient" : ReturnValue = XmlPatient.WriteXml(key, data, newKey, len)
          Case "tarif" : ReturnValue = XmlTarif.WriteXml(key, data, newKey, len)
        End Select
        reader.Close()
        Logger.WriteLine("InsertXml", 2, "result=" & ReturnValue.ToString)
      Catch ex As Exception
        Logger.WriteLine("InsertXml", 3, ex.Message)
      End Try
      Return ReturnValue
    End If
  End Function

  ''' <summary>
  ''' Reads only the attributes of the first element and stops at the first one named mandant; with
  ''' no such attribute the result stays "" and callers end up on "default". Malformed key XML
  ''' raises from here, outside the callers' Try blocks.
  ''' </summary>
  Private Shared Sub ParseKey(ByVal key As String, ByRef mandant As String)
    mandant = ""
    Dim Reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
    Reader.MoveToContent()
    For i As Integer = 0 To Reader.AttributeCount - 1
      Reader.MoveToAttribute(i)
      Select Case Reader.Name
        Case "mandant" : mandant = Reader.Value : Exit For
      End Select
    Next
    Reader.Close()
  End Sub

  ''' <summary>
  ''' Like CheckXml, reading has no Active check. data is ByRef and filled by the handler, which is
  ''' why the log entry after the handler can show it.
  ''' </summary>
  Public Function ReadXml(ByVal key As String, ByRef data As String, ByVal len As Integer) As Integer
    Dim UseConnection As DbConnection = ChangeConnection(key)

    Logger.WriteLine("ReadXml", 0, key)
    Dim ReturnValue As Integer = -1
    Try
      Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
      reader.MoveToContent()
      Logger.WriteLine("ReadXml", 1, reader.Name)
      If UseConnection IsNot Nothing Then XmlAuftrag.SwapConnection(UseConnection)
      If UseConnection IsNot Nothing Then XmlPatient.SwapConnection(UseConnection)
      If UseConnection IsNot Nothing Then XmlTarif.SwapConnection(UseConnection)
      If UseConnection IsNot Nothing Then XmlKategorie.SwapConnection(UseConnection)
      If UseConnection IsNot Nothing Then XmlMandant.SwapConnection(UseConnection)
      Select Case reader.Name
        Case "auftrag" : ReturnValue = XmlAuftrag.ReadXml(key, data, len)
        Case "kategorie" : ReturnValue = XmlKategorie.ReadXml(key, data, len)
        Case "mandant" : ReturnValue = XmlMandant.ReadXml(key, data, len)
        Case "patient" : ReturnValue = XmlPatient.ReadXml(key, data, len)
        Case "tarif" : ReturnValue = XmlTarif.ReadXml(key, data, len)
      End Select
      Logger.WriteLine("ReadXml", 2, "result=" & ReturnValue.ToString & " " & data)
      reader.Close()
    Catch ex As Exception
      Logger.WriteLine("ReadXml", 3, ex.Message)
    End Try
    Return ReturnValue
  End Function

  Public Function UpdateXml(ByVal key As String, ByVal data As String, ByRef newKey As String, ByVal len As Integer) As Integer
    Dim Mandant As String = String.Empty
    ParseKey(key, Mandant)

    Dim SyncDescriptor As SyncDescriptor = GetSyncDescriptor(Mandant)
    If SyncDescriptor.Active Then
      Dim UseConnection As DbConnection = ChangeConnection(key)

      Logger.WriteLine("UpdateXml", 0, key & ", " & data)
      Dim ReturnValue As Integer = -1
      Try
        Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
        reader.MoveToContent()
        Logger.WriteLine("UpdateXml", 1, reader.Name)
        If UseConnection IsNot Nothing Then XmlAuftrag.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlPatient.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlTarif.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlKategorie.SwapConnection(UseConnection)
        If UseConnection IsNot Nothing Then XmlMandant.SwapConnection(UseConnection)
        Select Case reader.Name
          ' Resets XmlAuftrag.TerminImportResult to Cancel before each order write done as an
          ' update; the insert path does not touch this value.
          Case "auftrag" : XmlAuftrag.TerminImportResult = DialogResult.Cancel : ReturnValue = XmlAuftrag.WriteXml(key, data, newKey, len, True)
          Case "kategorie" : ReturnValue = XmlKategorie.WriteXml(key, data, newKey, len)
          Case "mandant" : ReturnValue = XmlMandant.WriteXml(key, data, newKey, len)
          Case "patient" : ReturnValue = XmlPatient.WriteXml(key, data, newKey, len)
          Case "tarif" : ReturnValue = XmlTarif.WriteXml(key, data, newKey, len)
        End Select
        reader.Close()
        Logger.WriteLine("UpdateXml", 2, "result=" & ReturnValue.ToString)
      Catch ex As Exception
        Logger.WriteLine("UpdateXml", 3, ex.Message)
      End Try
      Return ReturnValue
    End If
  End Function

  ''' <summary>
  ''' Switches the shared login state and default command connection to the client's descriptor.
  ''' In TelteVex mode nothing changes and Nothing is returned, so the handlers keep their
  ''' current connection.
  ''' </summary>
  Private Function ChangeConnection(ByVal key As String) As DbConnection
    Dim Mandant As String = String.Empty
    ParseKey(key, Mandant)
    ' The descriptor is fetched before the IsTelteVex test, so its first-use side effects (the
    ' prompt and the INI reads) happen in either mode.
    Dim sd As SyncDescriptor = GetSyncDescriptor(Mandant)

    If IsTelteVex Then Return Nothing
    If sd.Connection Is Nothing Then Return Nothing

    DbConnection.UserName = sd.BenutzerKurz
    DbConnection.LoginKey = sd.LoginKey
    DbConnection.LoginTime = sd.Logintime
    DbConnection.HostName = sd.HostName
    UserName = sd.BenutzerKurz
    LoginKey = sd.LoginKey
    LoginTime = sd.Logintime

    ' Commands made without an explicit connection then run against this client, until the next
    ' request switches it again.
    DbCommand.DefaultConnection = sd.Connection

    Return sd.Connection
  End Function

  ''' <summary>
  ''' Normalizes a data source so that local and named forms compare equal: on machine HOST1,
  ''' "(local)\SQL" becomes "host1\sql", the same as "HOST1\sql". Replace changes every "(local)" in
  ''' the string, not only the leading one.
  ''' </summary>
  Private Shared Function GetDatabaseServer(ByVal server As String) As String
    server = server.ToLower
    If server.StartsWith("(local)") Then
      server = server.Replace("(local)", Environment.MachineName)
    End If
    Return server.ToLower
  End Function

End Class
