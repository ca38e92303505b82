Imports Priderex.Common
Imports Xunit

<Collection("Database")>
Public Class MitarbeiterDeaktivierenTests

    ''' <summary>
    ''' Deactivating an employee who still has a coming appointment opens MitarbeiterDeactivateDialog
    ''' (error 85) instead of saving; cancelled there, the employee stays active.
    ''' </summary>
    <Fact>
    Public Sub EmployeeWithComingAppointmentsIsAskedBeforeDeactivating()
        Using boxes As New MessageBoxes
            Dim mitarbeiter As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "DA", "@nachname", "Deaktiv", "@vorname", "Dora")
            Dim beginn As Date = Today.AddDays(3).AddHours(9)
            Assert.True(Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.VERWALTUNG), "@beginn", beginn, "@dauer", 30,
                                         "@mit_id", mitarbeiter, "@checkpast", False) < 0)
            Using dialog As New MitarbeiterDialog With {.IndexValue = mitarbeiter},
                  asked As New DialogAnswer(Of MitarbeiterDeactivateDialog)(Sub(d) d.DialogResult = DialogResult.Cancel)
                dialog.Show(False)
                Control(Of CheckBox)(dialog, "chkDeaktiviert").Checked = True
                Assert.False(dialog.Update())
                Assert.Equal(1, asked.Count)
            End Using
            Assert.Equal("A", CStr(DbCommand.ExecuteScalar("select MIT_STATUS from ST_MITARBEITER where MIT_ID = " & mitarbeiter, False)))
            ' Errors 85/86 are silent: the dialog tells the user. (The dialog's own counts of the
            ' appointments and patients still meet T-SQL that the SQL Server stand-in lacks.)
            Assert.DoesNotContain("Mitarbeiter deaktivieren", boxes.ToString())
        End Using
    End Sub

End Class
