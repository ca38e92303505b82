Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class TerminSuchenTests

    ''' <summary>
    ''' Termin suchen from today (the dialog's start) offers no time that is already past: on a
    ''' working day after 8:00 none of the times from 8:00 to now.
    ''' </summary>
    <Fact>
    Public Sub SearchFromTodayOffersNoPastTime()
        Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "JETZT", "@name", "Ab jetzt", "@dauer", 30)
        CalendarFormTests.Mitarbeiter("JZ")
        Dim pat As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Jetzt", "@vorname", "Jana")
        Using task As New PatientTask
            task.Fill()
        End Using
        Using boxes As New MessageBoxes, dialog As New PatientTerminSearchDialog
            dialog.Show(False)
            dialog.Patient = pat
            Control(Of Janus.Windows.GridEX.EditControls.EditBox)(dialog, "txtTaskList").Text = "JETZT"
            Dim start As Date = Date.Now
            Control(Of Button)(dialog, "btnSearch").PerformClick()
            Dim treffer As DataTable = CType(Control(Of GridExBase)(dialog, "grdTermin").DataSource, DataSet).Tables("SUCHE")
            Assert.NotEmpty(treffer.Rows)
            Assert.All(treffer.Rows.Cast(Of DataRow), Sub(row) Assert.True(CDate(row("TER_BEGINN")) >= start, CStr(row("TER_BEGINN"))))
        End Using
    End Sub

End Class
