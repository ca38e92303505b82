Imports System.Reflection
Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

''' <summary>
''' The Database collection keeps this class from running in parallel with the other classes in that
''' collection.
''' </summary>
<Collection("Database")>
Public Class SeriesFolderTests

    ''' <summary>
    ''' Kalender → Serien, Neu: an administrative series of three weekly dates, booked and kept in
    ''' SerieBuchenDialog, closes the insert dialog with OK and gives the series' first appointment.
    ''' </summary>
    <Fact>
    Public Sub SeriesBookedFromTheSeriesFolderClosesTheInsertDialog()
        ' grid.Insert blocks while the insert dialog is open, so the timer's ticks play the user
        ' inside that modal loop.
        Using boxes As New MessageBoxes, grid As New SerieGrid, driver As New Timer With {.Interval = 300}
            Dim start As Date = Today.AddDays(2)
            Dim dialog As TerminInsertDialog = Nothing
            AddHandler driver.Tick,
                Sub()
                    ' SerieBuchenDialog is checked first, so it is kept with OK whenever it is
                    ' showing.
                    Dim buchen As SerieBuchenDialog = Application.OpenForms.OfType(Of SerieBuchenDialog).FirstOrDefault(Function(f) f.Visible)
                    If buchen IsNot Nothing Then
                        Control(Of Button)(buchen, "btnOK").PerformClick()
                    ElseIf dialog Is Nothing Then
                        ' Ticks simply return until the insert dialog is visible.
                        dialog = Application.OpenForms.OfType(Of TerminInsertDialog).FirstOrDefault(Function(f) f.Visible)
                        If dialog Is Nothing Then Return
                        ' As the series dialog hands its pattern over (Serie → OK).
                        Using pattern As New AppointmentPattern With {.StartDate = start, .Beginn = start.AddHours(9), .Dauer = 30, .EndCount = 3, .EndDate = New Date(0)}
                            pattern.Create()
                            ' The private field is given the pattern that the series dialog would
                            ' hand over.
                            GetType(TerminInsertDialog).GetField("m_Serienmuster", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(dialog, pattern.GetValues())
                        End Using
                        Control(Of ComboBox)(dialog, "cboTyp").SelectedIndex = 3
                        Control(Of TextBoxBase)(dialog, "txtText").Text = "Teamsitzung"
                        ' Dirty is set so that Accept saves.
                        dialog.Dirty = True
                        ' Accept is queued so that this tick handler returns before it runs.
                        dialog.BeginInvoke(Sub() dialog.Accept())
                    ElseIf dialog.Visible AndAlso Not Application.OpenForms.OfType(Of Form).Any(Function(f) f.Modal AndAlso f IsNot dialog AndAlso f.Visible) Then
                        ' Still open after Speichern: the user gives up, without saving.
                        dialog.Dirty = False
                        ' Cancelling makes Insert return Nothing, which the assert below reports
                        ' together with any box text.
                        dialog.Cancel()
                    End If
                End Sub
            driver.Start()
            Dim id As Object = grid.Insert()
            driver.Stop()
            Assert.True(id IsNot Nothing, "the insert dialog stayed open " & boxes.ToString())
            ' The new appointment must carry a TER_SER_ID, not DBNull; otherwise it was not booked
            ' from the series.
            Assert.IsType(Of Integer)(DbCommand.ExecuteScalar("select TER_SER_ID from ST_TERMIN where TER_ID = " & CInt(id), False))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
