Namespace OnlineUpdate

    ''' <summary>
    ''' Product names compared with VersionFile.Product. Unknown is the value left in place when the
    ''' JSON has no product.
    ''' </summary>
    Public Class ProductName
        Public Const Unknown As String = "Unbekannt"
        Public Const TelteVex As String = "TelteVex"
    End Class

    Public Class VersionFile
        ''' <summary>
        ''' These defaults are what Deserialize's fallback instance returns, so a failed parse
        ''' reports product Unknown, version 0.0.0.
        ''' </summary>
        Public Property Product As String = ProductName.Unknown
        Public Property Version As String = "0.0.0"
        Public Property DownloadLink As String = ""
        Public Property SetupUrl As String = ""

        ''' <summary>
        ''' These stay Nothing unless the JSON supplies them.
        ''' </summary>
        Public Property Features As Dictionary(Of String, Boolean)
        Public Property Config As Dictionary(Of String, String)

        Public ReadOnly Property DownloadLinkText As String
            Get
                Return String.Format("Neue {0} Version ({1})", Product, Version)
            End Get
        End Property

        Public Function VersionIsHigherThan(versionToCompare As String) As Boolean
            If String.IsNullOrEmpty(versionToCompare) Then
                Throw New ArgumentNullException("versionToCompare")
            End If

            ' System.Version compares part by part as numbers, so "1.10.0" is higher than "1.9.2",
            ' unlike a string compare. A text with fewer than two parts, or with parts that are
            ' not numbers, throws.
            Dim currentVersion As System.Version = System.Version.Parse(Me.Version)
            Dim versionCompare As System.Version = System.Version.Parse(versionToCompare)
            Return currentVersion > versionCompare
        End Function

    End Class

End Namespace
