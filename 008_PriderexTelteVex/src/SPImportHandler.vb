''' <summary>
''' Runs one import at a time and queues the rest. ImportFile either imports at once or, while
''' another import is active, adds the file to lstFiles and starts a 3-second timer. CheckQueue then
''' takes queued files in order. The lock on lstFiles guards both the list and ActiveFlag. Imports
''' run outside that lock so new files can still be queued.
''' </summary>
Public Class SPImportHandler
    Inherits MarshalByRefObject
    Implements IImport

    Private ActiveFlag As Boolean = False
    Private importClass As SPImport = Nothing
    Private ImportTimer As System.Timers.Timer
    Private FileCheckTimer As System.Timers.Timer
    Private lstFiles As ArrayList
    Private Log As System.Windows.Forms.Control = Nothing

    Public Sub New()

        MyBase.New()

        importClass = New SPImport
        lstFiles = New ArrayList
        FileCheckTimer = New System.Timers.Timer
        FileCheckTimer.Interval = 3000
        FileCheckTimer.Enabled = False
        AddHandler FileCheckTimer.Elapsed, AddressOf CheckQueue
    End Sub


    Public Sub ImportFile(ByVal fileName As String) Implements IImport.ImportFile
        Dim startNow As Boolean = False
        Try
            ' Testing and setting ActiveFlag under one lock stops two callers from both starting
            ' an import.
            SyncLock lstFiles
                If ActiveFlag Then
                    lstFiles.Add(fileName)
                    FileCheckTimer.Enabled = True
                Else
                    ActiveFlag = True
                    startNow = True
                End If
            End SyncLock
            If startNow Then
                ' The Boolean result of Import is not used.
                importClass.Import(fileName)
                SyncLock lstFiles
                    ActiveFlag = False
                End SyncLock
            End If
        Catch ex As Exception
            ' Only the caller that set ActiveFlag clears it, so a queued call never resets
            ' another's flag.
            If startNow Then
                SyncLock lstFiles
                    ActiveFlag = False
                End SyncLock
            End If
            MsgBox("Es ist ein Fehler beim Importieren von " & fileName & " aufgetreten: " & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub

    Public Sub SetIniFileName(ByVal fileName As String) Implements IImport.SetIniFileName

        ' Passes the same name to both XmlInterface and Main.XmlDll.
        XmlInterface.IniFileName = fileName
        Priderex.TelteVex.Main.XmlDll.SetIniFile(fileName)

    End Sub

    Private Sub CheckQueue(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        Dim nextFile As String = Nothing
        SyncLock lstFiles
            If lstFiles.Count > 0 Then

                If Not ActiveFlag Then

                    ActiveFlag = True
                    ' The head is read but not removed until its import ends. It stays in the
                    ' queue while running.
                    nextFile = lstFiles(0).ToString

                End If

            Else
                ' An empty queue stops the timer until ImportFile queues again.
                FileCheckTimer.Enabled = False
            End If
        End SyncLock

        If nextFile IsNot Nothing Then
            importClass.Import(nextFile)
            SyncLock lstFiles
                lstFiles.RemoveAt(0)
                ActiveFlag = False
            End SyncLock
        End If

    End Sub

End Class
