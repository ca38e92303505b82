Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class TerminGridTests

    ''' <summary>Kalender → Termine: an appointment's row carries its day for the Tag and Datum columns and the export.</summary>
    <Fact>
    Public Sub ListedAppointmentShowsItsDay()
        Dim beginn As New Date(2031, 2, 4, 10, 15, 0)
        Dim patId As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Tagmann", "@vorname", "Tina")
        Dim id As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.PATIENT), "@pat_id", patId, "@beginn", beginn, "@ende", beginn.AddMinutes(30),
                                              "@dauer", 30, "@checkpast", False)
        Using boxes As New MessageBoxes, grid As New TerminGrid
            grid.Show(False)
            Control(Of CalendarComboBase)(grid, "calBeginn").Value = beginn.Date
            Control(Of CalendarComboBase)(grid, "calEnde").Value = beginn.Date.AddDays(1)
            grid.Fill()
            Dim termine As DataTable = CType(Control(Of GridExBase)(grid, "grdTermin").DataSource, DataSet).Tables("ST_TERMIN")
            Assert.Equal(beginn.Date, CDate(termine.Select("TER_ID = " & id)(0)("TER_DATUM")))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
