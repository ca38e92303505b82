''' <summary>
''' Writes the message with the given entry type to the Windows event log under the source
''' TurboImport, but only when eventLog is true.
''' </summary>
Public Class EventLogger
    Public Shared Sub MakeEntry(ByVal typ As EventLogEntryType, ByVal message As String, Optional ByVal eventLog As Boolean = True, Optional ByVal databaseLog As Boolean = True)
        If eventLog Then
            System.Diagnostics.EventLog.WriteEntry("TurboImport", message, typ)
        End If
    End Sub
End Class
