Imports System.IO

Namespace OnlineUpdate

    ''' <summary>
    ''' Checks for a new program version and downloads a setup file
    ''' </summary>
    Public Class Updater

        ''' <summary>
        ''' The on/off switch is read from ST_AUSWAHL under this group and name, and "True" is used
        ''' when no row or value exists.
        ''' </summary>
        Private Const SettingName As String = "OnlineUpdate"
        Private Const SettingGroup As String = "Global"
        Private Const SettingDefault As String = "True"

        ''' <summary>
        ''' Shared by Cancel and DownloadSetup. A cancelled source is replaced at the next download
        ''' so that download can run.
        ''' </summary>
        Private _CancellationTokenSource As New Threading.CancellationTokenSource
        Private _VersionFile As VersionFile = Nothing

        Public ReadOnly Property Enabled As Boolean
            Get
                ' Each read runs a database query, and nothing is cached.
                Return GlobalSettingValue()
            End Get
        End Property

        Public ReadOnly Property VersionFile As VersionFile
            Get
                ' Reading this before DownloadVersionFile or NewVersionAvailable throws.
                If (_VersionFile Is Nothing) Then
                    Throw New InvalidOperationException("The current program version wasn't checked. Please execute NewVersionAvailable first.")
                End If
                Return _VersionFile
            End Get
        End Property

        ''' <summary>
        ''' Shared by all instances. The constructor writes its backing field, so the last Updater
        ''' created decides which URL UpdateCheck picks.
        ''' </summary>
        Public Shared Property TestConfig As Boolean = False

        Public Sub New(Optional testConfig As Boolean = False)
            _TestConfig = testConfig
        End Sub

        Public Sub DownloadVersionFile()
            ' Always fetches again and replaces any cached file.
            _VersionFile = New UpdateCheck().DownloadVersionFile()
        End Sub

        ''' <summary>
        ''' Checks if a new version is available
        ''' </summary>
        ''' <param name="version">Current Version of the program</param>
        ''' <returns>True, if a newer version is available</returns>
        Public Function NewVersionAvailable(version As String) As Boolean
            If String.IsNullOrEmpty(version) Then
                Throw New ArgumentNullException("version")
            End If

            If _VersionFile Is Nothing Then
                ' The file is fetched once and reused by later calls. Network or status errors
                ' from UpdateClient propagate.
                _VersionFile = New UpdateCheck().DownloadVersionFile()
            End If
            ' Example: a file with product TelteVex and version 2.1.0 against "2.0.5" gives True.
            ' A file that could not be parsed keeps product Unknown and gives False.
            Return _VersionFile.Product = ProductName.TelteVex AndAlso
                _VersionFile.VersionIsHigherThan(version)
        End Function

        Public Sub Cancel()
            If _CancellationTokenSource IsNot Nothing Then
                _CancellationTokenSource.Cancel()
            End If
        End Sub

        Private Function GlobalSettingValue() As Boolean
            Dim Select_SQL As String = ""
            ' The inner isnull covers a NULL value and the outer one covers a missing row, so both
            ' give the default "True".
            Select_SQL &= "select isnull("
            Select_SQL &= "(select top 1 isnull(AUS_WERT, 'True')"
            Select_SQL &= " from ST_AUSWAHL"
            Select_SQL &= String.Format(" where AUS_GRUPPE = '{0}' and AUS_NAME = '{1}')", SettingGroup, SettingName)
            Select_SQL &= String.Format(", '{0}')", SettingDefault)

            Dim result As Boolean
            Try
                result = DataConvert.ReadBoolean(DbCommand.ExecuteScalar(Select_SQL, True))
            Catch ex As Exception
                ' Any query or conversion error is read as disabled.
                result = False
            End Try
            Return result
        End Function

        Private Class UpdateCheck

            Private ReadOnly VersionFileUrl As Uri
            Private UpdateClient As UpdateClient = Nothing

            Public Sub New()
                If TestConfig Then
                    VersionFileUrl = New Uri("http://download.updates.example/TelteVex/version.json")
                Else
                    VersionFileUrl = New Uri("https://download.updates.example/TelteVex/version.json")
                End If
                ' UpdateClient gets only scheme and host, and DownloadVersionFile passes the path
                ' separately through LocalPath.
                UpdateClient = New UpdateClient(VersionFileUrl.GetLeftPart(UriPartial.Authority))
            End Sub

            Public Function DownloadVersionFile() As VersionFile
                Return UpdateClient.Download(Of VersionFile)(VersionFileUrl.LocalPath)
            End Function

            Public Async Function DownloadSetupFile(url As Uri, ct As Threading.CancellationToken, progress As IProgress(Of Integer)) As Task(Of SetupFile)
                ' The saved file name is the last segment of the URL path.
                Dim fileName As String = Path.GetFileName(url.LocalPath)
                Dim bytes As Byte() = Await UpdateClient.DownloadData(url, ct, progress)
                Return New SetupFile(fileName, bytes)
            End Function

        End Class

        ''' <summary>
        ''' Downloads the current setup file in a background task
        ''' </summary>
        ''' <param name="url">Url of the setup file</param>
        ''' <param name="progress">Progress in percent</param>
        ''' <returns>Setup file as a byte array</returns>
        Public Async Function DownloadSetup(url As String, progress As IProgress(Of Integer)) As Task(Of SetupFile)
            If _CancellationTokenSource.IsCancellationRequested Then
                _CancellationTokenSource = New Threading.CancellationTokenSource
            End If
            ' Each call builds a new UpdateCheck, so it uses the current TestConfig value.
            Return Await New UpdateCheck().DownloadSetupFile(New Uri(url), _CancellationTokenSource.Token, progress)
        End Function

    End Class

End Namespace
