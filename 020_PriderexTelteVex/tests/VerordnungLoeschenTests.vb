Imports Priderex.Common
Imports Xunit

<Collection("Database")>
Public Class VerordnungLoeschenTests

    ''' <summary>
    ''' A prescription whose group appointment was deleted is still in use for the check but has no
    ''' appointment left to take it out of: Löschen asks first, and Nein keeps it.
    ''' </summary>
    <Fact>
    Public Sub PrescriptionOfADeletedGroupAppointmentIsKeptOnNo()
        Using boxes As New MessageBoxes(DialogResult.No)
            Dim pat As Integer = GruppeTerminTests.Patient("Gruppenlos")
            Dim auf As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "V-GL", "@pat_id", pat, "@anzahl", 6, "@datum", Today, "@typ", 1)
            Dim gru As Integer = -Serien.Procedure("PRC_INSERT_GRUPPE", "@name", "Yoga")
            Dim beginn As Date = Today.AddDays(2).AddHours(9)
            Dim ter As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.GRUPPE), "@gru_id", gru,
                                                   "@beginn", beginn, "@ende", beginn.AddHours(1), "@dauer", 60, "@checkpast", False)
            Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", ter, "@gru_id", gru, "@pat_id", pat, "@auf_id", auf)
            Serien.Procedure("PRC_DELETE", "@tablename", "ST_TERMIN", "@prefix", "TER", "@id", ter)
            Using dialog As New AuftragDialog With {.IndexValue = auf}
                Assert.False(dialog.Delete())
            End Using
            Assert.Equal("A", CStr(DbCommand.ExecuteScalar("select AUF_STATUS from ST_AUFTRAG where AUF_ID = " & auf, False)))
            Assert.Contains("Wollen Sie die Verordnung V-GL", boxes.ToString())
        End Using
    End Sub

End Class
