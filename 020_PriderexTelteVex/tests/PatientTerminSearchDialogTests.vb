Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class PatientTerminSearchDialogTests

    ''' <summary>
    ''' Termin suchen for a patient of the patient task's list, who is booked on the first day: the
    ''' search lists the hits of the other four working days of its 7 days (39 a day) and selects the
    ''' first of them by its key ID.
    ''' </summary>
    <Fact>
    Public Sub SearchListsTheHitsAndSelectsTheFirst()
        Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "TS", "@nachname", "Suche")
        Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "TS23", "@name", "Suchtest", "@dauer", 30)
        Dim patId As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Sucher", "@vorname", "Sina")
        Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.PATIENT), "@beginn", New Date(2031, 4, 7, 12, 0, 0), "@dauer", 30, "@pat_id", patId, "@checkpast", False)
        Using task As New PatientTask
            task.Fill()
        End Using
        Using boxes As New MessageBoxes, dialog As New PatientTerminSearchDialog
            dialog.Show(False)
            dialog.Patient = patId
            dialog.Mitarbeiter = mitId
            Control(Of CalendarComboBase)(dialog, "calDatum").Value = New Date(2031, 4, 7)
            Control(Of Janus.Windows.GridEX.EditControls.EditBox)(dialog, "txtTaskList").Text = "TS23"
            Control(Of Button)(dialog, "btnSearch").PerformClick()
            Dim treffer As GridExBase = Control(Of GridExBase)(dialog, "grdTermin")
            Assert.Equal(4 * 39, CType(treffer.DataSource, DataSet).Tables("SUCHE").Rows.Count)
            Assert.Equal(40, CInt(treffer.SelectedIndex))
            Assert.Equal(New Date(2031, 4, 8, 8, 0, 0), CDate(treffer.GetValue("TER_BEGINN")))
        End Using
    End Sub

End Class
