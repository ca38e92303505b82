Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Threading

Namespace OnlineUpdate

    ''' <summary>
    ''' Adds a CopyToAsync overload that takes a progress reporter alongside the buffer size and
    ''' cancellation token.
    ''' </summary>
    Public Module StreamExtensions

        ''' <summary>
        ''' Copies the stream like Stream.CopyToAsync and reports the bytes copied so far after
        ''' each block.
        ''' </summary>
        <Extension>
        Public Async Function CopyToAsync(source As Stream, destination As Stream, bufferSize As Integer, cancellationToken As CancellationToken, progress As IProgress(Of Long)) As Task
            Dim buffer(bufferSize - 1) As Byte
            Dim totalBytesRead As Long = 0
            Dim bytesRead As Integer = Await source.ReadAsync(buffer, 0, buffer.Length, cancellationToken)
            While bytesRead > 0
                Await destination.WriteAsync(buffer, 0, bytesRead, cancellationToken)
                totalBytesRead += bytesRead
                ' The report carries the running total, not the block size: blocks of 4096 and
                ' 1000 bytes report 4096, then 5096. With progress Nothing nothing is reported.
                progress?.Report(totalBytesRead)
                ' The loop ends on the first read that returns 0, the end of the source. The
                ' cancellation token goes to every read and write.
                bytesRead = Await source.ReadAsync(buffer, 0, buffer.Length, cancellationToken)
            End While
        End Function

    End Module

End Namespace
