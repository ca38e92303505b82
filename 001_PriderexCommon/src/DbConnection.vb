' Wraps a SQL Server connection of either the OleDb or the SqlClient kind behind IDbConnection,
' and rebuilds its connection string whenever DataSource, InitialCatalog, UserId or Password is
' set. Shared state holds the chosen Provider and the logged-in user's data. UserName must be set
' before LoginTime, because setting LoginTime runs a stored procedure that fills LoginKey and
' MandantKey. CheckServer, Create, Exists and ServerDate open short-lived connections to the
' master database built by GetMasterConnectionString. Check, GetNativeConnection and the
' IDbConnection members use the instance's own connections. The two hash methods reduce an MD5
' digest to an eight-character code of uppercase letters and digits.
Imports System.ComponentModel
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports Microsoft.Win32

''' <summary>
''' The converter is found through this type name string, not through a type reference.
''' </summary>
<TypeConverter("DbConnectionConverter")>
Public NotInheritable Class DbConnection
  Inherits Component
  Implements IDbConnection

  ''' <summary>
  ''' A login command shared by all instances; GetLogin builds it once and rebuilds it only when the
  ''' provider it reports no longer matches the shared Provider.
  ''' </summary>
  Private Shared dbcLogin As DbCommand = Nothing

  Public Delegate Sub RecoverEventHandler()
  Public Event Recover As RecoverEventHandler

  ''' <summary>
  ''' Provider is copied from this value once, by the shared constructor when the type is
  ''' initialised; later assignments here leave Provider as it is.
  ''' </summary>
  Public Shared DefaultProvider As DataProvider = DataProvider.OleDb
  ''' <summary>
  ''' Every IDbConnection member forwards to this connection; the constructor picks it from the
  ''' shared Provider and never replaces it, even if Provider changes later.
  ''' </summary>
  Private m_Connection As IDbConnection

  ''' <summary>
  ''' One native connection of each kind per instance; the OleDb one is made on first use (Mono
  ''' has no OleDb and throws on creating it). The one that matches Provider is also
  ''' m_Connection, so it receives every string built by BuildConnectionString.
  ''' </summary>
  Private m_OleDbConnection As OleDbConnection
  Private m_SqlConnection As New SqlConnection

  ''' <summary>
  ''' For a Provider outside these two cases, m_Connection stays Nothing.
  ''' </summary>
  Public Sub New()
    Select Case Provider
      Case DataProvider.OleDb
        m_OleDbConnection = New OleDbConnection
        m_Connection = m_OleDbConnection
      Case DataProvider.SqlClient
        m_Connection = m_SqlConnection
    End Select
  End Sub

  ''' <summary>
  ''' Runs before the first instance or shared member is used, so the first constructor already sees
  ''' Provider set.
  ''' </summary>
  Shared Sub New()
    Provider = DefaultProvider
  End Sub

  Private Shared m_HostName As String

  Public Shared Property HostName As String
    Get
      Return m_HostName
    End Get
    Set(value As String)
      m_HostName = value
    End Set
  End Property

#Region "Kundenkennung"
  Private Shared m_LoginKey As Object
#End Region

#Region "Arbeitsdatum"
  Private Shared m_LoginTime As DateTime
#End Region

  Private Shared m_Provider As DataProvider
  Private Shared m_MandantKey As Object
  Private Shared m_UserAlias As Object
  Private Shared m_UserAuto As Boolean
  Private Shared m_UserName As String
  Private Shared m_UserRights As String
  Private Shared m_WebSyncActive As WebSyncStatus

  ''' <summary>
  ''' Shared by every instance; the constructor, BuildConnectionString, GetLogin and the server
  ''' helpers all read it at call time.
  ''' </summary>
  Public Shared Property Provider() As DataProvider
    Get
      Return m_Provider
    End Get
    Set(value As DataProvider)
      m_Provider = value
    End Set
  End Property

#Region "Kundenkennung"
  Public Shared Property LoginKey() As Object
    Get
      Return m_LoginKey
    End Get
    Set(value As Object)
      m_LoginKey = value
    End Set
  End Property
#End Region

  Public Shared Property LoginTime() As DateTime
    Get
      Return m_LoginTime
    End Get
    Set(value As DateTime)
      m_LoginTime = value
      ' A time after MinValue logs in at once with the UserName already stored, so assign UserName
      ' first; assigning MinValue only stores it.
      If m_LoginTime > DateTime.MinValue Then
        GetLogin()
      End If
    End Set
  End Property

  Public Shared Property MandantKey() As Object
    Get
      Return m_MandantKey
    End Get
    Set(value As Object)
      m_MandantKey = value
    End Set
  End Property

  Public Shared Property UserAlias() As Object
    Get
      Return m_UserAlias
    End Get
    Set(value As Object)
      m_UserAlias = value
    End Set
  End Property

  Public Shared Property UserAuto() As Boolean
    Get
      Return m_UserAuto
    End Get
    Set(value As Boolean)
      m_UserAuto = value
    End Set
  End Property

  Public Shared Property UserName() As String
    Get
      Return m_UserName
    End Get
    Set(value As String)
      m_UserName = value
      ' VB string comparison treats Nothing as equal to "", so clearing UserName with either value
      ' also drops UserAlias.
      If value = "" Then
        UserAlias = Nothing
      End If
    End Set
  End Property

  Public Shared Property UserRights() As String
    Get
      Return m_UserRights
    End Get
    Set(value As String)
      m_UserRights = value
    End Set
  End Property

  <Browsable(False)>
  Public ReadOnly Property ServerDate As DateTime
    Get
      ' Reads schemadate from sysservers in master on a fresh connection of the current Provider's
      ' kind; Finally closes it even when the query throws.
      Select Case Provider
        Case DataProvider.OleDb
          Dim oc As New OleDbCommand("select schemadate from sysservers", New OleDbConnection(GetMasterConnectionString(DataProvider.OleDb)))
          oc.Connection.Open()
          Try
            Return DataConvert.ReadDateTime(oc.ExecuteScalar)
          Finally
            oc.Connection.Close()
          End Try
        Case DataProvider.SqlClient
          Dim sc As New SqlCommand("select schemadate from sysservers", New SqlConnection(GetMasterConnectionString(DataProvider.SqlClient)))
          sc.Connection.Open()
          Try
            Return DataConvert.ReadDateTime(sc.ExecuteScalar)
          Finally
            sc.Connection.Close()
          End Try
      End Select
    End Get
  End Property

  <DefaultValue(DirectCast(Nothing, String))>
  Public Property DataSource() As String
    Get
      Return m_DataSource
    End Get
    Set(Value As String)
      m_DataSource = Value
      m_InstanceName = ""
      ' InstanceName is the text after the first backslash, so "SRV\SQLEXPRESS" gives
      ' "SQLEXPRESS"; no backslash or a leading one (index 0) leaves it empty.
      If m_DataSource > "" Then
        Dim i As Integer = m_DataSource.IndexOf("\")
        If i > 0 Then
          m_InstanceName = m_DataSource.Substring(i + 1)
        End If
      End If
      ' Each of the four setters rebuilds the whole string, so they may be assigned in any order
      ' and the last one leaves all values in place.
      BuildConnectionString()
    End Set
  End Property

  <DefaultValue(DirectCast(Nothing, String))>
  Public Property InitialCatalog() As String
    Get
      Return m_InitialCatalog
    End Get
    Set(Value As String)
      m_InitialCatalog = Value
      BuildConnectionString()
    End Set
  End Property

  ''' <summary>
  ''' Set only as a side effect of DataSource.
  ''' </summary>
  <Browsable(False)>
  Public ReadOnly Property InstanceName() As String
    Get
      Return m_InstanceName
    End Get
  End Property

  <Browsable(False)>
  Public Property Name() As String
    Get
      ' While sited in a designer, the Site's name wins and is copied into m_Name on each read.
      If Site IsNot Nothing Then
        m_Name = Site.Name
      End If
      Return m_Name
    End Get
    Set(Value As String)
      m_Name = Value
      If Site IsNot Nothing Then
        Site.Name = m_Name
      End If
    End Set
  End Property

  <DefaultValue(DirectCast(Nothing, String))>
  Public Property Password() As String
    Get
      Return Me.m_Password
    End Get
    Set(Value As String)
      Me.m_Password = Value
      BuildConnectionString()
    End Set
  End Property

  <DefaultValue(DirectCast(Nothing, String))>
  Public Property UserId() As String
    Get
      Return Me.m_UserId
    End Get
    Set(Value As String)
      Me.m_UserId = Value
      BuildConnectionString()
    End Set
  End Property

  ''' <summary>
  ''' WebSyncActive from this value on syncs with the external web service.
  ''' </summary>
  Public Enum WebSyncMode
    Extern = WebSyncStatus.IsMaster
  End Enum

  <DefaultValue(0)>
  Public Shared Property WebSyncActive() As WebSyncStatus
    Get
      Return m_WebSyncActive
    End Get
    Set(value As WebSyncStatus)
      m_WebSyncActive = value
    End Set
  End Property

  ''' <summary>
  ''' Each initializer setter rebuilds the clone's string, so after the last one it holds all four
  ''' values; the clone uses the current shared Provider, not the one the source was built with.
  ''' </summary>
  Public Shared Function CloneConnection(connection As DbConnection) As DbConnection
    Return New DbConnection With {
                    .DataSource = connection.DataSource,
                    .InitialCatalog = connection.InitialCatalog,
                    .UserId = connection.UserId,
                    .Password = connection.Password
                  }
  End Function

  Public Shared Sub CloseConnection(connection As IDbConnection)
    ' Skips Close on a connection that is already Closed.
    If connection.State <> ConnectionState.Closed Then
      connection.Close()
    End If
  End Sub

  Public Shared Sub GetLogin()
    ' Both keys are cleared first, so after a failed login they stay Nothing.
    MandantKey = Nothing
    LoginKey = Nothing
    If dbcLogin Is Nothing OrElse dbcLogin.Provider <> Provider Then
      dbcLogin = New DbCommand(CommandType.StoredProcedure, "PRC_GET_LOGIN")
      dbcLogin.HasResult = False
      dbcLogin.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
      dbcLogin.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
      dbcLogin.Parameters.Add(New DbParameter("@anm_id", GetType(Integer), ParameterDirection.Output))
    End If
    dbcLogin.GetParameter("@ben_kurz").Value = UserName
    dbcLogin.GetParameter("@anm_zeit").Value = LoginTime
    dbcLogin.Execute()
    ' HasErrors, not an exception, signals failure; on success MandantKey is always 1 and LoginKey
    ' is the @anm_id output value.
    If Not dbcLogin.HasErrors Then
      MandantKey = 1
      LoginKey = dbcLogin.GetParameter("@anm_id").Value
    End If
  End Sub

  Public Function GetAzureHash() As String
    ' Hashes the UTF-16 bytes of InitialCatalog with MD5 and Base64-encodes the 16-byte digest
    ' into 24 characters, then reduces them to eight uppercase characters; any exception, such as
    ' one from a Nothing catalog, returns Nothing.
    Try
      Dim bytes() As Byte
      Dim unicode As UnicodeEncoding = New UnicodeEncoding()
      bytes = unicode.GetBytes(Me.InitialCatalog)
      Dim md5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
      Dim bytHash() As Byte
      bytHash = md5.ComputeHash(bytes)
      Dim sb As StringBuilder = New StringBuilder()
      sb.Append(Convert.ToBase64String(bytHash))
      'Take the first 8 uppercase alpha numeric characters.
      Dim returnString As String = String.Empty
      Dim cmax As Integer = 0
      For i As Integer = 0 To sb.Length - 1
        ' The first pass keeps uppercase letters and digits in order and writes 0 as O; Base64
        ' text "x0Yz7+Qk" would give "OY7Q".
        If Char.IsUpper(sb(i)) OrElse Char.IsDigit(sb(i)) Then
          If sb(i) = "0"c Then
            returnString = returnString & "O"
          Else
            returnString = returnString & sb(i)
          End If
          cmax = cmax + 1
          If cmax = 8 Then Exit For
        End If
      Next
      ' With fewer than eight, lowercase letters are appended uppercased, again from the start;
      ' the example continues with X, Z, K to "OY7QXZK".
      If cmax < 8 Then
        For i As Integer = 0 To sb.Length - 1
          If Char.IsLower(sb(i)) Then
            returnString = returnString & Char.ToUpper(sb(i))
            cmax = cmax + 1
            If cmax = 8 Then Exit For
          End If
        Next
      End If
      ' Pads by repeating the first character, so the example ends as "OY7QXZKO"; an empty result
      ' makes Substring throw, and the method returns Nothing.
      While returnString.Length < 8
        returnString = returnString + returnString.Substring(0, 1)
      End While
      Return returnString
    Catch
    End Try
    Return Nothing
  End Function

  Public Function GetServerHash(name As String) As String
    ' Uses the same reduction as GetAzureHash, but hashes name followed by ServerDate, so the same
    ' name gives the same code only while the server's schemadate is unchanged; a failed server
    ' query returns Nothing.
    Try
      Dim bytes() As Byte
      Dim unicode As UnicodeEncoding = New UnicodeEncoding()
      bytes = unicode.GetBytes(name & Me.ServerDate.ToString("dd.MM.yyyy HH:mm:ss"))
      Dim md5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
      Dim bytHash() As Byte
      bytHash = md5.ComputeHash(bytes)
      Dim sb As StringBuilder = New StringBuilder()
      sb.Append(Convert.ToBase64String(bytHash))
      'Take the first 8 uppercase alpha numeric characters.
      Dim returnString As String = String.Empty
      Dim cmax As Integer = 0
      For i As Integer = 0 To sb.Length - 1
        If Char.IsUpper(sb(i)) OrElse Char.IsDigit(sb(i)) Then
          If sb(i) = "0"c Then
            returnString = returnString & "O"
          Else
            returnString = returnString & sb(i)
          End If
          cmax = cmax + 1
          If cmax = 8 Then Exit For
        End If
      Next
      If cmax < 8 Then
        For i As Integer = 0 To sb.Length - 1
          If Char.IsLower(sb(i)) Then
            returnString = returnString & Char.ToUpper(sb(i))
            cmax = cmax + 1
            If cmax = 8 Then Exit For
          End If
        Next
      End If
      While returnString.Length < 8
        returnString = returnString + returnString.Substring(0, 1)
      End While
      Return returnString
    Catch
    End Try
    Return Nothing
  End Function

  Public Shared Function OpenConnection(connection As IDbConnection) As Boolean
    ' The result tells whether the connection was found Closed, not whether it is open now. It
    ' stays True after the 60-second limit, and it is False for Nothing or for a connection
    ' already open or connecting.
    If Not connection Is Nothing Then
      Dim bTime As Boolean = True
      Try
        bTime = connection.State = ConnectionState.Closed
      Catch ex As System.Exception
        Try
          connection.Open()
          If connection.State = ConnectionState.Open Then
            Return True
          End If
        Catch
          Return False
        End Try
      End Try
      If bTime Then
        Dim iStart As Integer = 0
        ' Retries Open and swallows its errors until the state is Open. Timing starts at the first
        ' failed attempt, and the loop gives up after more than 60000 ms. While the state is
        ' Connecting, only State is read again.
        While connection.State <> ConnectionState.Open
          If connection.State <> ConnectionState.Connecting Then
            Try
              connection.Open()
            Catch
            End Try
            If connection.State = ConnectionState.Open Then
              Exit While
            ElseIf iStart = 0 Then
              iStart = Environment.TickCount
            ElseIf Environment.TickCount - iStart > 60000 Then
              Exit While
            End If
          End If
        End While
      End If
      Return bTime
    End If
    Return False
  End Function

  ''' <summary>
  ''' Builds the string for the instance's own connection. For SqlClient with DataSource "SRV\SQL",
  ''' catalog "Db1", no credentials and a current timeout of 15, it gives Data
  ''' Source="SRV\SQL";Initial Catalog="Db1";Integrated Security=SSPI;Connect TimeOut=15.
  ''' </summary>
  Private Sub BuildConnectionString()
    Dim sValue As String = String.Empty
    If Provider = DataProvider.OleDb Then
      sValue &= "Provider=""SQLOLEDB"";"
    End If
    If DataSource > "" Then
      sValue &= "Data Source=""" & DataSource & """;"
    End If
    If InitialCatalog > "" Then
      sValue &= "Initial Catalog=""" & InitialCatalog & """;"
    End If
    If UserId > "" Then
      sValue &= "User Id=""" & UserId & """;"
    End If
    If Password > "" Then
      sValue &= "Password=""" & Password & """;"
    End If
    ' Integrated security is added only when both UserId and Password are empty or Nothing; a user
    ' without a password, or the reverse, gets no SSPI entry.
    If UserId = "" And Password = "" Then
      sValue &= "Integrated Security=SSPI;"
    End If
    ' The timeout is read back from m_Connection, so the value already in effect carries over into
    ' each rebuilt string.
    sValue &= "Connect TimeOut=" & ConnectionTimeout.ToString
    ' Goes through the ConnectionString setter, so only m_Connection receives the new string.
    ConnectionString = sValue
  End Sub

  Private m_DataSource As String
  Private m_InitialCatalog As String
  Private m_InstanceName As String
  Private m_Name As String
  Private m_Password As String
  Private m_UserId As String

  Public Function Check() As Boolean
    ' Opens and closes the instance's own connection for the current Provider, which the Get
    ' methods set up lazily; any exception gives False.
    Try
      Select Case Provider
        Case DataProvider.OleDb
          With GetOleDbConnection()
            .Open()
            .Close()
          End With
        Case DataProvider.SqlClient
          With GetSqlConnection()
            .Open()
            .Close()
          End With
      End Select
      Return True
    Catch
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Reports whether a matching SQL Server instance is registered on this machine, whatever host
  ''' DataSource names. The part after the last backslash must appear as a value name under the
  ''' instance-names key; with no backslash, any registered instance counts.
  ''' </summary>
  Public Function CheckLocal() As Boolean
    Dim bResult As Boolean = False
    Dim instanceName As String = Me.DataSource
    If instanceName.LastIndexOf("\"c) >= 0 Then
      instanceName = Me.DataSource.Substring(instanceName.LastIndexOf("\"c) + 1)
    Else
      instanceName = ""
    End If

    ' IIf returns Object, hence the CInt before the result becomes a RegistryView.
    Dim view As RegistryView = CInt(IIf(Environment.Is64BitOperatingSystem, RegistryView.Registry64, RegistryView.Registry32))
    Dim baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, view)
    Dim innerKey As RegistryKey = baseKey.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL", False)
    If Not (innerKey Is Nothing) Then
      For Each valueName As String In innerKey.GetValueNames()
        If instanceName = "" OrElse valueName = instanceName Then
          bResult = True
          Exit For
        End If
      Next
      innerKey.Close()
    End If
    ' On a 64-bit system the 32-bit Wow6432Node key is searched only when the 64-bit view found no
    ' match.
    If Not bResult AndAlso view = RegistryView.Registry64 Then
      innerKey = baseKey.OpenSubKey("SOFTWARE\Wow6432Node\Microsoft\Microsoft SQL Server\Instance Names\SQL", False)
      If Not (innerKey Is Nothing) Then
        For Each valueName As String In innerKey.GetValueNames()
          If instanceName = "" OrElse valueName = instanceName Then
            bResult = True
            Exit For
          End If
        Next
        innerKey.Close()
      End If
    End If
    baseKey.Close()

    Return bResult
  End Function

  Public Function CheckServer() As Boolean
    ' Like Check, but uses a fresh connection to master, so it succeeds when the server and
    ' credentials work even if InitialCatalog does not exist yet.
    Try
      Select Case Provider
        Case DataProvider.OleDb
          With New OleDbConnection
            .ConnectionString = GetMasterConnectionString(DataProvider.OleDb)
            .Open()
            .Close()
          End With
        Case DataProvider.SqlClient
          With New SqlConnection
            .ConnectionString = GetMasterConnectionString(DataProvider.SqlClient)
            .Open()
            .Close()
          End With
      End Select
      Return True
    Catch
    End Try
    Return False
  End Function

  Public Function Create() As Boolean
    Try
      Select Case Provider
        Case DataProvider.OleDb
          Dim c As New OleDbConnection
          c.ConnectionString = GetMasterConnectionString(DataProvider.OleDb)
          With New OleDbCommand
            ' The name goes in brackets with each ] doubled, so "a]b" becomes [a]]b].
            .CommandText = "CREATE DATABASE [" & Replace(Me.InitialCatalog, "]", "]]") & "];"
            .Connection = c
            c.Open()
            Try
              .ExecuteNonQuery()
            Finally
              c.Close()
            End Try
          End With
        Case DataProvider.SqlClient
          Dim c As New SqlConnection
          c.ConnectionString = GetMasterConnectionString(DataProvider.SqlClient)
          With New SqlCommand
            .CommandText = "CREATE DATABASE [" & Replace(Me.InitialCatalog, "]", "]]") & "];"
            .Connection = c
            c.Open()
            Try
              .ExecuteNonQuery()
            Finally
              c.Close()
            End Try
          End With
      End Select
      Return True
    Catch ex As System.Data.OleDb.OleDbException
      Try
        ' As on the SqlClient path, 1801 counts as success; the inner Try keeps an empty Errors
        ' collection from raising a second exception.
        If ex.Errors(0).NativeError = 1801 Then
          Return True
        End If
      Catch : End Try
      ' Other provider errors are shown to the user and give False; exceptions of other types
      ' reach the caller.
      MsgBox(ex.Message, MsgBoxStyle.Information, "Datenbank " & Me.InitialCatalog & " anlegen")
    Catch ex As System.Data.SqlClient.SqlException
      ' 1801: the database exists already, as on the OleDb path.
      If ex.Number = 1801 Then
        Return True
      End If
      MsgBox(ex.Message, MsgBoxStyle.Information, "Datenbank " & Me.InitialCatalog & " anlegen")
    End Try
    Return False
  End Function

  Public Function Exists() As Boolean
    ' Looks up InitialCatalog by name in the server's database list through a master connection;
    ' any failure before a row is found returns False.
    Try
      Dim c As IDbConnection = Nothing
      Select Case Provider
        Case DataProvider.OleDb
          c = New OleDbConnection
        Case DataProvider.SqlClient
          c = New SqlConnection
      End Select
      c.ConnectionString = GetMasterConnectionString(Provider)
      c.Open()
      Dim ds As New DataSet
      Try
      Select Case Provider
        Case DataProvider.OleDb
          With DirectCast(c, OleDb.OleDbConnection)
            Dim da As OleDbDataAdapter
            ' ServerVersion is compared as text on its first two characters: "08.00..." reads
            ' sysdatabases, while "09" and "10" and above read sys.databases.
            If .ServerVersion.Substring(0, 2) <= "08" Then
              da = New OleDbDataAdapter("select * from sysdatabases where name=?", DirectCast(c, OleDb.OleDbConnection))
            Else
              da = New OleDbDataAdapter("select * from sys.databases where name = ?", DirectCast(c, OleDb.OleDbConnection))
            End If
            ' OleDb binds ? by position, so the parameter's name is not matched against the text;
            ' a Nothing catalog is sent as an empty string.
            da.SelectCommand.Parameters.AddWithValue("@name", If(Me.InitialCatalog, ""))
            da.Fill(ds)
          End With
        Case DataProvider.SqlClient
          With DirectCast(c, SqlClient.SqlConnection)
            Dim da As SqlDataAdapter
            If .ServerVersion.Substring(0, 2) <= "08" Then
              da = New SqlDataAdapter("select * from sysdatabases where name=@name", DirectCast(c, SqlClient.SqlConnection))
            Else
              da = New SqlDataAdapter("select * from sys.databases where name = @name", DirectCast(c, SqlClient.SqlConnection))
            End If
            da.SelectCommand.Parameters.AddWithValue("@name", If(Me.InitialCatalog, ""))
            da.Fill(ds)
          End With
      End Select
      Finally
        c.Close()
      End Try
      ' Any row means the database exists. If status has bit 4096 set, or user_access is 1 where
      ' sys.databases is read, the database is switched
      ' to multi-user through the same master connection, which is reopened for this. Failures
      ' there are ignored and still return True.
      If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
        Try
          Dim row As DataRow = ds.Tables(0).Rows(0)
          If If(row.Table.Columns.Contains("status"), (CType(row("status"), Integer) And 4096) > 0, CType(row("user_access"), Integer) = 1) Then
            Select Case Provider
              Case DataProvider.OleDb
                With New OleDbCommand
                  .CommandText = "alter database [" & Replace(Me.InitialCatalog, "]", "]]") & "] set multi_user with rollback immediate"
                  .Connection = DirectCast(c, OleDb.OleDbConnection)
                  c.Open()
                  Try
                    .ExecuteNonQuery()
                  Finally
                    c.Close()
                  End Try
                End With
              Case DataProvider.SqlClient
                With New SqlCommand
                  .CommandText = "alter database [" & Replace(Me.InitialCatalog, "]", "]]") & "] set multi_user with rollback immediate"
                  .Connection = DirectCast(c, SqlClient.SqlConnection)
                  c.Open()
                  Try
                    .ExecuteNonQuery()
                  Finally
                    c.Close()
                  End Try
                End With
            End Select
          End If
        Catch
        End Try
        Return True
      End If
    Catch
    End Try
    Return False
  End Function

  Public Function GetNativeConnection(provider As DataProvider) As IDbConnection
    ' Returns m_Connection when the request is None, or equals the shared Provider and
    ' m_Connection is of that kind. Otherwise it hands out the other native connection: asking for
    ' SqlClient while Provider is OleDb returns the SqlConnection set up by GetSqlConnection. None
    ' with no m_Connection ends in the exception.
    If provider = DataProvider.None OrElse provider = DbConnection.Provider Then
      If Not m_Connection Is Nothing Then
        Select Case provider
          Case DataProvider.None
            Return m_Connection
          Case DataProvider.OleDb
            If TypeOf m_Connection Is OleDbConnection Then
              Return m_Connection
            End If
          Case DataProvider.SqlClient
            If TypeOf m_Connection Is SqlConnection Then
              Return m_Connection
            End If
        End Select
      End If
    End If
    Select Case provider
      Case DataProvider.OleDb
        Return Me.GetOleDbConnection
      Case DataProvider.SqlClient
        Return Me.GetSqlConnection
    End Select
    Throw New System.Exception("Provider not supported.")
  End Function

  ''' <summary>
  ''' Uses the same layout as BuildConnectionString, but for the provider passed in and with the
  ''' catalog fixed to master; it changes no state.
  ''' </summary>
  Public Function GetMasterConnectionString(provider As DataProvider) As String
    Dim sValue As String = ""
    If provider = DataProvider.OleDb Then
      sValue &= "Provider=""SQLOLEDB"";"
    End If
    If DataSource > "" Then
      sValue &= "Data Source=""" & DataSource & """;"
    End If
    sValue &= "Initial Catalog=""master"";"
    If UserId > "" Then
      sValue &= "User Id=""" & UserId & """;"
    End If
    If Password > "" Then
      sValue &= "Password=""" & Password & """;"
    End If
    If UserId = "" And Password = "" Then
      sValue &= "Integrated Security=SSPI;"
    End If
    sValue &= "Connect TimeOut=" & ConnectionTimeout.ToString
    Return sValue
  End Function

  Public Function GetOleDbConnection() As OleDbConnection
    ' The string is set only while empty. The first call copies ConnectionString, prepends the
    ' provider token if missing and appends the password again; later calls return it unchanged.
    If m_OleDbConnection Is Nothing Then m_OleDbConnection = New OleDbConnection
    If m_OleDbConnection.ConnectionString = "" Then
      Dim s As String = ConnectionString
      If s.ToUpper.IndexOf("PROVIDER=""SQLOLEDB"";") < 0 Then
        s = "Provider=""SQLOLEDB""; " & s
      End If
      ' The password is appended again because a string read back from an opened connection
      ' normally no longer contains it.
      s = s.TrimEnd(";"c) & ";Password=""" & Password & """;"
      m_OleDbConnection.ConnectionString = s
    End If
    Return m_OleDbConnection
  End Function

  Public Function GetSqlConnection() As SqlConnection
    ' Set once, like the OleDb one; when Provider is SqlClient, this is m_Connection and already
    ' holds BuildConnectionString's result.
    If m_SqlConnection.ConnectionString = "" Then
      Dim s As String = ConnectionString
      Dim iPos As Integer = s.ToUpper.IndexOf("PROVIDER=""SQLOLEDB"";")
      If iPos >= 0 Then
        ' Removes the 20-character Provider="SQLOLEDB"; token, found case-insensitively, because
        ' SqlClient rejects a Provider keyword.
        s = s.Substring(0, iPos) & s.Substring(iPos + 20)
      End If

      s = s.TrimEnd(";"c) & ";Password=""" & Password & """;"
      m_SqlConnection.ConnectionString = s
    End If
    Return m_SqlConnection
  End Function

#Region " IDbConnection "
  ''' <summary>
  ''' These members forward to m_Connection as they are, so they act on the native connection chosen
  ''' at construction.
  ''' </summary>
  Public Function BeginTransaction() As IDbTransaction Implements IDbConnection.BeginTransaction
    Return m_Connection.BeginTransaction
  End Function

  Public Function BeginTransaction(il As IsolationLevel) As IDbTransaction Implements IDbConnection.BeginTransaction
    Return m_Connection.BeginTransaction(il)
  End Function

  Public Sub ChangeDatabase(databaseName As String) Implements IDbConnection.ChangeDatabase
    m_Connection.ChangeDatabase(databaseName)
  End Sub

  Public Sub Close() Implements IDbConnection.Close
    m_Connection.Close()
  End Sub

  Public Property ConnectionString() As String Implements IDbConnection.ConnectionString
    Get
      Return m_Connection.ConnectionString
    End Get
    Set(Value As String)
      Try
        m_Connection.ConnectionString = Value
      Catch ex As ArgumentException
        If Value.IndexOf("""master""") > 0 Then
          Return
        End If
        Throw ex
      End Try
    End Set
  End Property

  Public ReadOnly Property ConnectionTimeout() As Integer Implements IDbConnection.ConnectionTimeout
    Get
      Return m_Connection.ConnectionTimeout
    End Get
  End Property

  Public Function CreateCommand() As IDbCommand Implements IDbConnection.CreateCommand
    Return m_Connection.CreateCommand
  End Function

  Public ReadOnly Property Database() As String Implements IDbConnection.Database
    Get
      Return m_Connection.Database
    End Get
  End Property

  Public Sub Open() Implements IDbConnection.Open
    m_Connection.Open()
  End Sub

  Public ReadOnly Property State() As System.Data.ConnectionState Implements IDbConnection.State
    Get
      Return m_Connection.State
    End Get
  End Property

#End Region

End Class
