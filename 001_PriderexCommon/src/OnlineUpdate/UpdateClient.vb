Imports RestSharp
Imports RestSharp.Deserializers
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Threading

Namespace OnlineUpdate

    Public Class UpdateClient

        ''' <summary>
        ''' Default timeout in milliseconds for both clients when the constructor gets none;
        ''' RequestTimeout is then set on each RestSharp request.
        ''' </summary>
        Private Const ServerTimeout As Integer = 1000
        Private Const RequestTimeout As Integer = 2000
        ''' <summary>
        ''' Buffer size in bytes for each CopyToAsync read when streaming a download.
        ''' </summary>
        Private Const BufferSize As Integer = 81920

        Private restClient As RestClient = Nothing
        Private httpClient As HttpClient = Nothing
        Private baseUrl As String = ""

        Public Sub New(baseUrl As String, Optional timeout As Integer = ServerTimeout)
            'm: enable TLS 1.2
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            ' The protocol setting above applies to the whole process, so every
            ' ServicePointManager connection in the application uses TLS 1.2, not only this
            ' client's.
            Me.baseUrl = baseUrl
            restClient = New RestClient(baseUrl) With {
                .Timeout = timeout
            }
            httpClient = New HttpClient() With {
                .Timeout = TimeSpan.FromMilliseconds(timeout)
            }
        End Sub

        ''' <summary>
        ''' Sends a GET to the path under baseUrl. Any status other than 200 throws
        ''' InvalidOperationException. A body that cannot be parsed still returns a new default T.
        ''' </summary>
        Public Function Download(Of T As New)(url As String) As T
            Dim request As RestRequest = CreateRequest(url)
            Dim response As IRestResponse = ExecuteRequest(request)
            Return Deserialize(Of T)(response)
        End Function

        ''' <summary>
        ''' Turns byte counts into whole percent, treating each value as bytes read so far: 512 of
        ''' 2048 gives 25. Nothing is reported when Content-Length is missing or zero.
        ''' </summary>
        Private Function CreateProgress(progress As IProgress(Of Integer), response As HttpResponseMessage) As IProgress(Of Long)
            Dim totalBytes As Long? = response.Content.Headers.ContentLength
            Return New Progress(Of Long)(Sub(bytesRead)
                                             If totalBytes.HasValue AndAlso totalBytes.Value > 0 Then
                                                 progress.Report(CInt(CSng(bytesRead) / CSng(totalBytes.Value) * 100.0F))
                                             End If
                                         End Sub)
        End Function

        Private Function CreateRequest(url As String, Optional method As Method = Method.GET) As RestRequest
            Dim request As New RestRequest(url, method) With {
                .Timeout = RequestTimeout
            }
            ' Asks servers and proxies for a fresh copy, so a changed version file is seen at
            ' once.
            request.AddHeader("cache-control", "no-cache")
            Return request
        End Function

        Private Function Deserialize(Of T As New)(response As IRestResponse) As T
            Dim result As T
            Try
                result = New JsonDeserializer().Deserialize(Of T)(response)
            Catch ex As Exception
                ' Callers cannot tell a failed parse from a file that only holds default values.
                result = Activator.CreateInstance(Of T)()
            End Try
            Return result
        End Function

        Private Function ExecuteRequest(request As RestRequest) As IRestResponse
            Dim response As IRestResponse = restClient.Execute(request)
            ' Only 200 counts as success. The status name becomes the exception message.
            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New InvalidOperationException(response.StatusCode.ToString())
            End If
            Return response
        End Function

        Public Async Function DownloadData(url As Uri, ct As CancellationToken, progress As IProgress(Of Integer)) As Task(Of Byte())
            Dim bytes As Byte()
            ' ResponseHeadersRead returns once headers arrive, so Content-Length is known before
            ' the body is streamed with progress.
            Using response As HttpResponseMessage = Await httpClient.GetAsync(url, HttpCompletionOption.ResponseHeadersRead, ct)
                If response.StatusCode <> HttpStatusCode.OK Then
                    Throw New InvalidOperationException($"Server responded with statusCode: {response.StatusCode}")
                End If
                Using httpStream As Stream = Await response.Content.ReadAsStreamAsync()
                    Using memoryStream As New MemoryStream()
                        Await httpStream.CopyToAsync(memoryStream, BufferSize, ct, CreateProgress(progress, response))
                        bytes = memoryStream.ToArray()
                    End Using
                End Using
            End Using
            Return bytes
        End Function

    End Class

End Namespace
