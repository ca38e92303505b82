' Serves as the process entry point for a Windows service that runs an ImportWatcher. The same
' executable also acts as a command-line tool. Main reads the first argument to install, remove,
' start, stop or restart the service, or to write one GDT file through TurboExport. With no
' argument, it runs as the service only when the user is "system", and otherwise does a one-off
' import. An optional second argument overrides the service name in both the service class and its
' installer, so the same name must be passed to every command. Each entry path sets the current
' directory to the program folder before reading Settings.
Imports System.Configuration.Install
Imports System
Imports System.Runtime.InteropServices
Imports System.ServiceProcess

Public Class TurboImportService
    Inherits System.ServiceProcess.ServiceBase
    Private components As System.ComponentModel.IContainer

    Private m_ImportService As ImportWatcher
    Private Shared m_NewName As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    ' Der Haupteinsprungspunkt für den Prozess
    <MTAThread()> _
    Shared Sub Main()
        ' Mono has no OleDb, DbConnection's default provider: SqlClient, as the other programs start.
        Priderex.Common.DbConnection.Provider = Priderex.Common.DataProvider.SqlClient
        ' UBound above 0 means at least one argument follows the executable path at index 0.
        If UBound(Environment.GetCommandLineArgs()) > 0 Then
            ' LCase makes the switch case-insensitive, so "/INSTALL" also matches.
            If LCase(Environment.GetCommandLineArgs(1)) = "/install" Then
                Try
                    InstallUtil.Install(System.Reflection.Assembly.GetExecutingAssembly())
                    MsgBox("Der Dienst wurde erfolgreich installiert.")
                Catch e As Exception
                    MsgBox("Es ist ein Fehler beim Installieren des Dienstes aufgetreten:" & vbCrLf & e.Message)
                End Try
                End
            ElseIf LCase((Environment.GetCommandLineArgs(1))) = "/uninstall" Then
                Try
                    Try
                        ' The service is stopped first, and a failure is ignored because it may
                        ' not be running. Uninstalling goes ahead either way.
                        InstallUtil.Stop(System.Reflection.Assembly.GetExecutingAssembly())
                    Catch
                    End Try
                    InstallUtil.UnInstall(System.Reflection.Assembly.GetExecutingAssembly())
                    MsgBox("Der Dienst wurde erfolgreich deinstalliert.")
                Catch e As Exception
                    MsgBox("Es ist ein Fehler beim Deinstallieren des Dienstes aufgetreten:" & vbCrLf & e.Message)
                End Try
                End
            ElseIf LCase((Environment.GetCommandLineArgs(1))) = "/start" Then
                Try
                    InstallUtil.Start(System.Reflection.Assembly.GetExecutingAssembly())
                    MsgBox("Der Dienst wurde erfolgreich gestartet.")
                Catch e As Exception
                    MsgBox("Es ist ein Fehler beim Starten des Dienstes aufgetreten:" & vbCrLf & e.Message)
                End Try
                End
            ElseIf LCase((Environment.GetCommandLineArgs(1))) = "/stop" Then
                Try
                    InstallUtil.Stop(System.Reflection.Assembly.GetExecutingAssembly())
                    MsgBox("Der Dienst wurde erfolgreich beendet.")
                Catch e As Exception
                    MsgBox("Es ist ein Fehler beim Beenden des Dienstes aufgetreten:" & vbCrLf & e.Message)
                End Try
                End
            ElseIf LCase((Environment.GetCommandLineArgs(1))) = "/restart" Then
                Try
                    InstallUtil.ReStart(System.Reflection.Assembly.GetExecutingAssembly())
                    MsgBox("Der Dienst wurde erfolgreich neu gestartet.")
                Catch e As Exception
                    MsgBox("Es ist ein Fehler beim Neustarten des Dienstes aufgetreten:" & vbCrLf & e.Message)
                End Try
                End
            ElseIf LCase((Environment.GetCommandLineArgs(1))).StartsWith("/create") Then
                CreateGdt()
                End
            Else
                MsgBox("Aufruf: TurboImport <parameter> [name]" & vbCrLf & vbCrLf & _
                       "    /install " & vbCrLf & _
                       "    /uninstall" & vbCrLf & _
                       "    /start" & vbCrLf & _
                       "    /stop" & vbCrLf & _
                       "    /restart" & vbCrLf & _
                       "    /Create(section,id)")
            End If
        Else
            ' Services installed under LocalSystem run as user "SYSTEM", which is how service mode
            ' is told apart from an interactive start.
            If LCase(Environment.UserName) = "system" Then
                ' Als Dienst starten
                ServiceBase.Run(New TurboImportService)
            Else
                ImportFiles()
                End
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.ServiceName = "TurboImportService"
        If UBound(Environment.GetCommandLineArgs()) > 1 Then
            If Environment.GetCommandLineArgs(2) > "" Then
                Me.ServiceName = Environment.GetCommandLineArgs(2)
            End If
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        ' Services start with the system folder as their current directory. Switching to the
        ' executable's folder makes the relative INI path resolve there.
        System.IO.Directory.SetCurrentDirectory(System.IO.Directory.GetParent(System.Reflection.Assembly.GetExecutingAssembly.Location).FullName)
        ' The watcher is created with False here. ImportFiles uses True.
        m_ImportService = New ImportWatcher(False)
        m_ImportService.Start()
    End Sub

    Protected Overrides Sub OnStop()
        ' Assumes OnStart ran, since m_ImportService is only set there.
        m_ImportService.Stop()
        m_ImportService = Nothing
    End Sub

    ''' <summary>
    ''' Only constructs the watcher with True. No Start call follows, unlike OnStart.
    ''' </summary>
    Private Shared Sub ImportFiles()
        System.IO.Directory.SetCurrentDirectory(System.IO.Directory.GetParent(System.Reflection.Assembly.GetExecutingAssembly.Location).FullName)
        Dim lImportService As ImportWatcher
        lImportService = New ImportWatcher(True)

    End Sub

 
    Private Shared Sub CreateGdt()
        System.IO.Directory.SetCurrentDirectory(System.IO.Directory.GetParent(System.Reflection.Assembly.GetExecutingAssembly.Location).FullName)
        ' The default connection is set before any export, and its values are read only after the
        ' directory change so that the right INI file is used.
        Priderex.Common.DbCommand.DefaultConnection = New Priderex.Common.DbConnection With {.DataSource = Settings.Server,
                                                                                             .InitialCatalog = Settings.Database,
                                                                                             .UserId = Settings.User,
                                                                                             .Password = Settings.Password}
        Try
            Dim tmp As String = Environment.CommandLine
            ' Seven characters skip "/Create", and the search ignores case like the prefix test in
            ' Main. For "/Create(3,17)" this leaves "(3,17)", which becomes "3,17", giving section
            ' 3 and id 17.
            tmp = tmp.Substring(tmp.IndexOf("/Create", StringComparison.OrdinalIgnoreCase) + 7)
            tmp = tmp.Trim.Replace("(", "").Replace(")", "")
            Dim pSection As String = tmp.Split(","c)(0)
            ' Without a comma this index fails, and the general handler below reports it. Any text
            ' after the closing parenthesis stays in the id part, so the pair must end the command
            ' line.
            Dim pId As String = tmp.Split(","c)(1)

            Dim exporter As New TurboExport
            ' CInt throws on non-numeric parts, and that too falls to the general handler.
            exporter.Export(CInt(pSection), CInt(pId))

        Catch ex As System.NotSupportedException
            MsgBox(ex.ToString, MsgBoxStyle.Information, "Fehler")
        Catch ex As Exception
            MsgBox("Es ist ein Fehler bei Erstellen der GDT-Datei aufgetreten: " & vbCrLf & ex.ToString)
        End Try
    End Sub

End Class

<System.ComponentModel.RunInstaller(True)> Public Class TurboImportServiceInstaller
    Inherits System.Configuration.Install.Installer

    ''' <summary>
    ''' Defaults to the same name as the service class, and is replaced by the second command-line
    ''' argument when one is given.
    ''' </summary>
    Private ServiceName As String = "TurboImportService"
    Private ServiceDescription As String = "Schnittstelle TurboMed / TelteVex"
    Private components As System.ComponentModel.IContainer


    Public Sub New()
        MyBase.New()


        ' Prozessinstaller für unseren Dienst erstellen
        Dim spi As New System.ServiceProcess.ServiceProcessInstaller
        Dim si As New System.ServiceProcess.ServiceInstaller

        ' Der Dienst soll mit der Rolle LocalSystem laufen
        spi.Account = System.ServiceProcess.ServiceAccount.LocalSystem

        ' Dienstinstaller initialisieren
        si.StartType = System.ServiceProcess.ServiceStartMode.Automatic
        ' Reads the same argument position as TurboImportService.InitializeComponent, so "/install
        ' Name" installs the service under Name.
        If UBound(Environment.GetCommandLineArgs()) > 1 Then
            If Environment.GetCommandLineArgs(2) > "" Then
                ServiceName = Environment.GetCommandLineArgs(2)
            End If
        End If
        si.ServiceName = ServiceName

        ' Und zur Installer-Collection hinzufügen 
        Installers.Add(si)
        Installers.Add(spi)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub


 
    ' Installieren
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        ' The base install must run first, because it creates the Services registry key that is
        ' opened below.
        MyBase.Install(stateSaver)

        Dim rk As Microsoft.Win32.RegistryKey
        ' The key is opened writable under the service name, so the description lands on the
        ' service just installed.
        rk = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("System"). _
          OpenSubKey("CurrentControlSet").OpenSubKey("Services"). _
          OpenSubKey(ServiceName, True)
        rk.SetValue("Description", ServiceDescription)
        rk.Close()
    End Sub
End Class

Namespace My
    Partial Friend Class MyApplication

    End Class
End Namespace
