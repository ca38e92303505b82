Imports System.Configuration.Install
Imports System.Reflection
Imports System.ServiceProcess

''' <summary>
''' Installs and removes the services an assembly's installers (RunInstaller) describe, and
''' starts and stops them by the names those installers give.
''' </summary>
Public Class InstallUtil

    ''' <summary>
    ''' ManagedInstallerClass.InstallHelper runs the installers of the assembly file at asm.Location
    ''' as installutil does, and throws when the installation fails.
    ''' </summary>
    Public Shared Sub Install(asm As Assembly)
        ManagedInstallerClass.InstallHelper(New String() {asm.Location})
    End Sub

    Public Shared Sub UnInstall(asm As Assembly)
        ' The "/u" switch in front of the path makes the same helper uninstall what Install put
        ' in.
        ManagedInstallerClass.InstallHelper(New String() {"/u", asm.Location})
    End Sub

    Public Shared Sub Start(asm As Assembly)
        For Each name As String In ServiceNames(asm)
            Using sc As New ServiceController(name)
                sc.Start()
                ' Services start one after another in the order ServiceNames finds them;
                ' WaitForStatus throws a timeout exception if one is not running within 30
                ' seconds, and the later ones are then not started.
                sc.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Throws when a service is not running.
    ''' </summary>
    Public Shared Sub [Stop](asm As Assembly)
        For Each name As String In ServiceNames(asm)
            Using sc As New ServiceController(name)
                sc.Stop()
                sc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
            End Using
        Next
    End Sub

    Public Shared Sub ReStart(asm As Assembly)
        For Each name As String In ServiceNames(asm)
            Using sc As New ServiceController(name)
                ' Unlike [Stop], a service that is already stopped is left alone here, so it does
                ' not throw.
                If sc.Status <> ServiceControllerStatus.Stopped Then
                    sc.Stop()
                    sc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
                End If
            End Using
        Next
        ' By now every named service is stopped, so Start meets none that is still running.
        Start(asm)
    End Sub

    Private Shared Function ServiceNames(asm As Assembly) As List(Of String)
        Dim names As New List(Of String)
        For Each t As Type In asm.GetTypes
            ' Only concrete Installer types that carry RunInstallerAttribute are looked at; the
            ' service names come from them, not from the services installed on the machine.
            If GetType(Installer).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso t.GetCustomAttributes(GetType(ComponentModel.RunInstallerAttribute), False).Length > 0 Then
                ' Each installer is built with its parameterless constructor just to read its
                ' Installers; only its direct children are checked, and any that are not
                ' ServiceInstallers are skipped.
                For Each i As Installer In CType(Activator.CreateInstance(t), Installer).Installers
                    If TypeOf i Is ServiceInstaller Then names.Add(CType(i, ServiceInstaller).ServiceName)
                Next
            End If
        Next
        Return names
    End Function

End Class
