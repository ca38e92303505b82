Imports Priderex.Common
Imports Xunit

''' <summary>
''' The Database collection keeps xUnit from running these tests in parallel with the other database
''' tests, since they all write to one shared database.
''' </summary>
<Collection("Database")>
Public Class MitarbeiterDeaktivierenTests

    ''' <summary>
    ''' Deactivating an employee who still has a coming appointment opens MitarbeiterDeactivateDialog
    ''' (error 85) instead of saving; cancelled there, the employee stays active.
    ''' </summary>
    <Fact>
    Public Sub EmployeeWithComingAppointmentsIsAskedBeforeDeactivating()
        Using boxes As New MessageBoxes
            ' Negating the insert procedure's result gives the new id, the same way every insert
            ' in these tests is read.
            Dim mitarbeiter As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "DA", "@nachname", "Deaktiv", "@vorname", "Dora")
            ' The appointment is three days ahead, at 09:00, so it is still a coming appointment
            ' when the employee is deactivated.
            Dim beginn As Date = Today.AddDays(3).AddHours(9)
            ' A negative result means the appointment row was inserted, matching the negation that
            ' the other inserts use to get an id.
            Assert.True(Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.VERWALTUNG), "@beginn", beginn, "@dauer", 30,
                                         "@mit_id", mitarbeiter, "@checkpast", False) < 0)
            Using dialog As New MitarbeiterDialog With {.IndexValue = mitarbeiter},
                  asked As New DialogAnswer(Of MitarbeiterDeactivateDialog)(Sub(d) d.DialogResult = DialogResult.Cancel)
                dialog.Show(False)
                Control(Of CheckBox)(dialog, "chkDeaktiviert").Checked = True
                ' Update returns False because the deactivation dialog was cancelled, so nothing
                ' is saved.
                Assert.False(dialog.Update())
                Assert.Equal(1, asked.Count)
            End Using
            ' "A" is still the stored status; the confirmed test below expects "I" once the
            ' deactivation goes through.
            Assert.Equal("A", CStr(DbCommand.ExecuteScalar("select MIT_STATUS from ST_MITARBEITER where MIT_ID = " & mitarbeiter, False)))
            ' Errors 85/86 are silent: the dialog tells the user.
            Assert.DoesNotContain("Mitarbeiter deaktivieren", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Confirmed there with "DEAKTIVIEREN", the employee's coming appointments are deleted by the
    ''' dialog's own batch and the user is told; the next save deactivates.
    ''' </summary>
    <Fact>
    Public Sub ConfirmedDeactivationDeletesTheComingAppointments()
        Using boxes As New MessageBoxes
            Dim mitarbeiter As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "DB", "@nachname", "Deaktiv", "@vorname", "Doris")
            Dim termin As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.VERWALTUNG), "@beginn", Today.AddDays(2).AddHours(10),
                                                      "@dauer", 30, "@mit_id", mitarbeiter, "@checkpast", False)
            ' The answer sets this from the dialog's Label1, and it is checked only after the
            ' Using block ends.
            Dim told As String = ""
            ' The main window whose prescriptions and staff folder the dialog refreshes.
            Using window As New MainWindowScope, dialog As New MitarbeiterDialog With {.IndexValue = mitarbeiter},
                  asked As New DialogAnswer(Of MitarbeiterDeactivateDialog)(Sub(d)
                                                                                  told = Control(Of Label)(d, "Label1").Text
                                                                                  Control(Of TextBoxBase)(d, "txtDeactivate").Text = "DEAKTIVIEREN"
                                                                                  Control(Of Button)(d, "btnDeactivate").PerformClick()
                                                                              End Sub)
                dialog.Show(False)
                Control(Of CheckBox)(dialog, "chkDeaktiviert").Checked = True
                ' The first Update opens the dialog, which deletes the coming appointment, and the
                ' save still returns False; the second Update finds no coming appointments and
                ' saves the deactivation.
                Assert.False(dialog.Update())
                Assert.True(dialog.Update())
            End Using
            ' The count reads 0 patients because the administrative appointment was inserted
            ' without a patient.
            Assert.Contains("noch 1 Termine mit 0 Patienten", told)
            ' The appointment is only flagged through TER_DELETED; its row stays in the table.
            Assert.True(CBool(DbCommand.ExecuteScalar("select TER_DELETED from ST_TERMIN where TER_ID = " & termin, False)))
            Assert.Equal("I", CStr(DbCommand.ExecuteScalar("select MIT_STATUS from ST_MITARBEITER where MIT_ID = " & mitarbeiter, False)))
            Assert.Contains("Alle zukünftigen Termine wurden gelöscht!", boxes.ToString())
        End Using
    End Sub

End Class
