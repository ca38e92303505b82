Imports Priderex.Control
Imports Xunit

''' <summary>
''' The Database collection keeps this test from running in parallel with the other tests in that
''' collection.
''' </summary>
<Collection("Database")>
Public Class PlanSchichtwechselDialogTests

    ''' <summary>
    ''' Schichtwechsel of an employee: a shift change added for Tuesdays from a date (Hinzufügen,
    ''' answered in PlanSchichtwechselInsertDialog) is kept with OK and listed again with its date
    ''' and weekday.
    ''' </summary>
    <Fact>
    Public Sub AddedShiftChangeIsKeptWithDateAndWeekday()
        Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "SW", "@nachname", "Schicht")
        ' 6 May 2031 is a Tuesday, matching the weekday chosen in Answer.
        Dim ab As New Date(2031, 5, 6)
        ' When btnAdd opens the insert dialog, it is filled and confirmed by Answer.
        Using answers As New DialogAnswer(Of PlanSchichtwechselInsertDialog)(Sub(form) Answer(form, ab)), dialog As New PlanSchichtwechselDialog With {.Mitarbeiter = mitId}
            dialog.Show(False)
            Control(Of Button)(dialog, "btnAdd").PerformClick()
            ' Accept stores the added change for the new employee.
            Assert.Equal(DialogBaseResult.OK, dialog.Accept())
        End Using
        Using dialog As New PlanSchichtwechselDialog With {.Mitarbeiter = mitId}
            dialog.Show(False)
            ' The new employee has only this one change, so it is the first row.
            Dim row As DataRow = CType(Control(Of GridExBase)(dialog, "grdPlan").DataSource, DataSet).Tables(0).Rows(0)
            ' Dates are compared through ToString, so date, weekday name and the 06:00 start are
            ' all checked as displayed.
            Assert.Equal({ab.ToString(), "Dienstag", ab.AddHours(6).ToString()}, {CDate(row("DATUM")).ToString(), CStr(row("WOCHENTAG")), CDate(row("PLA_BEGINN")).ToString()})
        End Using
    End Sub

    Private Shared Sub Answer(form As PlanSchichtwechselInsertDialog, ab As Date)
        ' Weekday value 2, which the list shows back as Dienstag.
        Control(Of DbMultiColumnCombo)(form, "cboWochentag").Value = 2
        Control(Of CalendarComboBase)(form, "calDatum").Value = ab
        Control(Of CalendarComboBase)(form, "calBeginn").Value = ab.AddHours(6)
        ' OK closes the insert dialog and hands the change to PlanSchichtwechselDialog.
        Control(Of Button)(form, "btnOK").PerformClick()
    End Sub

End Class
