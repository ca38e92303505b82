Imports System.IO
Imports Priderex.Common
Imports Priderex.Control

''' <summary>
''' The connection to the TelteVex database, kept in the connection file (Path: connect.ini, or
''' the file given by CONNECT=):
''' [Connection] Provider (oledb or sql), DataSource, InitialCatalog, UserId, Password;
''' [Options] Debug, ForceUpdate, Console (1 or true for on), Inbox, Interface, Mandant;
''' [Starke Praxis] Spxml (exe or dll). Keys missing from the file keep the values set on the
''' dialog. Check and OK set DbConnection's provider and, when it connects, DbCommand.DefaultConnection.
''' </summary>
Public Class ConnectionDialog

    Private Declare Auto Function WritePrivateProfileString Lib "kernel32.dll" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' How the Starke Praxis interface is reached: "exe" or "dll".
    ''' </summary>
    Public Shared Spxml As String = "dll"

    ''' <summary>
    ''' Raised after the dialog has created a missing database, so the caller can build its schema.
    ''' Without parameters it takes Database.Create as it is, so RemoveHandler unbinds it again.
    ''' </summary>
    Public Event CreateDatabase()

    Private m_Provider As DataProvider = DbConnection.DefaultProvider

    Public Property Path As String = ""
    Public Property BackupName As String = ""
    Public Property BackupExtension As String = ""
    ''' <summary>
    ''' A missing database is created without asking.
    ''' </summary>
    Public Property AutoCreate As Boolean
    Public Property Server As String = ""
    Public Property Datenbank As String = ""
    Public Property Benutzer As String = ""
    Public Property Passwort As String = ""
    Public Property InterfaceActive As Boolean
    Public Property Mandant As String = ""
    Public Property Splash As FormBase
    Public Property Debug As Boolean
    Public Property ForceUpdate As Boolean
    Public Property Console As Boolean
    Public Property Inbox As String = ""

    ''' <summary>
    ''' Reads the connection file and connects. True when the database is there, or has just been
    ''' created with AutoCreate.
    ''' </summary>
    Public Function Check() As Boolean
        If File.Exists(Path) Then
            Dim ini As New IniReader(Path)
            While ini.Read()
                Dim value As String = ini.Value
                Select Case (ini.Section & "/" & ini.Name).ToLower()
                    Case "connection/provider"
                        Select Case value.ToLower()
                            Case "oledb" : m_Provider = DataProvider.OleDb
                            Case "sql" : m_Provider = DataProvider.SqlClient
                        End Select
                    Case "connection/datasource" : Server = value
                    Case "connection/initialcatalog" : Datenbank = value
                    Case "connection/userid" : Benutzer = value
                    Case "connection/password" : Passwort = value
                    Case "options/debug" : Debug = IsOn(value)
                    Case "options/forceupdate" : ForceUpdate = IsOn(value)
                    Case "options/console" : Console = IsOn(value)
                    Case "options/inbox" : Inbox = value
                    Case "options/interface" : InterfaceActive = IsOn(value)
                    Case "options/mandant" : Mandant = value
                    Case "starke praxis/spxml" : Spxml = value
                End Select
            End While
            ini.Close()
        End If
        Return Connect()
    End Function

    ''' <summary>
    ''' Writes the connection to the connection file; other keys of the file stay.
    ''' </summary>
    Public Shadows Sub Update()
        WritePrivateProfileString("Connection", "Provider", If(m_Provider = DataProvider.SqlClient, "sql", "oledb"), Path)
        WritePrivateProfileString("Connection", "DataSource", Server, Path)
        WritePrivateProfileString("Connection", "InitialCatalog", Datenbank, Path)
        WritePrivateProfileString("Connection", "UserId", Benutzer, Path)
        WritePrivateProfileString("Connection", "Password", Passwort, Path)
    End Sub

    Private Shared Function IsOn(ByVal value As String) As Boolean
        Return value = "1" OrElse value.ToLower() = "true"
    End Function

    ''' <summary>
    ''' Sets the provider (DbConnection reads it when an instance is made), then checks the
    ''' database and creates it when it is missing and AutoCreate is set. Only a connection that
    ''' passes becomes the default connection; a refused one leaves the working one in place.
    ''' </summary>
    Private Function Connect() As Boolean
        DbConnection.DefaultProvider = m_Provider
        DbConnection.Provider = m_Provider
        Dim connection As New DbConnection() With {
            .DataSource = Server,
            .InitialCatalog = Datenbank,
            .UserId = Benutzer,
            .Password = Passwort
        }
        If connection.Exists() Then
            If connection.Check() Then DbCommand.DefaultConnection = connection
            Return DbCommand.DefaultConnection Is connection
        End If
        If Not AutoCreate OrElse Not connection.CheckServer() Then
            Return False
        End If
        If Splash IsNot Nothing Then
            Splash.StatusText = "Datenbank anlegen..."
        End If
        If Not connection.Create() Then
            Return False
        End If
        DbCommand.DefaultConnection = connection
        RaiseEvent CreateDatabase()
        Return True
    End Function

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        txtServer.Text = Server
        txtDatenbank.Text = Datenbank
        txtBenutzer.Text = Benutzer
        txtPasswort.Text = Passwort
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Server = txtServer.Text
        Datenbank = txtDatenbank.Text
        Benutzer = txtBenutzer.Text
        Passwort = txtPasswort.Text
        Cursor = Cursors.WaitCursor
        Dim ok As Boolean = Connect()
        Cursor = Cursors.Default
        If ok Then
            Update()
            DialogResult = DialogResult.OK
        Else
            MessageBox.Show("Die Verbindung zur Datenbank " & Datenbank & " auf dem Server " & Server & " konnte nicht hergestellt werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
