Imports Priderex.Common
Imports Xunit

Public Class DbTerminTests

    <Fact>
    Public Sub OnlyTheBeginTooLateWarningsKeepTheirText()
        Dim err As New DbError With {.OriginalText = "Beginn nach 18:00"}
        Const question As String = vbCrLf & "Wollen Sie den Termin dennoch speichern?"

        err.Error = Fehler.AppointmentBeginTooLateWarning
        Assert.Equal("Beginn nach 18:00" & question, DbTermin.GetWarningMessage(err))
        err.Error = Fehler.AppointmentUrgentBeginTooLateWarning
        Assert.Equal("Dringlicher Behandlungsbedarf: Beginn nach 18:00" & question, DbTermin.GetWarningMessage(err))
        err.Error = Fehler.AppointmentOverlapWarning
        Assert.Equal(question, DbTermin.GetWarningMessage(err))
    End Sub

    ''' <summary>
    ''' One DbTermin asked first about a series (GUID only), then about a single appointment (id only):
    ''' the second answer looks at that appointment alone, not also at the series of the first call.
    ''' </summary>
    <Fact>
    Public Sub ContainsRessourcenByIdIgnoresTheSeriesAskedBefore()
        TelteVexDatabase.Open()
        Dim serie As Guid = Guid.NewGuid()
        DbCommand.ExecuteNonQuery("insert into ST_TERMIN (TER_GUID, TER_MIT_ID) values ('" & serie.ToString() & "', 905)", False)
        Dim einzeln As Guid = Guid.NewGuid()
        DbCommand.ExecuteNonQuery("insert into ST_TERMIN (TER_GUID, TER_MIT_ID) values ('" & einzeln.ToString() & "', 906)", False)
        Dim terId As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select TER_ID from ST_TERMIN where TER_GUID = '" & einzeln.ToString() & "'", False))
        Using termin As New DbTermin()
            Assert.True(termin.ContainsRessourcen(Nothing, serie, 905, DBNull.Value, DBNull.Value))
            Assert.False(termin.ContainsRessourcen(terId, Nothing, 905, DBNull.Value, DBNull.Value))
        End Using
    End Sub

End Class
