''' <summary>
''' Deletes old rows from three log tables. Each delete runs only if Database.Exists reports its
''' table, so databases without a table are skipped. The methods are independent and can be called
''' in any order.
''' </summary>
Public Class DbLog

    Public Shared Sub ClearSTO()
        If Database.Exists("LOG") Then
            ' Keeps 30 days of log rows, and errors from the delete are not shown.
            Dim CmdClearSTO As New Common.DbCommand("DELETE FROM dbo.Log WHERE DATUM < DATEADD(DAY, -30, GETDATE())") With {.ShowErrors = False}
            CmdClearSTO.ExecuteNonQuery()
        End If
    End Sub

    Public Shared Sub ClearErrorLog()
        If Database.Exists("ERRORLOG") Then
            Dim CmdClearErrorLog As New Common.DbCommand("DELETE FROM dbo.Errorlog WHERE CREATED < DATEADD(YEAR, -1, GETDATE())") With {.ShowErrors = False}
            CmdClearErrorLog.ExecuteNonQuery()
        End If
    End Sub

    Public Shared Sub ClearProtokoll()
        If Database.Exists("ST_TERMIN_PROTOKOLL") Then
            Dim CmdClearProtokoll As New Common.DbCommand("DELETE FROM dbo.ST_TERMIN_PROTOKOLL WHERE TER_BEGINN < DATEADD(YEAR, -1, GETDATE())") With {.ShowErrors = False}
            CmdClearProtokoll.ExecuteNonQuery()
        End If
    End Sub

End Class
