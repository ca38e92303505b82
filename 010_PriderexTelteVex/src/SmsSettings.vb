' Loads the service settings from connect.ini in the executable's folder. Keys in the sms section
' fill the public fields. Keys in the connection section pick the data provider and gather the
' server, catalog and credentials that become DbCommand.DefaultConnection. Section and key names
' match case-insensitively, and absent keys keep the initializer values.
Imports System.Windows.Forms
Imports Priderex.Common

Public Class SmsSettings

    Public Autostart As Integer
    Public Command As String = "http://www.sms4.de/cgi-bin/sms_out.pl"
    Public IniFileName As String
    Public Kdnr As String
    ''' <summary>
    ''' Hours after sending before a waiting-list entry is removed; SmsWatcher compares it in
    ''' minutes as Limit * 60.
    ''' </summary>
    Public Limit As Integer = 24
    Public Pwd As String
    Public User As String
    Public Text As String
    ''' <summary>
    ''' Seconds between timer ticks; SmsWatcher multiplies it by 1000 for the timer.
    ''' </summary>
    Public TimerInterval As Integer = 30

    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Public Sub New()
        Dim database As String = ""
        Dim catalog As String = ""
        Dim userId As String = ""
        Dim password As String = ""

        IniFileName = Application.StartupPath.TrimEnd("\"c) & "\connect.ini"
        Dim iniReader As IniReader = Nothing
        Try
            iniReader = New IniReader(IniFileName)
            While iniReader.Read()
                Select Case iniReader.Section.ToLower()
                    Case "sms"
                        Select Case iniReader.Name.ToLower()
                            ' A non-numeric value makes Integer.Parse throw, which ends the whole
                            ' loop, so keys after it keep their defaults.
                            Case "autostart" : Autostart = Integer.Parse(iniReader.Value)
                            Case "command" : Command = iniReader.Value
                            Case "kdnr" : Kdnr = iniReader.Value
                            Case "limit" : Limit = Integer.Parse(iniReader.Value)
                            Case "pwd" : Pwd = iniReader.Value
                            Case "user" : User = iniReader.Value
                            Case "text" : Text = iniReader.Value
                            Case "timer" : TimerInterval = Integer.Parse(iniReader.Value)
                        End Select

                    Case "connection"
                        Select Case iniReader.Name.ToLower()
                            Case "provider"
                                ' Values other than oledb and sql leave DbConnection.Provider
                                ' unchanged.
                                Select Case iniReader.Value.ToLower()
                                    Case "oledb" : DbConnection.Provider = DataProvider.OleDb
                                    Case "sql" : DbConnection.Provider = DataProvider.SqlServer
                                End Select
                            Case "datasource" : database = iniReader.Value
                            Case "initialcatalog" : catalog = iniReader.Value
                            Case "userid" : userId = iniReader.Value
                            Case "password" : password = iniReader.Value
                        End Select

                End Select
            End While
        Catch exc As Exception
        Finally
            If iniReader IsNot Nothing Then iniReader.Close()
        End Try
        ' Runs even when the file is missing or reading stopped early; in that case, unread
        ' connection values stay empty strings.
        DbCommand.DefaultConnection = New DbConnection() With {
            .InitialCatalog = catalog,
            .DataSource = database,
            .UserId = userId,
            .Password = password
        }
    End Sub

    Public Sub Save()
    End Sub

End Class
