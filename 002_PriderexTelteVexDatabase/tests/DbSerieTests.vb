Imports Xunit

Public Class DbSerieTests

    ''' <summary>
    ''' Serien verlängern at the start: the start takes the series lock and, asking again, keeps it.
    ''' </summary>
    <Fact>
    Public Sub SeriesLockIsTakenAndKeptByItsHolder()
        TelteVexDatabase.Open()
        Dim holder As Guid = Guid.NewGuid()
        Try
            Assert.True(DbSerie.SetLock(holder))
            Assert.True(DbSerie.SetLock(holder))
        Finally
            DbSerie.ReleaseLock()
        End Try
    End Sub

End Class
