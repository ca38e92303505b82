Imports Priderex.Common

''' <summary>
''' The database-wide lock around the schema update, kept like DbSerie's series lock in an
''' ST_AUSWAHL row, here with AUS_GRUPPE 'UpdateLock': the owner guid in AUS_NAME and the claim
''' time (dd.MM.yyyy HH:mm) in AUS_WERT, both empty while the lock is free. A claim older than 24
''' hours counts as free.
''' </summary>
Public NotInheritable Class DBUpdate

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Clears the lock no matter which guid holds it.
    ''' </summary>
    Public Shared Sub ReleaseLock()
        DbCommand.ExecuteNonQuery("UPDATE ST_AUSWAHL SET AUS_NAME = '', AUS_WERT = '' WHERE AUS_GRUPPE = 'UpdateLock'", False)
    End Sub

    ''' <summary>
    ''' True when this guid holds the lock, also when it held it already; False when another
    ''' guid holds an unexpired claim or the row cannot be read.
    ''' </summary>
    Public Shared Function SetLock(ByVal guid As Guid) As Boolean
        Dim dts As New DbDataSet
        Dim dbcLock As New DbCommand("SELECT TOP 1 * FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'UpdateLock'")
        dbcLock.ShowErrors = False
        dbcLock.Fill(dts.DataSet)
        If dbcLock.HasErrors Then
            Return False
        End If

        Dim owner As String = ""
        If dts.Rows.Count = 0 Then
            DbCommand.ExecuteNonQuery("INSERT ST_AUSWAHL (AUS_GRUPPE, AUS_TYP, AUS_FOLGE, AUS_NAME, AUS_WERT) SELECT 'UpdateLock', 0, 0, '', ''", False)
        Else
            owner = dts.GetString("AUS_NAME")
            Dim lockGuid As Guid
            Dim lockTime As Date
            If Guid.TryParse(owner, lockGuid) AndAlso lockGuid = guid Then
                Return True
            End If
            If owner > "" AndAlso Date.TryParseExact(dts.GetString("AUS_WERT"), "dd.MM.yyyy HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, lockTime) AndAlso Now.Subtract(lockTime).TotalMinutes < 1440 Then
                Return False
            End If
        End If

        ' The claim only takes effect while the row still holds the owner read above, so of two
        ' processes claiming at once only one succeeds. An empty text cannot be passed as a
        ' parameter (DbParameter stores it as DBNull), so a free lock is matched on ''.
        Dim dbcClaim As New DbCommand("UPDATE ST_AUSWAHL SET AUS_NAME = ?, AUS_WERT = ? WHERE AUS_GRUPPE = 'UpdateLock' AND AUS_NAME = " & If(owner = "", "''", "?"))
        dbcClaim.Parameters.Add(New DbParameter("@guid", guid.ToString()))
        dbcClaim.Parameters.Add(New DbParameter("@zeit", Now.ToString("dd.MM.yyyy HH:mm", Globalization.CultureInfo.InvariantCulture)))
        If owner > "" Then
            dbcClaim.Parameters.Add(New DbParameter("@owner", owner))
        End If
        dbcClaim.ShowErrors = False
        dbcClaim.ExecuteNonQuery()

        Return DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT AUS_NAME FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'UpdateLock'", False)) = guid.ToString()
    End Function

End Class
