Imports Priderex.Common
Imports Priderex.Control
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

    ''' <summary>
    ''' A Barverkauf prescription opened and saved again with a text is still Barverkauf (AUF_TYP 3).
    ''' </summary>
    <Fact>
    Public Sub CashSaleStaysACashSaleWhenSaved()
        Using boxes As New MessageBoxes
            Dim pat As Integer = GruppeTerminTests.Patient("Barkauf")
            Dim auf As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "V-BV", "@pat_id", pat, "@anzahl", 6, "@datum", Today, "@typ", 3)
            Using dialog As New AuftragDialog With {.IndexValue = auf}
                dialog.Show(False)
                Control(Of TextBoxBase)(dialog, "txtText").Text = "bar bezahlt"
                Assert.Equal(DialogBaseResult.OK, dialog.Accept())
            End Using
            Assert.Equal(3, CInt(DbCommand.ExecuteScalar("select AUF_TYP from ST_AUFTRAG where AUF_ID = " & auf, False)))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
