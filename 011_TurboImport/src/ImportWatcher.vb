' Polls a configured folder on a timer and imports each matching file into the database. The
' constructor first points Database.XmlDll at the practice ini and sets the XmlInterface ini. In
' single-import mode it then runs one pass at once; otherwise Start and Stop switch the timer
' whose Elapsed event runs the pass. Each file becomes a RecordList, and every record is written
' once for each configured mandant.
Imports System.Configuration.Install
Imports System.IO
Imports Priderex.TelteVex

Public Class ImportWatcher
    Private WithEvents tmWatch As New Timers.Timer

    Public Sub New(Optional ByVal singleImport As Boolean = False)
        ' The records' sync to Starke Praxis goes through Database's XmlDll, on the ini [StarkePraxis] names.
        Database.Database.XmlDll = StarkePraxis.XmlDllFactory.GetDll("dll", False, "")
        Database.Database.XmlDll.SetIniFile(Settings.PraxisIni)
        If Not singleImport Then
            XmlInterface.IniFileName = Settings.IniFileName
            ' Settings.Interval is in seconds and the timer wants milliseconds, so 30 becomes
            ' 30000.
            tmWatch.Interval = Settings.Interval * 1000
        Else
            XmlInterface.IniFileName = Settings.IniFileName
            WatchFolder(Nothing, Nothing)
        End If
    End Sub


    Public Sub Start()
        tmWatch.Enabled = True
    End Sub

    Public Sub [Stop]()
        tmWatch.Enabled = False
    End Sub

    Private Sub WatchFolder(sender As Object, e As Timers.ElapsedEventArgs) Handles tmWatch.Elapsed
        Dim path As String = Settings.GdtFolder
        Dim filter As String = Settings.ExportFile
        Dim files() As String = IO.Directory.GetFiles(path, filter)
        For Each f As String In files
            ImportFile(f)
        Next
    End Sub

    Dim _Importing As Boolean
    Private Sub ImportFile(ByVal filename As String)
        If Not _Importing Then
            _Importing = True
            Try
                Dim exportfile As String = Settings.ImportFile
                Dim list As New RecordList(filename)
                ' Mandant holds a comma-separated list: "1, 2" gives two writes per record, each
                ' name trimmed.
                Dim mandanten As String() = Settings.Mandant.Split(","c)
                For Each record As Record In list
                    For Each mandant As String In mandanten
                        record.ToDatabase(mandant.Trim)
                    Next
                Next
                ' The file is deleted only after every record and mandant succeeded. After an
                ' exception it stays and is found again on the next pass.
                Kill(filename)
            Catch ex As Exception
                MsgBox("Es ist ein Fehler beim Import aufgetreten: " & ex.ToString)
            End Try
            _Importing = False
        End If
    End Sub

End Class
