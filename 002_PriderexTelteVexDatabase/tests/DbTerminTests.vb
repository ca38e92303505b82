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

End Class
