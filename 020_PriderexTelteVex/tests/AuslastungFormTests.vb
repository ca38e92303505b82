Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class AuslastungFormTests

    ''' <summary>
    ''' Extras → Auslastung for one week: the employee's row holds the planned minutes of the five
    ''' working days and the booked minutes of its appointment, with resource, name, date and the
    ''' appointment's type and status for the pivot's fields.
    ''' </summary>
    <Fact>
    Public Sub WeekShowsPlannedAndBookedMinutesOfTheEmployee()
        Dim mitId As Integer = Plaene.Mitarbeiter("AU")
        Dim montag As New Date(2031, 4, 7)
        Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.VERWALTUNG), "@beginn", montag.AddHours(9), "@ende", montag.AddHours(10),
                         "@dauer", 60, "@mit_id", mitId, "@checkpast", False)
        Using boxes As New MessageBoxes, form As New AuslastungForm
            Control(Of CalendarComboBase)(form, "calBeginn").Value = montag
            Control(Of CalendarComboBase)(form, "calEnde").Value = montag.AddDays(6)
            form.Fill()
            Dim rows As DataRow() = CType(Control(Of DevExpress.XtraPivotGrid.PivotGridControl)(form, "grdAuslastung").DataSource, DataSet).
                Tables("AUSLASTUNG").Select("KURZ = 'AU'")
            Assert.Equal(5 * 480, rows.Sum(Function(row) CInt(row("PLAN"))))
            Dim termin As DataRow = rows.Single(Function(row) CInt(row("IST")) > 0)
            Assert.Equal({"Mitarbeiter", "Plan AU", "60", "07.04.2031", "15", "Verwaltung"},
                         {CStr(termin("ART")), CStr(termin("NAME")), CStr(termin("IST")), CDate(termin("DATUM")).ToString("dd.MM.yyyy"),
                          CStr(termin("WOCHE")), CStr(termin("TYP"))})
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
