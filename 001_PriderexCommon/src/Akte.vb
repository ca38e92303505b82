''' <summary>
''' Starts an external program and passes it a record's key, type, reference, client, system name
''' and edit flag as command-line arguments. The program's install folder comes from the Windows
''' registry. Open checks IsInstalled, which reads that path through GetInstallPath. GetInstallPath
''' asks GetValue for the machine-wide setting first and falls back to the per-user one. Open
''' returns False when no path is found and True once the program has been started, without waiting
''' for it.
''' </summary>
Public Class Akte

    Private Enum RegistrySection
        CurrentUser
        LocalMachine
    End Enum

    Public Function Open(ByVal key As String, ByVal typeName As String, ByVal refType As String, ByVal refKey As String, ByVal clientKey As String, ByVal systemName As String, ByVal openForEdit As Boolean) As Boolean
        Dim result As Boolean = False

        Dim installPath As String = GetInstallPath()

        If IsInstalled() Then

            Dim exe As String = "StarkeAkte.exe"

            Using akteProcess As New Process()

            Dim parameter As String = String.Empty

            ' The arguments become name=value pairs separated by spaces, for example key=42
            ' typeName=A … openForEdit=True, since Boolean.ToString writes True or False.
            parameter += "key=" & key
            parameter += " typeName=" & typeName
            parameter += " refType=" & refType
            parameter += " refKey=" & refKey
            parameter += " clientKey=" & clientKey
            parameter += " systemName=" & systemName
            parameter += " openForEdit=" & openForEdit.ToString

            ' With shell execution off, FileName must name the executable itself, so it is built
            ' from the install folder; that folder also becomes the working directory.
            akteProcess.StartInfo.UseShellExecute = False
            akteProcess.StartInfo.WorkingDirectory = installPath
            akteProcess.StartInfo.Arguments = parameter
            akteProcess.StartInfo.FileName = installPath & "\" & exe

            result = True
            ' Leaving the Using block disposes only the Process object; the started program keeps
            ' running.
            akteProcess.Start()
            End Using

        End If

        Return result
    End Function

    Private Function GetInstallPath() As String
        Dim result As String = String.Empty

        Dim keyName As String = "Software\Starke Akte"
        Dim valueName As String = "InstallPath"

        ' The machine-wide value wins; the per-user key is read only when the first lookup yields
        ' an empty string.
        result = Me.GetValue(RegistrySection.LocalMachine, keyName, valueName)

        If result = String.Empty Then
            result = GetValue(RegistrySection.CurrentUser, keyName, valueName)
        End If

        Return result
    End Function
    Public Function IsInstalled() As Boolean
        Return GetInstallPath() <> String.Empty
    End Function

    Private Function GetValue(ByVal section As RegistrySection, ByVal subKeyName As String, ByVal keyName As String, Optional ByVal defaultValue As String = "") As String
        Dim result As String = String.Empty
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing

        ' Zweig
        Select Case section
            Case RegistrySection.CurrentUser : regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(subKeyName)
            Case RegistrySection.LocalMachine : regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subKeyName)
        End Select

        If Not regKey Is Nothing Then
            ' A missing value returns defaultValue; a missing key leaves the result empty.
            result = CStr(regKey.GetValue(keyName, defaultValue))
            regKey.Close()
        End If
        Return result
    End Function

End Class
