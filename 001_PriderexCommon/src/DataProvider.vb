''' <summary>
''' Which native provider a command, connection or parameter uses. Default, None and Automatic
''' stand for DbConnection.Provider. The other spellings in use are the same two providers: the
''' '?' placeholder (OleDb) and the '@' name (SqlClient) branch.
''' </summary>
Public Enum DataProvider
    [Default] = 0
    None = 0
    Automatic = 0
    OleDb = 1
    Odbc = 1
    Access = 1
    MsAccess = 1
    Progress = 1
    SqlClient = 2
    Sql = 2
    SqlServer = 2
    MsSqlServer = 2
    SQLServer2000 = 2
End Enum

''' <summary>
''' Whether and how the web sync runs; the active modes start at 3.
''' </summary>
Public Enum WebSyncStatus
    Disconnected = 0
    IsMaster = 3
    IsRemote = 4
    WithRemote = 5
End Enum

''' <summary>
''' The outcome of the last execution of a DbCommand: the error number and the message record.
''' </summary>
Public Structure DbError
    Public [Error] As Integer
    Public Id As Object
    Public Name As String
    Public Type As String
    Public Text As String
    Public OriginalText As String
    Public Title As String
    Public Fatal As Boolean
End Structure

''' <summary>
''' Weekday of a calendar column (KSP_WOCHENTAG) and a plan row (PLA_WOCHENTAG): Montag is 1,
''' Sonntag 7, and 0 a column of no particular day.
''' </summary>
Public Enum Wochentag
    Keiner = 0
    Montag = 1
    Dienstag = 2
    Mittwoch = 3
    Donnerstag = 4
    Freitag = 5
    Samstag = 6
    Sonntag = 7
End Enum
