' Wraps an OLE DB or SQL Server command in one IDbCommand component. It picks its native provider
' from the default connection and from the parameter markers in the text, and rebuilds the native
' command each time it runs. Every execute path goes through GetNativeCommand, which binds the
' connection and any shared transaction, adds a return-value parameter for stored procedures and
' replaces "?" markers; the connection is opened only when it is closed and is closed again only
' in that case. Provider errors are retried through PromptDeadlock when the code treats them as a
' deadlock; otherwise they are recorded in m_Error and shown by ShowError. Transactions live in
' shared fields, so BeginTransaction on one instance affects every instance until Commit or
' Rollback. Fill merges stored-procedure results from the return value, a per-login result table
' or an error table into the caller's DataSet.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.IO

''' <summary>
''' Most IDbCommand members forward to the native command held in m_Command, which is the object
''' that actually runs. SetProvider must create it before CommandType, CommandTimeout or Connection
''' are touched, and every constructor does that first.
''' </summary>
<TypeConverter("DbCommand")> _
Public NotInheritable Class DbCommand
    Inherits Component
    Implements System.Data.IDbCommand

#Region "Private instance fields."

    ''' <summary>
    ''' Holds either an OleDbCommand or a SqlCommand. SetProvider may replace it with a clone of the
    ''' other type, so an instance returned earlier by GetNativeCommand can go stale after a
    ''' provider change.
    ''' </summary>
    Private m_Command As System.Data.IDbCommand
    ''' <summary>
    ''' The text exactly as the caller set it. GetNativeCommand copies it into the native command on
    ''' each call, possibly wrapped by WhereClause or with "?" replaced, so this field itself is
    ''' never rewritten.
    ''' </summary>
    Private m_CommandText As String
    Private m_Connection As DbConnection
    Private m_Name As String
    ''' <summary>
    ''' The wrapper parameters. The native parameter list is rebuilt from these on every
    ''' GetNativeCommand call, and Fill writes output values back into them by position.
    ''' </summary>
    Private m_Parameters As New DbParameterCollection
    Private m_TableName As String
    ''' <summary>
    ''' Counter for the alias names generated when WhereClause is used without a TableName. It only
    ''' grows, so each wrapped query on this instance gets a new alias: tempTable1, tempTable2 and
    ''' so on.
    ''' </summary>
    Private m_TempId As Integer = 0
    Private m_UpdatedRowSource As System.Data.UpdateRowSource

#End Region

#Region "Private shared fields"

    ''' <summary>
    ''' Used whenever a command has no connection and no transaction is open. Clone,
    ''' GetNativeCommand, BeginTransaction, ShowError and the script runners all depend on it having
    ''' been assigned.
    ''' </summary>
    Private Shared m_DefaultConnection As DbConnection
    Private Shared m_ErrorMember As String
    Private Shared m_ErrorTypeMember As String
    Private Shared m_ErrorNumberMember As String
    Private Shared m_ErrorTitleMember As String
    Private Shared m_ErrorTextMember As String
    ''' <summary>
    ''' The prepared "select getdate()" command. It is built when DefaultConnection is assigned and
    ''' reused by every GetDate read.
    ''' </summary>
    Private Shared m_GetDateCommand As System.Data.IDbCommand
    ''' <summary>
    ''' Re-entry guard for OnLoginError. It is shared, so only one login failure is handled at a
    ''' time across all instances.
    ''' </summary>
    Private Shared m_LoginBusy As Boolean = False
    Private Shared m_LoginError As Integer = 0
    ''' <summary>
    ''' Shared transaction state. BeginTransaction sets it, Commit or Rollback clear it, and
    ''' GetNativeCommand, GetDate, ShowError, Fill and the script runners read it, so one open
    ''' transaction applies to every DbCommand in the process. m_TransactionClose records whether
    ''' BeginTransaction opened the connection itself, so that only then is the connection closed at
    ''' the end.
    ''' </summary>
    Private Shared m_Transaction As System.Data.IDbTransaction = Nothing
    Private Shared m_TransactionClose As Boolean = False
    Private Shared m_TransactionConnection As System.Data.IDbConnection = Nothing

#End Region

#Region "Private instance fields used for methods."

    ''' <summary>
    ''' The adapter created by the most recent Fill on this instance. Update reuses it and does
    ''' nothing when Fill has not run here.
    ''' </summary>
    Private m_DataAdapter As System.Data.IDbDataAdapter
    Private m_Error As DbError
    ''' <summary>
    ''' When True, Fill reads the stored procedure's result record table after execution. When
    ''' False, Fill relies on the return value and the ST_ERROR table instead.
    ''' </summary>
    Private m_HasResult As Boolean = True
    Private m_OleDbCommandBuilder As OleDbCommandBuilder
    Private m_PrimaryKey As String
    ''' <summary>
    ''' The last chosen provider. The Provider property overwrites it from the actual type of
    ''' m_Command whenever a command exists, so it only matters before the native command is created
    ''' or while SetProvider is deciding.
    ''' </summary>
    Private m_Provider As DataProvider = DataProvider.Default
    ''' <summary>
    ''' Deadlock retry counter. -1 means no execution is in progress; an execute method sets it to 0
    ''' on its first attempt, each retry adds one, and success or a final failure sets it back to
    ''' -1. Recursive retries depend on seeing a value other than -1 so that they keep counting.
    ''' </summary>
    Private m_RetryCount As Integer = -1
    ''' <summary>
    ''' The stored procedure's return value as captured by Fill, or 1 when the provider raised an
    ''' error during the fill.
    ''' </summary>
    Private m_RetValue As Integer = 0
    Private m_ShowErrors As Boolean = True
    Private m_SqlCommandBuilder As SqlCommandBuilder
    Private m_WhereClause As String

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The provider comes from DbConnection.Provider through SetProvider.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        SetProvider(DataProvider.Default)
    End Sub

    ''' <summary>
    ''' SetProvider turns an OleDb request into the default provider when the application default is
    ''' not OleDb.
    ''' </summary>
    Public Sub New(ByVal provider As DataProvider)
        MyBase.New()
        SetProvider(provider)
    End Sub

    Public Sub New(ByVal cmdText As String)
        MyBase.New()

        If DbConnection.DefaultProvider = DataProvider.OleDb Then
            If cmdText.IndexOf("@") >= 0 Then
                SetProvider(DataProvider.SqlClient)
            ElseIf cmdText.IndexOf("?") >= 0 Then
                SetProvider(DataProvider.OleDb)
            Else
                SetProvider(DataProvider.Default)
            End If
        Else
            SetProvider(DataProvider.Default)
        End If

        ' CommandType must be set before CommandText, because the CommandText setter reads it to
        ' decide whether the marker check applies.
        CommandType = CommandType.Text
        CommandText = cmdText
    End Sub

    ''' <summary>
    ''' Makes the same provider choice as the text-only constructor. The connection is assigned
    ''' last, so GetNativeConnection is asked for the provider that was finally chosen.
    ''' </summary>
    Public Sub New(ByVal cmdText As String, ByVal connection As DbConnection)
        MyBase.New()

        If DbConnection.DefaultProvider = DataProvider.OleDb Then
            If cmdText.IndexOf("@") >= 0 Then
                SetProvider(DataProvider.SqlClient)
            ElseIf cmdText.IndexOf("?") >= 0 Then
                SetProvider(DataProvider.OleDb)
            Else
                SetProvider(DataProvider.Default)
            End If
        Else
            SetProvider(DataProvider.Default)
        End If

        CommandType = CommandType.Text
        CommandText = cmdText
        Me.Connection1 = connection
    End Sub

    ''' <summary>
    ''' Markers are inspected only for Text commands. Stored procedures and table-direct commands
    ''' always take the default provider.
    ''' </summary>
    Public Sub New(ByVal cmdType As CommandType, ByVal cmdText As String)
        MyBase.New()

        If cmdType = CommandType.Text Then
            If DbConnection.DefaultProvider = DataProvider.OleDb Then
                If cmdText.IndexOf("@") >= 0 Then
                    SetProvider(DataProvider.SqlClient)
                ElseIf cmdText.IndexOf("?") >= 0 Then
                    SetProvider(DataProvider.OleDb)
                Else
                    SetProvider(DataProvider.Default)
                End If
            Else
                SetProvider(DataProvider.Default)
            End If
        Else
            SetProvider(DataProvider.Default)
        End If

        CommandType = cmdType
        CommandText = cmdText
    End Sub

    ''' <summary>
    ''' Same as the constructor above, with the connection bound after the provider is settled so
    ''' the matching native connection is used.
    ''' </summary>
    Public Sub New(ByVal cmdType As CommandType, ByVal cmdText As String, ByVal connection As DbConnection)
        MyBase.New()

        If cmdType = CommandType.Text Then
            If DbConnection.DefaultProvider = DataProvider.OleDb Then
                If cmdText.IndexOf("@") >= 0 Then
                    SetProvider(DataProvider.SqlClient)
                ElseIf cmdText.IndexOf("?") >= 0 Then
                    SetProvider(DataProvider.OleDb)
                Else
                    SetProvider(DataProvider.Default)
                End If
            Else
                SetProvider(DataProvider.Default)
            End If
        Else
            SetProvider(DataProvider.Default)
        End If

        CommandType = cmdType
        CommandText = cmdText
        Me.Connection1 = connection
    End Sub

#End Region

#Region "Base class methods implementation."

    ''' <summary>
    ''' Only drops the references to the native command and the adapter; it does not dispose them.
    ''' Most members dereference m_Command, so the instance must not be used afterwards.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            m_Command = Nothing
            m_DataAdapter = Nothing
        End If

        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "IDbCommand implementation."

    ''' <summary>
    ''' Goes through GetNativeCommand, which rebuilds the text and parameters before the native
    ''' command is cancelled.
    ''' </summary>
    Public Sub Cancel() Implements System.Data.IDbCommand.Cancel
        GetNativeCommand().Cancel()
    End Sub

    Public Property CommandText() As String Implements System.Data.IDbCommand.CommandText
        Get
            Return m_CommandText
        End Get
        Set(ByVal Value As String)
            ' Every assignment reruns provider selection. With an OleDb default, "@" in the text
            ' moves the command to SqlClient and "?" moves it to OleDb; otherwise the default
            ' provider is used. SetProvider may then clone m_Command into the other provider's
            ' type, carrying over type, text, timeout and parameters.
            m_CommandText = Value
            If CommandType = CommandType.Text Then
                If DbConnection.DefaultProvider = DataProvider.OleDb Then
                    If m_CommandText.IndexOf("@") >= 0 Then
                        SetProvider(DataProvider.SqlClient)
                    ElseIf m_CommandText.IndexOf("?") >= 0 Then
                        SetProvider(DataProvider.OleDb)
                    Else
                        SetProvider(DataProvider.Default)
                    End If
                Else
                    SetProvider(DataProvider.Default)
                End If
            Else
                SetProvider(DataProvider.Default)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Forwarded to the native command. A clone made by SetProvider copies the timeout, and
    ''' GetNativeCommand raises 0 to 3600 seconds for SqlClient.
    ''' </summary>
    Public Property CommandTimeout() As Integer Implements System.Data.IDbCommand.CommandTimeout
        Get
            Return m_Command.CommandTimeout
        End Get
        Set(ByVal Value As Integer)
            m_Command.CommandTimeout = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored on the native command, not in this wrapper. A provider switch keeps it only because
    ''' Clone copies CommandType.
    ''' </summary>
    Public Property CommandType() As CommandType Implements System.Data.IDbCommand.CommandType
        Get
            Return m_Command.CommandType
        End Get
        Set(ByVal Value As CommandType)
            m_Command.CommandType = Value
        End Set
    End Property

    ''' <summary>
    ''' Connection shown in the designer. Assigning it also binds the native connection for the
    ''' current provider through Connection1.
    ''' </summary>
    <TypeConverter(GetType(DbConnectionConverter)), _
    DefaultValue(GetType(DbConnection), "")> _
    Public Property Connection() As DbConnection
        Get
            Return m_Connection
        End Get
        Set(ByVal Value As DbConnection)
            m_Connection = Value
            Connection1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Explicit IDbCommand.Connection implementation. Only DbConnection values are accepted and
    ''' anything else throws; Nothing unbinds the native command, so GetNativeCommand later falls
    ''' back to DefaultConnection. The native connection is fetched for the current Provider, so
    ''' assign it after the provider is settled.
    ''' </summary>
    <Browsable(False), _
    DefaultValue(GetType(DbConnection), "")> _
    Private Property Connection1() As System.Data.IDbConnection Implements System.Data.IDbCommand.Connection
        Get
            Return m_Command.Connection
        End Get
        Set(ByVal Value As System.Data.IDbConnection)
            If Not Value Is Nothing Then
                If TypeOf Value Is DbConnection Then
                    m_Command.Connection = CType(Value, DbConnection).GetNativeConnection(Provider)
                    m_Connection = CType(Value, DbConnection)
                Else
                    Throw New Exception("Invalid argument.")
                End If
            Else
                m_Command.Connection = Nothing
                m_Connection = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreateParameter and both ExecuteReader overloads go through GetNativeCommand, so they see
    ''' the rebuilt text and parameters. They open no connection and record no errors, so the
    ''' connection must already be open before a reader is requested.
    ''' </summary>
    Public Function CreateParameter() As System.Data.IDbDataParameter Implements System.Data.IDbCommand.CreateParameter
        Return GetNativeCommand().CreateParameter()
    End Function

    Public Function ExecuteReader() As System.Data.IDataReader Implements System.Data.IDbCommand.ExecuteReader
        Return GetNativeCommand().ExecuteReader()
    End Function

    Public Function ExecuteReader(ByVal behavior As CommandBehavior) As System.Data.IDataReader Implements System.Data.IDbCommand.ExecuteReader
        Return GetNativeCommand().ExecuteReader(behavior)
    End Function

    ''' <summary>
    ''' The designer site name takes precedence. Reading copies Site.Name into m_Name, and writing
    ''' pushes the new value to the site.
    ''' </summary>
    <Browsable(False)> _
    Public Overloads Property Name() As String
        Get
            If Not Me.Site Is Nothing Then
                m_Name = Me.Site.Name
            End If

            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
            If Not Me.Site Is Nothing Then
                Me.Site.Name = m_Name
            End If
        End Set
    End Property

    ''' <summary>
    ''' The explicit IDataParameterCollection implementation below returns this same collection. Its
    ''' entries are converted to native parameters on every GetNativeCommand call.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    Editor(GetType(CollectionEditor), GetType(UITypeEditor))> _
    Public ReadOnly Property Parameters() As DbParameterCollectionBase
        Get
            Return m_Parameters
        End Get
    End Property

    <Browsable(False)> _
    Private ReadOnly Property Parameters1() As System.Data.IDataParameterCollection Implements System.Data.IDbCommand.Parameters
        Get
            Return m_Parameters
        End Get
    End Property

    Public Sub Prepare() Implements System.Data.IDbCommand.Prepare
        GetNativeCommand().Prepare()
    End Sub

    ''' <summary>
    ''' Fill and Update use it as the DataSet table name. GetNativeCommand uses it as the alias when
    ''' WhereClause wraps the text.
    ''' </summary>
    <DefaultValue(CType(Nothing, String))> _
    Public Property TableName() As String
        Get
            Return m_TableName
        End Get
        Set(ByVal Value As String)
            m_TableName = Value
        End Set
    End Property

    ''' <summary>
    ''' Only an OleDbTransaction or a SqlTransaction can be attached; any other type throws, and
    ''' Nothing detaches. GetNativeCommand overwrites this value with the shared transaction
    ''' whenever one is open.
    ''' </summary>
    Public Property Transaction() As System.Data.IDbTransaction Implements System.Data.IDbCommand.Transaction
        Get
            Return m_Command.Transaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            If Not Value Is Nothing Then
                If TypeOf Value Is OleDbTransaction Then
                    m_Command.Transaction = Value
                ElseIf TypeOf Value Is SqlTransaction Then
                    m_Command.Transaction = Value
                Else
                    Throw New Exception("Invalid argument.")
                End If
            Else
                m_Command.Transaction = Nothing
            End If
        End Set
    End Property

    Public Property UpdatedRowSource() As System.Data.UpdateRowSource Implements System.Data.IDbCommand.UpdatedRowSource
        Get
            Return m_UpdatedRowSource
        End Get
        Set(ByVal Value As System.Data.UpdateRowSource)
            m_UpdatedRowSource = Value
        End Set
    End Property

#End Region

#Region "Public shared properties"

    ''' <summary>
    ''' Assigning the default connection also builds the shared "select getdate()" command for
    ''' DbConnection.Provider, using that provider rather than anything read from the assigned
    ''' value. The value must not be Nothing, because its native connection is fetched immediately.
    ''' </summary>
    <Browsable(False)> _
    Public Shared Property DefaultConnection() As DbConnection
        Get
            Return m_DefaultConnection
        End Get
        Set(ByVal Value As DbConnection)
            Dim connectionProvider As DataProvider

            m_DefaultConnection = Value
            connectionProvider = DbConnection.Provider
            Select Case connectionProvider
                Case DataProvider.OleDb
                    m_GetDateCommand = New OleDbCommand("select getdate()")
                Case DataProvider.SqlClient
                    m_GetDateCommand = New SqlCommand("select getdate()")
            End Select
            m_GetDateCommand.Connection = m_DefaultConnection.GetNativeConnection(connectionProvider)
        End Set
    End Property

    ''' <summary>
    ''' Reads the server date with the prepared command and attaches the shared transaction when one
    ''' is open. The connection is opened only when it is closed and is closed again only in that
    ''' case. DefaultConnection must have been assigned first.
    ''' </summary>
    <Browsable(False)> _
    Public Shared ReadOnly Property GetDate() As Date
        Get
            Dim doClose As Boolean
            Dim date_ As Date

            If Not m_Transaction Is Nothing Then
                If TypeOf m_Transaction Is OleDbTransaction Then
                    m_GetDateCommand.Transaction = m_Transaction
                ElseIf TypeOf m_Transaction Is SqlTransaction Then
                    m_GetDateCommand.Transaction = m_Transaction
                End If
            Else
                m_GetDateCommand.Transaction = Nothing
            End If
            doClose = DbConnection.OpenConnection(m_GetDateCommand.Connection)
            date_ = CType(m_GetDateCommand.ExecuteScalar(), Date)
            If doClose Then
                DbConnection.CloseConnection(m_GetDateCommand.Connection)
            End If
            Return date_
        End Get
    End Property

    ''' <summary>
    ''' Configuration for the error lookup. ShowError reads the table named by ErrorMember and
    ''' matches the column ErrorNumberMember against the error number; ErrorTitleMember,
    ''' ErrorTextMember and ErrorTypeMember name the columns it reads. All of them must be set for
    ''' the lookup to succeed, and an empty ErrorMember skips the lookup entirely.
    ''' </summary>
    Public Shared Property ErrorMember() As String
        Get
            Return m_ErrorMember
        End Get
        Set(ByVal Value As String)
            m_ErrorMember = Value
        End Set
    End Property

    Public Shared Property ErrorTypeMember() As String
        Get
            Return m_ErrorTypeMember
        End Get
        Set(ByVal Value As String)
            m_ErrorTypeMember = Value
        End Set
    End Property

    Public Shared Property ErrorNumberMember() As String
        Get
            Return m_ErrorNumberMember
        End Get
        Set(ByVal Value As String)
            m_ErrorNumberMember = Value
        End Set
    End Property

    Public Shared Property ErrorTitleMember() As String
        Get
            Return m_ErrorTitleMember
        End Get
        Set(ByVal Value As String)
            m_ErrorTitleMember = Value
        End Set
    End Property

    Public Shared Property ErrorTextMember() As String
        Get
            Return m_ErrorTextMember
        End Get
        Set(ByVal Value As String)
            m_ErrorTextMember = Value
        End Set
    End Property

    ''' <summary>
    ''' The error number that Fill treats as an invalid login, which makes it call OnLoginError. The
    ''' default 0 can never match, because Fill compares only when HasErrors is True.
    ''' </summary>
    Public Shared Property LoginError() As Integer
        Get
            Return m_LoginError
        End Get
        Set(ByVal Value As Integer)
            m_LoginError = Value
        End Set
    End Property

#End Region

#Region "Public instance properties."

    ''' <summary>
    ''' Any nonzero number counts as an error, including the -1 that this class sets for local
    ''' failures.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property HasErrors() As Boolean
        Get
            Return Not (m_Error.Error = 0)
        End Get
    End Property

    <DefaultValue(GetType(Boolean), "True")> _
    Public Property HasResult() As Boolean
        Get
            Return m_HasResult
        End Get
        Set(ByVal Value As Boolean)
            m_HasResult = Value
        End Set
    End Property

    ''' <summary>
    ''' Semicolon-separated column names that Fill applies as the primary key of the TableName
    ''' table. For example, "OrderId;LineNo" gives a two-column key. It is applied only when
    ''' TableName is set.
    ''' </summary>
    <DefaultValue(CStr(Nothing))> _
    Public Property PrimaryKey() As String
        Get
            Return m_PrimaryKey
        End Get
        Set(ByVal Value As String)
            m_PrimaryKey = Value
        End Set
    End Property

    ''' <summary>
    ''' Derives the provider from the native command's actual type and stores it in m_Provider as a
    ''' side effect. Reading it after SetProvider therefore reports the provider that will actually
    ''' run.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property Provider() As DataProvider
        Get
            If Not m_Command Is Nothing Then
                If TypeOf m_Command Is OleDbCommand Then
                    m_Provider = DataProvider.OleDb
                ElseIf TypeOf m_Command Is SqlCommand Then
                    m_Provider = DataProvider.SqlClient
                End If
            End If
            Return m_Provider
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property RetValue() As Integer
        Get
            Return m_RetValue
        End Get
    End Property

    ''' <summary>
    ''' When False, ShowError shows no message box unless it is forced. Errors are still recorded,
    ''' and fatal error types still throw.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "True")> _
    Public Property ShowErrors() As Boolean
        Get
            Return m_ShowErrors
        End Get
        Set(ByVal Value As Boolean)
            m_ShowErrors = Value
        End Set
    End Property

    ''' <summary>
    ''' A filter that GetNativeCommand applies by wrapping the text as a derived table. Only Text
    ''' commands accept it; other command types throw when the native command is built.
    ''' </summary>
    <DefaultValue(CStr(Nothing))> _
    Public Property WhereClause() As String
        Get
            Return m_WhereClause
        End Get
        Set(ByVal Value As String)
            m_WhereClause = Value
        End Set
    End Property

#End Region

#Region "Public shared methods."

    ''' <summary>
    ''' Creates a fresh native command of the requested provider, with Default resolving to
    ''' DbConnection.Provider, and copies the type, text, timeout and converted parameters. When the
    ''' source had any connection, the clone gets DefaultConnection's native connection for the new
    ''' provider, not the source's connection, so DefaultConnection must be set. Any other provider
    ''' throws.
    ''' </summary>
    Public Shared Function Clone(ByVal command As System.Data.IDbCommand, ByVal provider As DataProvider) As System.Data.IDbCommand
        Dim clonedCommand As System.Data.IDbCommand
        Dim enumerator As IEnumerator

        If provider = DataProvider.Default Then
            provider = DbConnection.Provider
        End If
        Select Case provider
            Case DataProvider.OleDb
                clonedCommand = New OleDbCommand
            Case DataProvider.SqlClient
                clonedCommand = New SqlCommand
            Case Else
                Throw New Exception("Provider not supported.")
        End Select
        If Not command.Connection Is Nothing Then
            clonedCommand.Connection = DefaultConnection.GetNativeConnection(provider)
        End If
        clonedCommand.CommandType = command.CommandType
        clonedCommand.CommandText = command.CommandText
        clonedCommand.CommandTimeout = command.CommandTimeout
        ' The enumerator is walked by hand so that the Finally block can dispose it when it
        ' implements IDisposable.
        enumerator = command.Parameters.GetEnumerator
        Try
            Do While enumerator.MoveNext
                clonedCommand.Parameters.Add(DbParameter.Clone(CType(enumerator.Current, System.Data.IDbDataParameter), provider))
            Loop
        Finally
            If TypeOf enumerator Is IDisposable Then
                CType(enumerator, IDisposable).Dispose()
            End If
        End Try
        Return clonedCommand
    End Function

    ''' <summary>
    ''' One-shot helper whose provider follows the markers in cmdText. On a recorded provider error
    ''' it returns 0 after ShowError instead of throwing.
    ''' </summary>
    Public Shared Function ExecuteNonQuery(ByVal cmdText As String, Optional ByVal showErrors As Boolean = True) As Integer
        Dim command As DbCommand

        command = New DbCommand(cmdText)
        command.ShowErrors = showErrors
        Return command.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' The CommandText assignment reruns the marker-based provider choice. The final native command
    ''' therefore follows the text and the DbConnection settings, even after the provider passed in
    ''' here.
    ''' </summary>
    Public Shared Function ExecuteNonQuery(ByVal cmdText As String, ByVal provider As DataProvider, Optional ByVal showErrors As Boolean = True) As Integer
        Dim command As DbCommand

        command = New DbCommand(provider)
        command.CommandText = cmdText
        command.ShowErrors = showErrors
        Return command.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Returns Nothing both for a NULL scalar and after a recorded provider error.
    ''' </summary>
    Public Shared Function ExecuteScalar(ByVal cmdText As String, Optional ByVal showErrors As Boolean = True) As Object
        Dim command As DbCommand

        command = New DbCommand(cmdText)
        command.ShowErrors = showErrors
        Return command.ExecuteScalar()
    End Function

    ''' <summary>
    ''' Runs a whole file as one batch, read with the platform default encoding. An empty file
    ''' returns -1 without touching the database, and message boxes for recorded errors are
    ''' suppressed.
    ''' </summary>
    Public Shared Function ExecuteComplete(ByVal path As String) As Integer
        Dim reader As StreamReader
        Dim cmdText As String

        reader = New StreamReader(path, System.Text.Encoding.Default)
        cmdText = reader.ReadToEnd
        reader.Close()
        If cmdText <= "" Then
            Return -1
        End If
        Return DbCommand.ExecuteNonQuery(cmdText, DataProvider.Default, False)
    End Function

    ''' <summary>
    ''' Reads the file and hands it to ExecuteScriptText. Error 2714, which the code's comments call
    ''' an already existing object, yields -1. Any other failure shows a message box titled with the
    ''' file name only and is then rethrown; for "scripts\init.sql" the title ends with "init.sql".
    ''' </summary>
    Public Shared Function ExecuteScript(ByVal path As String, Optional ByVal encrypt As Boolean = False) As Integer
        Dim lastException As Exception
        Dim reader As StreamReader
        Dim cmdText As String
        Dim pos As Integer

        Try
            reader = New StreamReader(path, System.Text.Encoding.Default)
            cmdText = reader.ReadToEnd
            reader.Close()
            If cmdText <= "" Then
                Return -1
            End If
            Return ExecuteScriptText(cmdText, encrypt)
        Catch e1 As OleDbException
            Dim ex1 As OleDbException = e1

            If ex1.Errors.Count > 0 AndAlso ex1.Errors(0).NativeError = 2714 Then
                'table or stored procedure does already exist.
                Return -1
            End If
            lastException = ex1
        Catch e2 As SqlException
            Dim ex2 As SqlException = e2

            If ex2.Errors.Count > 0 AndAlso ex2.Errors(0).Number = 2714 Then
                'table or stored procedure does already exist.
                Return -1
            End If
            lastException = ex2
        Catch e3 As Exception
            Dim ex3 As Exception = e3

            lastException = ex3
        End Try
        ' Strips everything up to the last backslash, so the box title shows only the file name.
        pos = path.LastIndexOf("\")
        If pos >= 0 Then
            path = path.Substring(pos + 1)
        End If
        MsgBox(lastException.Message, MsgBoxStyle.Information, "ExecuteScript: " & path)
        Throw lastException
    End Function

    ''' <summary>
    ''' Like ExecuteScript, but runs only the header part of the file through
    ''' ExecuteScriptHeaderText and reports every failure the same way before rethrowing.
    ''' </summary>
    Public Shared Function ExecuteScriptHeader(ByVal path As String) As Integer
        Dim reader As StreamReader
        Dim cmdText As String
        Dim pos As Integer

        Try
            reader = New StreamReader(path, System.Text.Encoding.Default)
            cmdText = reader.ReadToEnd
            reader.Close()
            If cmdText <= "" Then
                Return -1
            End If
            Return ExecuteScriptHeaderText(cmdText)
        Catch ex As Exception
            pos = path.LastIndexOf("\")
            If pos >= 0 Then
                path = path.Substring(pos + 1)
            End If
            MsgBox(ex.Message, MsgBoxStyle.Information, "ExecuteScriptHeader: " & path)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs only the text before a CREATE PROCEDURE, FUNCTION, TABLE or VIEW keyword, searched
    ''' case-insensitively in that priority order rather than by earliest position. A text holding
    ''' "create table" and a later "create procedure" is therefore cut at the procedure. When none
    ''' is found nothing runs and 0 is returned; empty text returns -1. For "if exists (...) drop
    ''' view v create view v as ..." only the part before "create view" runs.
    ''' </summary>
    Public Shared Function ExecuteScriptHeaderText(ByVal cmdText As String) As Integer
        Dim command As DbCommand
        Dim cmd As System.Data.IDbCommand
        Dim pos As Integer
        Dim doClose As Boolean
        Dim recsAffected As Integer

        If cmdText <= "" Then
            Return -1
        End If
        command = New DbCommand
        cmd = command.GetNativeCommand()
        ' A fresh DbCommand is used only for its native command. When a shared transaction is
        ' open, the command joins its connection and transaction; otherwise it uses
        ' DefaultConnection for the chosen provider.
        If Not m_Transaction Is Nothing Then
            cmd.Connection = m_TransactionConnection
            Select Case command.Provider
                Case DataProvider.OleDb
                    cmd.Transaction = CType(CType(m_Transaction, OleDbTransaction), System.Data.IDbTransaction)
                Case DataProvider.SqlClient
                    cmd.Transaction = CType(CType(m_Transaction, SqlTransaction), System.Data.IDbTransaction)
            End Select
        Else
            cmd.Connection = DefaultConnection.GetNativeConnection(command.Provider)
        End If
        ' SqlClient gets 3600 seconds. OleDb gets 0, which ADO.NET treats as no time limit, so
        ' long DDL scripts are not cut off by the default timeout.
        If command.Provider = DataProvider.SqlClient Then
            cmd.CommandTimeout = 3600
        Else
            cmd.CommandTimeout = 0
        End If
        pos = cmdText.ToLower.IndexOf("create procedure")
        If pos < 0 Then
            pos = cmdText.ToLower.IndexOf("create function")
        End If
        If pos < 0 Then
            pos = cmdText.ToLower.IndexOf("create table")
        End If
        If pos < 0 Then
            pos = cmdText.ToLower.IndexOf("create view")
        End If
        If pos >= 0 Then
            doClose = DbConnection.OpenConnection(cmd.Connection)
            cmd.CommandText = cmdText.Substring(0, pos)
            Try
                recsAffected = cmd.ExecuteNonQuery
            Finally
                If doClose Then
                    DbConnection.CloseConnection(cmd.Connection)
                End If
            End Try
        End If
        Return recsAffected
    End Function

    ''' <summary>
    ''' Splits a DDL script at CREATE PROCEDURE, FUNCTION, TRIGGER, TABLE or VIEW, checked in that
    ''' order. The header and the definition run as two batches on one opened connection, since SQL
    ''' Server requires such CREATE statements to start their own batch. Returns the row count of
    ''' the last batch, or -1 for empty text or an already existing object (2714). Other errors are
    ''' rethrown after the connection is closed.
    ''' </summary>
    Public Shared Function ExecuteScriptText(ByVal cmdText As String, Optional ByVal encrypt As Boolean = False) As Integer
        Dim command As DbCommand
        Dim cmd As System.Data.IDbCommand
        Dim pos As Integer
        Dim doClose As Boolean
        Dim recsAffected As Integer

        Try
            If cmdText <= "" Then
                Return -1
            End If
            command = New DbCommand
            cmd = command.GetNativeCommand()
            If Not m_Transaction Is Nothing Then
                cmd.Connection = m_TransactionConnection
                Select Case command.Provider
                    Case DataProvider.OleDb
                        cmd.Transaction = CType(CType(m_Transaction, OleDbTransaction), System.Data.IDbTransaction)
                    Case DataProvider.SqlClient
                        cmd.Transaction = CType(CType(m_Transaction, SqlTransaction), System.Data.IDbTransaction)
                End Select
            Else
                cmd.Connection = DefaultConnection.GetNativeConnection(command.Provider)
            End If
            If command.Provider = DataProvider.SqlClient Then
                cmd.CommandTimeout = 3600
            Else
                cmd.CommandTimeout = 0
            End If
            doClose = DbConnection.OpenConnection(cmd.Connection)
            Dim onlyCreateTable As Boolean = False
            pos = cmdText.ToLower.IndexOf("create procedure")
            If pos < 0 Then
                pos = cmdText.ToLower.IndexOf("create function")
            End If
            If pos < 0 Then
                pos = cmdText.ToLower.IndexOf("create trigger")
            End If
            ' For CREATE TABLE the header does not run: the batch starts at the keyword, so any
            ' text before it is skipped.
            If pos < 0 Then
                pos = cmdText.ToLower.IndexOf("create table")
                If pos >= 0 Then
                    onlyCreateTable = True
                End If
            End If
            If pos < 0 Then
                pos = cmdText.ToLower.IndexOf("create view")
            End If
            If pos >= 0 Then
                If Not onlyCreateTable Then
                    cmd.CommandText = cmdText.Substring(0, pos)
                    cmd.ExecuteNonQuery()
                End If
                cmd.CommandText = cmdText.Substring(pos)
                ' Inserts "with encryption" on its own line before the first line break that is
                ' followed by "as begin", matched case-insensitively; without that exact layout
                ' the text is left unchanged. For "create procedure p", CRLF, "as begin ... end",
                ' the result is "create procedure p", CRLF, "with encryption", CRLF, "as begin ...
                ' end".
                If encrypt Then
                    pos = cmd.CommandText.ToLower.IndexOf(vbCrLf & "as begin")
                    If pos >= 0 Then
                        cmd.CommandText =
                            cmd.CommandText.Substring(0, pos) & vbCrLf &
                            "with encryption" & cmd.CommandText.Substring(pos)
                    End If
                End If
                recsAffected = cmd.ExecuteNonQuery
            Else
                cmd.CommandText = cmdText
                recsAffected = cmd.ExecuteNonQuery
            End If
            ' doClose is reset after closing, so the Finally block does not close the connection a
            ' second time.
            If doClose Then
                DbConnection.CloseConnection(cmd.Connection)
                doClose = False
            End If
            Return recsAffected
        Catch e1 As OleDbException
            Dim ex1 As OleDbException

            ex1 = e1
            If ex1.Errors.Count > 0 AndAlso ex1.Errors(0).NativeError = 2714 Then
                'table or stored procedure does already exist.
                Return -1
            End If
            Throw ex1
        Catch e2 As SqlException
            Dim ex2 As SqlException

            ex2 = e2
            If ex2.Errors.Count > 0 AndAlso ex2.Errors(0).Number = 2714 Then
                'table or stored procedure does already exist.
                Return -1
            End If
            Throw ex2
        Catch e3 As Exception
            Dim ex3 As Exception

            ex3 = e3
            Throw ex3
        Finally
            ' Also reached after an exception, so a connection opened here is closed on the
            ' failure paths as well.
            If doClose Then
                DbConnection.CloseConnection(cmd.Connection)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs Fill on a new command, renames the DataSet after its first table when there is one, and
    ''' returns False when an error was recorded. Provider errors from plain-text commands are
    ''' thrown by the instance Fill, not reported through the return value.
    ''' </summary>
    Public Shared Function Fill(ByVal ds As DataSet, ByVal cmdText As String, Optional ByVal showErrors As Boolean = True) As Boolean
        Dim command As DbCommand

        command = New DbCommand(cmdText)
        command.ShowErrors = showErrors
        command.Fill(ds)
        Try
            ds.DataSetName = ds.Tables(0).TableName
        Catch
            'Ignore errors.
        End Try
        Return Not command.HasErrors
    End Function

    ''' <summary>
    ''' Same as the overload above, but srcTable becomes TableName, so PrimaryKey handling and the
    ''' renaming refer to that table.
    ''' </summary>
    Public Shared Function Fill(ByVal ds As DataSet, ByVal srcTable As String, ByVal cmdText As String, Optional ByVal showErrors As Boolean = True) As Boolean
        Dim command As DbCommand

        command = New DbCommand(cmdText)
        command.ShowErrors = showErrors
        command.TableName = srcTable
        command.Fill(ds)
        Try
            ds.DataSetName = ds.Tables(0).TableName
        Catch
            'Ignore errors.
        End Try
        Return Not command.HasErrors
    End Function

#End Region

#Region "Public instance methods."

    Public Sub AddParameter(ByVal value As Object)
        Parameters.Add("@p" & (Parameters.Count + 1).ToString, value)
    End Sub

    ''' <summary>
    ''' Stores the transaction in shared fields, so every DbCommand built afterwards, including the
    ''' script runners, joins it until Commit or Rollback. Whether the connection was opened here is
    ''' remembered, so that Commit or Rollback close it only in that case. Calling this again before
    ''' Commit or Rollback replaces the shared state.
    ''' </summary>
    Public Function BeginTransaction() As IDbTransaction
        If m_Command.Connection Is Nothing Then
            m_Command.Connection = DefaultConnection.GetNativeConnection(Provider)
        End If
        m_TransactionConnection = m_Command.Connection
        m_TransactionClose = DbConnection.OpenConnection(m_TransactionConnection)
        m_Transaction = m_TransactionConnection.BeginTransaction()
        Return m_Transaction
    End Function

    ''' <summary>
    ''' Resets the recorded error before each execution, so HasErrors and GetLastError describe only
    ''' the latest call.
    ''' </summary>
    Private Sub ClearErrors()
        m_Error.Error = 0
        m_Error.Id = Nothing
        m_Error.Name = Nothing
        m_Error.Type = Nothing
        m_Error.Text = Nothing
        m_Error.Fatal = False
    End Sub

    ''' <summary>
    ''' Keeps the parameters and their order but blanks each value, so the command can be reused
    ''' with new values.
    ''' </summary>
    Public Sub ClearParameters()
        Dim enumerator As IEnumerator

        enumerator = Parameters.GetEnumerator
        Try
            Do While enumerator.MoveNext
                CType(enumerator.Current, DbParameter).Value = ""
            Loop
        Finally
            If TypeOf enumerator Is IDisposable Then
                CType(enumerator, IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no shared transaction is open. After committing, it clears the shared
    ''' state, so later commands run outside a transaction again.
    ''' </summary>
    Public Sub Commit()
        If Not m_Transaction Is Nothing Then
            m_Transaction.Commit()
            If m_TransactionClose Then
                DbConnection.CloseConnection(m_TransactionConnection)
            End If
            m_Transaction = Nothing
            m_TransactionConnection = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Stored procedures return a DataSet filled by Fill and named after its first table. Every
    ''' other command type returns ExecuteScalar's single value.
    ''' </summary>
    Public Function Execute() As Object
        Try
            If CommandType = CommandType.StoredProcedure Then
                Dim ds As New DataSet

                Fill(ds)

                Try
                    ds.DataSetName = ds.Tables(0).TableName
                Catch
                    'Ignore errors.
                End Try
                Return ds
            Else
                Return ExecuteScalar()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Error 1205, which the code treats as a deadlock, triggers PromptDeadlock and, when that
    ''' returns True, a recursive retry with m_RetryCount incremented. Any other OleDb or SqlClient
    ''' error is recorded in m_Error with CommandText as the name and shown through ShowError, and
    ''' the method returns 0. Other exception types reset the counter and are rethrown.
    ''' </summary>
    Public Function ExecuteNonQuery() As Integer Implements System.Data.IDbCommand.ExecuteNonQuery
        ClearErrors()
        Try
            ' Only the outermost call resets the counter. A recursive retry arrives with a value
            ' of 0 or more and keeps counting from it.
            If m_RetryCount = -1 Then
                m_RetryCount = 0
            End If

            Dim cmd As System.Data.IDbCommand = GetNativeCommand()
            ' The flag returned by OpenConnection decides whether the connection is closed
            ' afterwards. A connection opened by the caller or by a transaction therefore stays
            ' open.
            Dim doClose As Boolean = DbConnection.OpenConnection(cmd.Connection)
            Dim recordsAffected As Integer
            Try
                recordsAffected = cmd.ExecuteNonQuery()
            Finally
                If doClose Then
                    DbConnection.CloseConnection(cmd.Connection)
                End If
            End Try

            m_RetryCount = -1
            Return recordsAffected
        Catch e1 As OleDbException         ' sqlnumbers "Oleerror 1205"
            Dim ex1 As OleDbException

            ex1 = e1
            ' Only the first error in the collection is inspected. Any other number falls through
            ' and is recorded below.
            Select Case ex1.Errors(0).NativeError
                Case 1205   'blocked
                    If PromptDeadlock() Then
                        m_RetryCount += 1
                        Return Me.ExecuteNonQuery()
                    Else
                        m_RetryCount = -1
                        m_Error.Error = ex1.Errors(0).NativeError
                        m_Error.Name = CommandText
                        m_Error.Text = ex1.Message
                        ' Exit Try leaves the handler, so the error just recorded is shown below
                        ' instead of being recorded a second time.
                        Exit Try
                    End If
                Case Else
                    'Ignore
            End Select
            m_RetryCount = -1
            m_Error.Error = ex1.Errors(0).NativeError
            m_Error.Name = CommandText
            m_Error.Text = ex1.Message
        Catch e2 As SqlException                     ' sqlnumbers "Error 1205"
            Dim ex2 As SqlException

            ex2 = e2
            Select Case ex2.Errors(0).Number
                Case 1205   'blocked
                    If PromptDeadlock() Then
                        m_RetryCount += 1
                        Return Me.ExecuteNonQuery()
                    Else
                        m_RetryCount = -1
                        m_Error.Error = ex2.Errors(0).Number
                        m_Error.Name = CommandText
                        m_Error.Text = ex2.Message
                        Exit Try
                    End If
                Case Else
                    'Ignore
            End Select
            m_RetryCount = -1
            m_Error.Error = ex2.Errors(0).Number
            m_Error.Name = CommandText
            m_Error.Text = ex2.Message
        Catch e3 As Exception
            Dim ex3 As Exception

            ex3 = e3
            m_RetryCount = -1
            Throw ex3
        End Try
        If HasErrors Then
            ShowError()
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same retry and error handling as ExecuteNonQuery, except that it returns Nothing after a
    ''' recorded error.
    ''' </summary>
    Public Function ExecuteScalar() As Object Implements System.Data.IDbCommand.ExecuteScalar
        ClearErrors()
        Try
            If m_RetryCount = -1 Then
                m_RetryCount = 0
            End If

            Dim cmd As System.Data.IDbCommand = GetNativeCommand()
            Dim doClose As Boolean = DbConnection.OpenConnection(cmd.Connection)
            Dim returnValue As Object
            Try
                returnValue = cmd.ExecuteScalar()
            Finally
                If doClose Then
                    DbConnection.CloseConnection(cmd.Connection)
                End If
            End Try

            m_RetryCount = -1
            Return returnValue
        Catch e1 As OleDbException
            Dim ex1 As OleDbException

            ex1 = e1
            Select Case ex1.Errors(0).NativeError
                Case 1205   'blocked
                    If PromptDeadlock() Then
                        m_RetryCount += 1
                        Return Me.ExecuteScalar()
                    Else
                        m_RetryCount = -1
                        m_Error.Error = ex1.Errors(0).NativeError
                        m_Error.Name = CommandText
                        m_Error.Text = ex1.Message
                        Exit Try
                    End If
                Case Else
                    'Ignore
            End Select
            m_RetryCount = -1
            m_Error.Error = ex1.Errors(0).NativeError
            m_Error.Name = CommandText
            m_Error.Text = ex1.Message
        Catch e2 As SqlException
            Dim ex2 As SqlException

            ex2 = e2
            Select Case ex2.Errors(0).Number
                Case 1205
                    If PromptDeadlock() Then
                        m_RetryCount += 1
                        Return Me.ExecuteScalar()
                    Else
                        m_RetryCount = -1
                        m_Error.Error = ex2.Errors(0).Number
                        m_Error.Name = CommandText
                        m_Error.Text = ex2.Message
                        Exit Try
                    End If
                Case Else
                    'Ignore
            End Select
            m_RetryCount = -1
            m_Error.Error = ex2.Errors(0).Number
            m_Error.Name = CommandText
            m_Error.Text = ex2.Message
        Catch e3 As Exception
            Dim ex3 As Exception

            ex3 = e3
            m_RetryCount = -1
            Throw ex3
        End Try
        If HasErrors Then
            ShowError()
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills ds through a provider data adapter with deadlock retries. For stored procedures it
    ''' then turns the return value and the result or error tables into m_Error and into extra
    ''' tables merged into ds. Finally it copies output parameter values back to Parameters and
    ''' shows any recorded error. For plain-text commands a provider error closes the connection and
    ''' is rethrown; for stored procedures it is recorded and processing continues.
    ''' </summary>
    Public Sub Fill(ByVal ds As DataSet)
        Dim cmd As System.Data.IDbCommand
        Dim procError As String
        Dim dbException As OleDbException
        Dim sqlEx As SqlException
        Dim errorCode As Integer
        Dim doClose As Boolean

        ClearErrors()
        cmd = GetNativeCommand()
        procError = String.Empty
        Try
            Select Case Provider
                Case DataProvider.OleDb
                    m_DataAdapter = New System.Data.OleDb.OleDbDataAdapter(CType(cmd, OleDbCommand))
                Case DataProvider.SqlClient
                    m_DataAdapter = New System.Data.SqlClient.SqlDataAdapter(CType(cmd, SqlCommand))
                Case Else
                    Throw New Exception("Provider not supported.")
            End Select
            ' A command builder is attached only when the command is not a stored procedure and
            ' its text contains no "select", checked case-insensitively. Update later builds its
            ' own builder regardless.
            If (cmd.CommandType <> CommandType.StoredProcedure AndAlso cmd.CommandText.ToLower.IndexOf("select") < 0) Then
                Select Case Provider
                    Case DataProvider.OleDb
                        m_OleDbCommandBuilder = New OleDbCommandBuilder(CType(m_DataAdapter, OleDbDataAdapter))
                    Case DataProvider.SqlClient
                        m_SqlCommandBuilder = New SqlCommandBuilder(CType(m_DataAdapter, SqlDataAdapter))
                    Case Else
                        Throw New Exception("Provider not supported.")
                End Select
            End If
            errorCode = 0
            doClose = DbConnection.OpenConnection(cmd.Connection)
            'Ausführung des Befehls versuchen.
            m_RetryCount = 0
            ' The loop ends when the counter is set to -1, after success or a final failure. A
            ' deadlock for which PromptDeadlock returns True increments the counter and fills
            ' again.
            Do Until m_RetryCount < 0
                Try
                    If TableName > "" Then
                        Select Case Provider
                            Case DataProvider.OleDb
                                CType(m_DataAdapter, OleDbDataAdapter).Fill(ds, TableName)
                            Case DataProvider.SqlClient
                                CType(m_DataAdapter, SqlDataAdapter).Fill(ds, TableName)
                        End Select
                        Try
                            ' DataSetName follows the filled table. If that lookup fails, the
                            ' first table's name is used; if that fails too, the name stays
                            ' unchanged.
                            ds.DataSetName = ds.Tables(TableName).TableName
                        Catch
                            Try
                                ds.DataSetName = ds.Tables(0).TableName
                            Catch
                                'Ignore errors.
                            End Try
                        End Try
                        If ds.Tables.Count > 0 AndAlso PrimaryKey > "" Then
                            Dim primaryKeyFields As String()
                            Dim primaryKeyColumns As DataColumn()
                            Dim index As Integer

                            ' The string indexer of a column collection returns Nothing for an
                            ' unknown name. A failure to assign the key is recorded as error -1
                            ' with the exception message instead of being thrown.
                            primaryKeyFields = PrimaryKey.Split(";"c)
                            ReDim primaryKeyColumns(primaryKeyFields.GetLength(0) - 1)
                            For index = 0 To primaryKeyFields.GetLength(0) - 1
                                primaryKeyColumns(index) = ds.Tables(TableName).Columns(primaryKeyFields(index))
                            Next
                            Try
                                ds.Tables(TableName).PrimaryKey = primaryKeyColumns
                            Catch e2 As Exception
                                Dim ex As Exception = e2

                                m_Error.Error = -1
                                m_Error.Text = ex.Message
                            End Try
                        End If
                    Else
                        m_DataAdapter.Fill(ds)
                        Try
                            ds.DataSetName = ds.Tables(0).TableName
                        Catch
                            'Ignore errors.
                        End Try
                    End If
                    m_RetryCount = -1
                Catch e1 As OleDbException
                    dbException = e1

                    If dbException.Errors(0).NativeError = 1205 Then
                        If PromptDeadlock() Then
                            m_RetryCount += 1
                        Else
                            m_RetryCount = -1
                        End If
                    Else
                        m_RetryCount = -1
                    End If
                    ' Once retries are over, stored-procedure errors are kept in errorCode and
                    ' procError so that the result tables can still be read. Other command types
                    ' close the connection opened here and rethrow.
                    If m_RetryCount = -1 Then
                        If cmd.CommandType = CommandType.StoredProcedure Then
                            errorCode = dbException.Errors(0).NativeError
                            procError = dbException.Message
                        Else
                            If doClose Then
                                DbConnection.CloseConnection(cmd.Connection)
                            End If
                            Throw dbException
                        End If
                    End If
                Catch e2 As SqlException
                    sqlEx = e2

                    If sqlEx.Errors(0).Number = 1205 Then
                        If PromptDeadlock() Then
                            m_RetryCount += 1
                        Else
                            m_RetryCount = -1
                        End If
                    Else
                        m_RetryCount = -1
                    End If
                    If m_RetryCount = -1 Then
                        If cmd.CommandType = CommandType.StoredProcedure Then
                            errorCode = sqlEx.Number
                            procError = sqlEx.Message
                        Else
                            If doClose Then
                                DbConnection.CloseConnection(cmd.Connection)
                            End If
                            Throw sqlEx
                        End If
                    End If
                End Try
            Loop
            ' Parameter 0 of the native command is the @RetValue return parameter that
            ' GetNativeCommand adds first for stored procedures. Any provider error forces
            ' RetValue to 1, so the error-table branch below runs even when HasResult is False.
            If cmd.CommandType = CommandType.StoredProcedure Then
                m_RetValue = 0
                If errorCode = 0 Then
                    Select Case Provider
                        Case DataProvider.OleDb
                            m_RetValue = CType(CType(cmd, OleDbCommand).Parameters(0).Value, Integer)
                        Case DataProvider.SqlClient
                            m_RetValue = CType(CType(cmd, SqlCommand).Parameters(0).Value, Integer)
                    End Select
                Else
                    m_RetValue = 1
                End If
                ' Removing the return parameter aligns the native parameter indexes with
                ' Parameters, which the output-value loop at the end copies by position.
                CType(cmd.Parameters, IList).RemoveAt(0)
                If HasResult Then
                    Dim localDs As DataSet
                    Dim cmd1 As System.Data.IDbCommand
                    Dim resultTable As String
                    Dim uniqueId As Boolean
                    Dim oleDbDa As OleDbDataAdapter
                    Dim sqlDa As SqlDataAdapter

                    localDs = New DataSet
                    Try
                        uniqueId = False
                        Select Case Provider
                            Case DataProvider.OleDb
                                cmd1 = New OleDbCommand
                            Case DataProvider.SqlClient
                                cmd1 = New SqlCommand
                            Case Else
                                Throw New Exception("Provider not supported.")
                        End Select
                        ' The result record is read from a global temporary table whose name ends
                        ' with the login key, or with "0" when there is none; key 17 gives
                        ' "##ResultRecord_17". If that table is missing or empty, the shared
                        ' "##ResultRecord" is read instead, and an error in that second read goes
                        ' to the outer catch.
                        resultTable = "##ResultRecord_"
                        If (DbConnection.LoginKey Is Nothing) Then
                            resultTable &= "0"
                        Else
                            resultTable &= DbConnection.LoginKey.ToString
                        End If
                        cmd1.CommandText = "select * from " & resultTable
                        cmd1.CommandType = CommandType.Text
                        cmd1.Connection = cmd.Connection
                        ' The follow-up read runs on the procedure's connection and joins the
                        ' shared transaction only when its type matches the provider, so it sees
                        ' rows written inside that transaction.
                        If Not m_Transaction Is Nothing Then
                            Select Case Provider
                                Case DataProvider.OleDb
                                    If TypeOf m_Transaction Is OleDbTransaction Then
                                        cmd1.Transaction = m_Transaction
                                    End If
                                Case DataProvider.SqlClient
                                    If TypeOf m_Transaction Is SqlTransaction Then
                                        cmd1.Transaction = m_Transaction
                                    End If
                            End Select
                        End If
                        Select Case Provider
                            Case DataProvider.OleDb
                                oleDbDa = New OleDbDataAdapter(CType(cmd1, OleDbCommand))
                                Try
                                    oleDbDa.Fill(localDs, "ResultRecord")
                                    ' An empty per-login table is treated like a missing one, so
                                    ' the shared table is tried as well.
                                    If localDs.Tables(0).Rows.Count = 0 Then
                                        uniqueId = True
                                    End If
                                Catch e1 As Exception
                                    'table does not exist -> try with two #.
                                    uniqueId = True
                                End Try
                                If uniqueId Then
                                    resultTable = "##ResultRecord"
                                    cmd1.CommandText = "select * from " & resultTable
                                    oleDbDa = New OleDbDataAdapter(CType(cmd1, OleDbCommand))
                                    oleDbDa.Fill(localDs, "ResultRecord")
                                End If
                            Case DataProvider.SqlClient
                                sqlDa = New SqlDataAdapter(CType(cmd1, SqlCommand))
                                Try
                                    sqlDa.Fill(localDs, "ResultRecord")
                                    If localDs.Tables(0).Rows.Count = 0 Then
                                        uniqueId = True
                                    End If
                                Catch
                                    'table does not exist -> try with two #.
                                    uniqueId = True
                                End Try
                                If uniqueId Then
                                    resultTable = "##ResultRecord"
                                    cmd1.CommandText = "select * from " & resultTable
                                    sqlDa = New SqlDataAdapter(CType(cmd1, SqlCommand))
                                    sqlDa.Fill(localDs, "ResultRecord")
                                End If
                        End Select
                        ' The first row becomes the error record, and the table is emptied so the
                        ' next call does not see it again. A provider message in procError
                        ' replaces the row's ResultText. The delete runs through a new DbCommand,
                        ' which joins the shared transaction if one is open, with message boxes
                        ' suppressed.
                        If localDs.Tables(0).Rows.Count > 0 Then
                            Dim dr As DataRow

                            ExecuteNonQuery("delete from " & resultTable, False)
                            dr = localDs.Tables(0).Rows(0)
                            If procError > "" Then
                                dr.Item("ResultText") = procError
                            End If
                            m_Error.Error = DataConvert.ReadInteger(dr.Item("ResultError"))
                            m_Error.Id = dr.Item("ResultId")
                            m_Error.Name = DataConvert.ReadString(dr.Item("ResultName"))
                            m_Error.Type = DataConvert.ReadString(dr.Item("ResultType"))
                            m_Error.Text = DataConvert.ReadString(dr.Item("ResultText"))
                        End If
                    Catch e1 As Exception
                        ' If reading the result table fails, only a recorded provider error is
                        ' kept, as error -1 with the provider's message.
                        Dim ex As Exception = e1

                        If procError > "" Then
                            m_Error.Error = -1
                            m_Error.Name = CommandText
                            m_Error.Text = procError
                        End If
                    End Try
                    ' The ResultRecord table is merged into the caller's DataSet even when it is
                    ' empty. A matching login error number then calls OnLoginError, which may end
                    ' the process.
                    ds.Merge(localDs)
                    If HasErrors AndAlso m_Error.Error = LoginError Then
                        'Display error and end.
                        OnLoginError(ds)
                    End If
                ElseIf RetValue > 0 Then
                    ' Without a result table, a positive return value is an Id in ST_ERROR. That
                    ' row is read, deleted and copied into m_Error; OriginalText keeps the row's
                    ' text, because ShowError may later replace Text from the message table. After
                    ' a provider error, where RetValue was forced to 1, a ResultRecord table is
                    ' built instead from the error number and message, with Id -1 and type
                    ' "Insert".
                    Dim localDs As DataSet
                    Dim cmd1 As System.Data.IDbCommand
                    Dim errorTable As String

                    localDs = New DataSet
                    Try
                        If errorCode = 0 Then
                            Select Case Provider
                                Case DataProvider.OleDb
                                    cmd1 = New OleDbCommand
                                Case DataProvider.SqlClient
                                    cmd1 = New SqlCommand
                                Case Else
                                    Throw New Exception("Provider not supported.")
                            End Select
                            errorTable = "ST_ERROR"
                            cmd1.CommandText = "select * from " & errorTable & " " &
                                               "where Id = " & DataConvert.Write(RetValue)
                            cmd1.CommandType = CommandType.Text
                            cmd1.Connection = cmd.Connection
                            If Not m_Transaction Is Nothing Then
                                Select Case Provider
                                    Case DataProvider.OleDb
                                        If TypeOf m_Transaction Is OleDbTransaction Then
                                            cmd1.Transaction = m_Transaction
                                        End If
                                    Case DataProvider.SqlClient
                                        If TypeOf m_Transaction Is SqlTransaction Then
                                            cmd1.Transaction = m_Transaction
                                        End If
                                End Select
                            End If
                            Select Case Provider
                                Case DataProvider.OleDb
                                    Dim oleDbDa1 As OleDbDataAdapter

                                    oleDbDa1 = New OleDbDataAdapter(CType(cmd1, OleDbCommand))
                                    oleDbDa1.Fill(localDs, "ST_ERROR")
                                Case DataProvider.SqlClient
                                    Dim sqlDa1 As SqlDataAdapter

                                    sqlDa1 = New SqlDataAdapter(CType(cmd1, SqlCommand))
                                    sqlDa1.Fill(localDs, "ST_ERROR")
                            End Select
                            ' Only the first matching row is used. It is deleted from ST_ERROR, so
                            ' each error Id is consumed once.
                            If localDs.Tables(0).Rows.Count > 0 Then
                                Dim row As DataRow

                                ExecuteNonQuery("delete from ST_ERROR " &
                                                "where Id = " & DataConvert.Write(RetValue), False)
                                row = localDs.Tables(0).Rows(0)
                                If procError > "" Then
                                    row.Item("ResultText") = procError
                                End If
                                m_Error.Error = DataConvert.ReadInteger(row.Item("ResultError"))
                                m_Error.Id = row.Item("ResultId")
                                m_Error.Name = DataConvert.ReadString(row.Item("ResultName"))
                                m_Error.Type = DataConvert.ReadString(row.Item("ResultType"))
                                m_Error.OriginalText = DataConvert.ReadString(row.Item("ResultText"))
                                m_Error.Text = m_Error.OriginalText
                            End If
                        Else
                            m_Error.Error = errorCode
                            m_Error.Id = -1
                            m_Error.Name = CommandText
                            m_Error.Type = "Insert"
                            m_Error.Text = procError
                            ' The built table has the same columns as the stored procedure's
                            ' result record, so callers read both the same way.
                            Dim tempTable As New DataTable("ResultRecord")
                            tempTable.Columns.Add(New DataColumn("ResultError", GetType(Integer)))
                            tempTable.Columns.Add(New DataColumn("ResultId", GetType(Integer)))
                            tempTable.Columns.Add(New DataColumn("ResultName", GetType(String)))
                            tempTable.Columns.Add(New DataColumn("ResultType", GetType(String)))
                            tempTable.Columns.Add(New DataColumn("ResultText", GetType(String)))
                            localDs.Tables.Add(tempTable)
                            Dim tempRow As DataRow = tempTable.NewRow
                            tempRow("ResultError") = errorCode
                            tempRow("ResultId") = -1
                            tempRow("ResultName") = CommandText
                            tempRow("ResultType") = "Insert"
                            tempRow("ResultText") = procError
                            tempTable.Rows.Add(tempRow)
                        End If
                    Catch e1 As Exception
                        Dim ex As Exception = e1

                        If procError > "" Then
                            m_Error.Error = -1
                            m_Error.Name = CommandText
                            m_Error.Text = procError
                        End If
                    End Try
                    ds.Merge(localDs)
                    If HasErrors AndAlso m_Error.Error = LoginError Then
                        'Display error and end.
                        OnLoginError(ds)
                    End If
                ElseIf RetValue < 0 Then
                    ' A negative return value is not an error but an Id: it is kept negative in
                    ' m_Error.Id and stored positive in the built ResultRecord row. For a return
                    ' value of -42, m_Error.Id is -42 and ResultId is 42, with ResultError 0. A
                    ' return value of 0 with HasResult False adds nothing.
                    m_Error.Error = 0
                    m_Error.Id = RetValue
                    m_Error.Name = CommandText
                    m_Error.Type = "Insert"
                    m_Error.Text = ""
                    Dim localDs As New DataSet
                    Dim tempTable As New DataTable("ResultRecord")
                    tempTable.Columns.Add(New DataColumn("ResultError", GetType(Integer)))
                    tempTable.Columns.Add(New DataColumn("ResultId", GetType(Integer)))
                    tempTable.Columns.Add(New DataColumn("ResultName", GetType(String)))
                    tempTable.Columns.Add(New DataColumn("ResultType", GetType(String)))
                    tempTable.Columns.Add(New DataColumn("ResultText", GetType(String)))
                    localDs.Tables.Add(tempTable)
                    Dim tempRow As DataRow = tempTable.NewRow
                    tempRow("ResultError") = 0
                    tempRow("ResultId") = -RetValue
                    tempRow("ResultName") = CommandText
                    tempRow("ResultType") = "Insert"
                    tempRow("ResultText") = ""
                    tempTable.Rows.Add(tempRow)
                    ds.Merge(localDs)
                End If
            End If
            ' The connection opened here is released before the output parameters are copied and
            ' before any message box is shown.
            If doClose Then
                DbConnection.CloseConnection(cmd.Connection)
            End If

            ' Store the value of every parameter that was provided as output.
            For i As Integer = 0 To cmd.Parameters.Count - 1
                ' Input parameters are skipped, and output, input-output and return values are
                ' copied by index into the wrapper parameters. This depends on the return
                ' parameter having been removed above.
                Select Case Provider
                    Case DataProvider.OleDb
                        If CType(cmd, OleDbCommand).Parameters(i).Direction = ParameterDirection.Input Then
                            Continue For
                        End If
                        Parameters(i).ValueObject = CType(cmd, OleDbCommand).Parameters(i).Value
                    Case DataProvider.SqlClient
                        If CType(cmd, SqlCommand).Parameters(i).Direction = ParameterDirection.Input Then
                            Continue For
                        End If
                        Parameters(i).ValueObject = CType(cmd, SqlCommand).Parameters(i).Value
                    Case Else
                        Continue For
                End Select
            Next

            If HasErrors Then
                ShowError()
            End If
        Catch oleEx As OleDbException
            Throw oleEx
        Catch sqlClientException As SqlException
            Throw sqlClientException
        End Try

    End Sub

    ''' <summary>
    ''' Returns the error recorded by the latest execute, Fill or Update on this instance, including
    ''' any title and text that ShowError filled in.
    ''' </summary>
    Public Function GetLastError() As DbError
        Return m_Error
    End Function

    ''' <summary>
    ''' Prepares m_Command for execution and returns that same object, not a copy. Each call clears
    ''' and rebuilds the native parameters and text, so it can be called repeatedly without
    ''' duplicating parameters, but any direct change to the native text is overwritten from
    ''' CommandText.
    ''' </summary>
    Public Function GetNativeCommand() As System.Data.IDbCommand
        Dim index As Integer

        If Provider = DataProvider.OleDb AndAlso DbConnection.DefaultProvider <> DataProvider.OleDb Then
            Throw New Exception("Provider OleDb not supported.")
        End If
        ' With a shared transaction open, the command switches to the provider of the
        ' transaction's connection and binds both connection and transaction. If SetProvider
        ' refuses the switch, the command keeps its own connection.
        If Not m_TransactionConnection Is Nothing Then
            Dim ok As Boolean

            ok = True
            If TypeOf m_TransactionConnection Is OleDbConnection Then
                ok = SetProvider(DataProvider.OleDb)
            ElseIf TypeOf m_TransactionConnection Is SqlConnection Then
                ok = SetProvider(DataProvider.SqlClient)
            End If
            If ok Then
                m_Command.Connection = m_TransactionConnection
                If Not m_Transaction Is Nothing Then
                    Me.Transaction = m_Transaction
                End If
            End If
        End If
        If m_Command.Connection Is Nothing Then
            m_Command.Connection = DefaultConnection.GetNativeConnection(Provider)
        End If
        m_Command.Parameters.Clear()
        ' With CommandText "select * from Orders", WhereClause "Total > 100" and no TableName, the
        ' text becomes "SELECT * FROM (select * from Orders) AS tempTable1 WHERE Total > 100". The
        ' next call on the same instance uses tempTable2.
        If WhereClause > "" Then
            Dim aliasName As String

            If CommandType = CommandType.Text Then
                If TableName > "" Then
                    aliasName = TableName
                Else
                    m_TempId += 1
                    aliasName = "tempTable" & m_TempId.ToString
                End If
                m_Command.CommandText =
                    "SELECT * FROM (" & CommandText & ") AS " & aliasName & " " &
                    "WHERE " & WhereClause
            Else
                Throw New Exception("WhereClause not supported for Command Type " & CommandType.ToString)
            End If
        Else
            m_Command.CommandText = CommandText
        End If
        ' The return-value parameter always sits at index 0, ahead of the caller's parameters.
        ' Fill reads it there and removes it.
        If CommandType = CommandType.StoredProcedure Then
            Dim p As DbParameter

            p = New DbParameter("@RetValue", GetType(Integer), ParameterDirection.ReturnValue)
            m_Command.Parameters.Add(p.GetNativeParameter(Provider))
        End If
        For Each p As DbParameter In Parameters
            m_Command.Parameters.Add(p.GetNativeParameter(Provider))
        Next
        ' A timeout of 0 is raised to 3600 seconds for SqlClient only.
        If Provider = DataProvider.SqlClient Then
            If m_Command.CommandTimeout = 0 Then
                m_Command.CommandTimeout = 3600
            End If
        End If
        ' Each "?" is replaced, left to right, by the name of the parameter at the same position,
        ' counting the return-value parameter for stored procedures. "where A = ? and B = ?" with
        ' @p1 and @p2 becomes "where A = @p1 and B = @p2". Every "?" counts, even one inside a
        ' quoted literal, and there must be no more markers than parameters or the list lookup
        ' throws.
        If Provider = DataProvider.SqlClient Then
            index = m_Command.CommandText.IndexOf("?")
            Dim paramIndex As Integer = 0
            Do While index >= 0
                m_Command.CommandText =
                        m_Command.CommandText.Substring(0, index) &
                    CType(CType(m_Command.Parameters, IList)(paramIndex), SqlParameter).ParameterName &
                    m_Command.CommandText.Substring(index + 1)
                index = m_Command.CommandText.IndexOf("?")
                paramIndex += 1
            Loop
        End If
        Return m_Command
    End Function

    ''' <summary>
    ''' Case-insensitive name lookup over the wrapper parameters. The first match wins, and Nothing
    ''' is returned when no name matches.
    ''' </summary>
    Public Function GetParameter(parameterName As String) As DbParameter
        Dim enumerator As IEnumerator
        Dim parameter As DbParameter

        enumerator = m_Parameters.GetEnumerator
        Try
            Do While enumerator.MoveNext
                parameter = CType(enumerator.Current, DbParameter)
                If parameter.ParameterName.ToLower = parameterName.ToLower Then
                    Return parameter
                End If
            Loop
        Finally
            If TypeOf enumerator Is IDisposable Then
                CType(enumerator, IDisposable).Dispose()
            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The shared m_LoginBusy flag prevents nested handling. When a user name is known, a message
    ''' box is shown and Environment.Exit(0) ends the process at once. Otherwise the login fields in
    ''' DbConnection are cleared, a single ResultRecord row in ds has its error reset to 0, and the
    ''' recorded error is cleared so ShowError stays silent. ds must not be Nothing.
    ''' </summary>
    Public Sub OnLoginError(ds As DataSet)
        Dim msg As String

        If m_LoginBusy Then
            Exit Sub
        Else
            m_LoginBusy = True
        End If
        If DbConnection.UserName > "" Then
            msg = "Ihre Anmeldung ist ungültig, da der Benutzer """ &
                  DbConnection.UserName.TrimEnd &
                  """ an einem anderen Computer angemeldet wurde." & vbCrLf &
                  "Die Anwendung wird jetzt beendet."
            MsgBox(msg, MsgBoxStyle.Information, "Anmeldung ungültig")
            Environment.Exit(0)
        End If
        DbConnection.LoginKey = Nothing
        DbConnection.UserName = ""
        DbConnection.LoginTime = Date.MinValue
        DbConnection.HostName = ""
        m_LoginBusy = False
        If ds.Tables.Contains("ResultRecord") AndAlso
            ds.Tables("ResultRecord").Rows.Count = 1 Then
            ds.Tables("ResultRecord").Rows(0).Item("ResultError") = 0
        End If
        m_Error.Error = 0
    End Sub

    ''' <summary>
    ''' Writes a row to ST_ERRORLOG with the user, login time, login key and a text such as
    ''' "Deadlock MyProc 2", ignoring any logging failure, then waits one second. It returns True on
    ''' both paths, so callers keep retrying until the statement succeeds or fails with another
    ''' error. Counts 0 to 2 retry silently; from count 3, the fourth failed attempt, a message box
    ''' is shown before each further retry.
    ''' </summary>
    Private Function PromptDeadlock() As Boolean
        Dim msg As String
        Dim procName As String
        Dim userName As String
        Dim errorText As String

        Try
            procName = ""
            Try
                If CommandType = CommandType.StoredProcedure Then
                    ' The procedure name appears in the log text only for stored procedures; plain
                    ' text commands log an empty name, as in "Deadlock  0".
                    procName = CommandText
                End If
            Catch
                'Ignore error
            End Try
            userName = DataConvert.ReadString(DbConnection.UserName)
            errorText = "Deadlock " & procName & " " & m_RetryCount.ToString
            ' The user name and error text are passed as parameters, while the login time and
            ' login key are written into the text by DataConvert.
            msg = "INSERT ST_ERRORLOG(ERR_BEN_KURZ, ERR_ANM_ZEIT, ERR_TEXT, ERR_ANM_ID) " &
        "SELECT @UserName, " & DataConvert.WriteDateTime(DataConvert.ReadDateTime(DbConnection.LoginTime)) & ", " &
        "@ErrorText, " &
        DataConvert.ReadInteger(DbConnection.LoginKey).ToString
            Select Case Provider
                Case DataProvider.OleDb
                    ' OleDb uses positional "?" markers, so the named markers are replaced and the
                    ' values are added in the order they appear: user name first, then error text.
                    Dim oleDbCmd As New OleDbCommand(msg.Replace("@UserName", "?").Replace("@ErrorText", "?"))

                    oleDbCmd.Parameters.AddWithValue("@UserName", userName)
                    oleDbCmd.Parameters.AddWithValue("@ErrorText", errorText)
                    If Connection Is Nothing Then
                        oleDbCmd.Connection = DefaultConnection.GetOleDbConnection()
                    Else
                        oleDbCmd.Connection = Connection.GetOleDbConnection()
                    End If
                    ' The failed statement may have closed the connection it opened, so the log
                    ' insert opens it again for itself.
                    Dim doClose As Boolean = DbConnection.OpenConnection(oleDbCmd.Connection)
                    Try
                        oleDbCmd.ExecuteNonQuery()
                    Finally
                        If doClose Then DbConnection.CloseConnection(oleDbCmd.Connection)
                    End Try
                Case DataProvider.SqlClient
                    Dim sqlCmd As New SqlCommand(msg)

                    sqlCmd.Parameters.AddWithValue("@UserName", userName)
                    sqlCmd.Parameters.AddWithValue("@ErrorText", errorText)
                    If Connection Is Nothing Then
                        sqlCmd.Connection = DefaultConnection.GetSqlConnection()
                    Else
                        sqlCmd.Connection = Connection.GetSqlConnection()
                    End If
                    Dim doClose As Boolean = DbConnection.OpenConnection(sqlCmd.Connection)
                    Try
                        sqlCmd.ExecuteNonQuery()
                    Finally
                        If doClose Then DbConnection.CloseConnection(sqlCmd.Connection)
                    End Try
            End Select
        Catch ex As Exception
            'Ignore error.
        End Try
        ' The pause happens even when logging failed, so retries are spaced at least one second
        ' apart.
        Threading.Thread.Sleep(1000)
        If (m_RetryCount < 3) Then
            Return True
        Else
            msg = "Der Vorgang konnte nicht durchgeführt werden, da einige Objekte in der Datenbank " &
                  "von einem anderen Anwender gesperrt sind. Klicken Sie auf OK, um den Vorgang zu wiederholen."
            MsgBox(msg, MsgBoxStyle.Information, "TelteVex")
            Return True
        End If
    End Function

    ''' <summary>
    ''' Mirrors Commit: it closes the connection only when BeginTransaction opened it, and it clears
    ''' the shared state so later commands run without a transaction.
    ''' </summary>
    Public Sub Rollback()
        If Not m_Transaction Is Nothing Then
            m_Transaction.Rollback()
            If m_TransactionClose Then
                DbConnection.CloseConnection(m_TransactionConnection)
            End If
            m_Transaction = Nothing
            m_TransactionConnection = Nothing
        End If
    End Sub

    ''' <summary>
    ''' An OleDb request becomes Default unless DbConnection.DefaultProvider is OleDb, and Default
    ''' resolves to DbConnection.Provider. The first call creates the native command; later calls
    ''' change it only when the resolved provider differs. Switching to OleDb while the text has
    ''' "?", or to SqlClient while it has "@", sets m_Provider, returns False and keeps the existing
    ''' command, whose type the Provider getter then reports again. Otherwise the command is
    ''' replaced by a Clone of the new type.
    ''' </summary>
    Public Function SetProvider(ByVal provider As DataProvider) As Boolean
        If provider = DataProvider.OleDb AndAlso DbConnection.DefaultProvider <> DataProvider.OleDb Then
            provider = DataProvider.Default
        End If
        m_Provider = provider
        If provider = DataProvider.Default Then
            provider = DbConnection.Provider
        End If
        If m_Command Is Nothing Then
            Select Case provider
                Case DataProvider.OleDb
                    m_Command = New OleDbCommand
                Case DataProvider.SqlClient
                    m_Command = New SqlCommand
            End Select
        ElseIf provider <> Me.Provider Then
            Select Case provider
                Case DataProvider.OleDb
                    If CommandText.IndexOf("?") >= 0 Then
                        m_Provider = DataProvider.OleDb
                        Return False
                    End If
                Case DataProvider.SqlClient
                    If CommandText.IndexOf("@") >= 0 Then
                        m_Provider = DataProvider.SqlClient
                        Return False
                    End If
            End Select

            ' The clone gets DefaultConnection's native connection whenever the old command had
            ' one, and it keeps type, text, timeout and parameters.
            m_Command = Clone(m_Command, provider)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Does nothing when the recorded error has no text. For a positive error number with
    ''' ErrorMember set, it reads exactly one message row; with ErrorMember "Errors" and
    ''' ErrorNumberMember "Nr", error 50001 runs "select * from Errors where Nr = 50001". Type 1 is
    ''' shown only when forced. Type 3 and above marks the error fatal and throws
    ''' UnauthorizedAccessException. Other types are shown when ShowErrors or forceShow is set.
    ''' Otherwise the raw text is shown, titled with CommandText.
    ''' </summary>
    Public Sub ShowError(Optional ByVal forceShow As Boolean = False)
        Dim doClose As Boolean
        Dim cmd As System.Data.IDbCommand
        Dim errors As DataSet
        Dim oleDa As OleDbDataAdapter
        Dim sqlDa As SqlDataAdapter
        Dim row As DataRow
        Dim errorProvider As DataProvider

        If m_Error.Text > "" Then
            If m_Error.Error > 0 AndAlso
               ErrorMember > "" Then
                Try
                    ' An open transaction's type overrides the command's provider, because the
                    ' lookup then runs on the transaction's connection.
                    errorProvider = Me.Provider
                    If errorProvider = DataProvider.Default Then
                        errorProvider = DbConnection.Provider
                    End If
                    If Not m_Transaction Is Nothing Then
                        If TypeOf m_Transaction Is OleDbTransaction Then
                            errorProvider = DataProvider.OleDb
                        ElseIf TypeOf m_Transaction Is SqlTransaction Then
                            errorProvider = DataProvider.SqlClient
                        End If
                    End If
                    Select Case errorProvider
                        Case DataProvider.OleDb
                            cmd = New OleDbCommand
                        Case DataProvider.SqlClient
                            cmd = New SqlCommand
                        Case Else
                            Throw New Exception("Provider not supported.")
                    End Select
                    cmd.CommandText = "select * from " & ErrorMember & " " &
                                      "where " & ErrorNumberMember & " = " & m_Error.Error.ToString
                    If Not m_Transaction Is Nothing Then
                        cmd.Connection = m_TransactionConnection
                        Select Case errorProvider
                            Case DataProvider.OleDb
                                cmd.Transaction = CType(CType(m_Transaction, OleDbTransaction), System.Data.IDbTransaction)
                            Case DataProvider.SqlClient
                                cmd.Transaction = CType(CType(m_Transaction, SqlTransaction), System.Data.IDbTransaction)
                        End Select
                    Else
                        cmd.Connection = DefaultConnection.GetNativeConnection(errorProvider)
                    End If
                    doClose = DbConnection.OpenConnection(cmd.Connection)
                    errors = New DataSet
                    Select Case errorProvider
                        Case DataProvider.OleDb
                            oleDa = New OleDbDataAdapter(CType(cmd, OleDbCommand))
                            oleDa.Fill(errors, ErrorMember)
                        Case DataProvider.SqlClient
                            sqlDa = New SqlDataAdapter(CType(cmd, SqlCommand))
                            sqlDa.Fill(errors, ErrorMember)
                    End Select
                    If doClose Then
                        DbConnection.CloseConnection(cmd.Connection)
                        doClose = False
                    End If

                    If errors.Tables.Count > 0 AndAlso
                        errors.Tables(0).Rows.Count = 1 Then
                        row = errors.Tables(0).Rows(0)
                        m_Error.Title = DataConvert.ReadString(row.Item(ErrorTitleMember))
                        m_Error.Text = DataConvert.ReadString(row.Item(ErrorTextMember))
                        Select Case DataConvert.ReadInteger(row.Item(ErrorTypeMember))

                            Case 1
                                'Information
                                If forceShow = False Then Exit Sub
                            Case Is >= 3
                                'Display error and end.
                                m_Error.Text = m_Error.Text & vbCrLf & "Die Anwendung wird jetzt beendet."
                                m_Error.Fatal = True
                                Throw New UnauthorizedAccessException(m_Error.Text)
                        End Select
                        If m_ShowErrors OrElse forceShow Then
                            MsgBox(m_Error.Text, MsgBoxStyle.Information, m_Error.Title)
                        End If
                        Return
                    End If
                Catch ex As Exception When Not TypeOf ex Is UnauthorizedAccessException
                    'Ignore error; a fatal error (type 3 and higher) passes on.
                    If doClose Then
                        ' The filter lets the fatal UnauthorizedAccessException pass, while any
                        ' other lookup failure is swallowed. The connection is closed here if it
                        ' is still open, and the default message follows.
                        DbConnection.CloseConnection(cmd.Connection)
                    End If
                End Try
            End If

            'Standardbehandlung, wenn kein dBaseError-record vorhanden ist.
            If m_ShowErrors OrElse forceShow Then
                MsgBox(m_Error.Text, MsgBoxStyle.Information, CommandText)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the changes in ds back through the adapter kept from the last Fill on this instance,
    ''' using an update command generated by a new command builder. Without a prior Fill the adapter
    ''' is Nothing, neither branch runs and nothing happens. When TableName is set it selects the
    ''' source table; otherwise the adapter's default table mapping is used.
    ''' </summary>
    Public Sub Update(ByVal ds As DataSet)
        ClearErrors()
        Try
            If TypeOf m_DataAdapter Is OleDbDataAdapter Then
                m_OleDbCommandBuilder = New OleDbCommandBuilder(CType(m_DataAdapter, OleDbDataAdapter))
                m_DataAdapter.UpdateCommand = m_OleDbCommandBuilder.GetUpdateCommand()
                If TableName > "" Then
                    CType(m_DataAdapter, OleDbDataAdapter).Update(ds, TableName)
                Else
                    m_DataAdapter.Update(ds)
                End If
            ElseIf TypeOf m_DataAdapter Is SqlDataAdapter Then
                m_SqlCommandBuilder = New SqlCommandBuilder(CType(m_DataAdapter, SqlDataAdapter))
                m_DataAdapter.UpdateCommand = m_SqlCommandBuilder.GetUpdateCommand()
                If TableName > "" Then
                    CType(m_DataAdapter, SqlDataAdapter).Update(ds, TableName)
                Else
                    m_DataAdapter.Update(ds)
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
