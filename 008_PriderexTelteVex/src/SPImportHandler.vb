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
        FileCheckTimer.Enabled = True
        AddHandler FileCheckTimer.Elapsed, AddressOf CheckQueue
    End Sub


    Public Sub ImportFile(ByVal fileName As String) Implements IImport.ImportFile
        Try
            If ActiveFlag Then
                lstFiles.Add(fileName)
            Else
                ActiveFlag = True
                importClass.Import(fileName)
                ActiveFlag = False
            End If
        Catch ex As Exception
            ActiveFlag = False
            MsgBox("Es ist ein Fehler beim Importieren von " & fileName & " aufgetreten: " & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub

    Public Sub SetIniFileName(ByVal fileName As String) Implements IImport.SetIniFileName

        XmlInterface.IniFileName = fileName
        Priderex.TelteVex.Main.XmlDll.SetIniFile(fileName)

    End Sub

    Private Sub CheckQueue(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        If lstFiles.Count > 0 Then

            If Not ActiveFlag Then

                ActiveFlag = True
                importClass.Import(lstFiles(0).ToString)
                lstFiles.RemoveAt(0)
                ActiveFlag = False

            End If

        End If

    End Sub

End Class
