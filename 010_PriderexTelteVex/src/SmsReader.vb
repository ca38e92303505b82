' Wraps a text query in a forward-only cursor. Open fills a fresh data set from CommandText and
' resets the position, each Read advances one row, and the default Item property reads a column of
' the current row. Failures come back as False, with the message in LastError.
Imports Priderex.Common

Public Class SmsReader
    Public CommandText As String
    Public Data As DbDataSet
    Public Index As Integer
    Public LastError As String
    Public LoginTime As Date
    Public TestFlag As Boolean = False
    Public UserName As String

    Public Sub New(userName As String, loginTime As Date, commandText As String)
        Me.UserName = userName
        Me.LoginTime = loginTime
        Me.CommandText = commandText
    End Sub

    ''' <summary>
    ''' Index is one-based once Read has returned True, so Rows(Index - 1) is the current row.
    ''' </summary>
    Default Public ReadOnly Property Item(name As String) As Object
        Get
            Return Data.Rows(Index - 1)(name)
        End Get
    End Property

    Public Overridable Function Open() As Boolean
        Try
            Data = New DbDataSet()
            Call New DbCommand(CommandType.Text, CommandText).Fill(Data.DataSet)
            Index = 0
        Catch exc As Exception
            LastError = exc.Message
            Return False
        End Try
        LastError = Nothing
        Return True
    End Function

    Public Overridable Function Close() As Boolean
        Try
            If Not TestFlag Then SmsWatcher.Settings.Save()
        Catch exc As Exception
            LastError = exc.Message
            Return False
        End Try
        LastError = Nothing
        Return True
    End Function

    Public Overridable Function Read() As Boolean
        ' With 3 rows, Read returns True at Index 1, 2 and 3, and then returns False.
        If Index >= Data.Rows.Count Then Return False
        Index += 1
        Return True
    End Function

End Class
