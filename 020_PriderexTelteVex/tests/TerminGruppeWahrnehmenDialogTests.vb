Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Xunit

<Collection("Database")>
Public Class TerminGruppeWahrnehmenDialogTests

    ''' <summary>
    ''' Both participants come ticked; the one the user unticks is marked AUSGEFALLEN, the other
    ''' WAHRGENOMMEN, when the dialog is confirmed.
    ''' </summary>
    <Fact>
    Public Sub TickedParticipantAttendedUntickedOneFailed()
        Using boxes As New MessageBoxes
            Dim beginn As New Date(2030, 4, 2, 10, 0, 0)
            ' The insert procedures' result is negated to get the new row's id, here the group
            ' appointment's.
            Dim ter As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.GRUPPE), "@beginn", beginn,
                                                   "@ende", beginn.AddMinutes(60), "@dauer", 60, "@text", "Rückenschule", "@checkpast", False)
            ' Alt is added first and Berg second; the test relies on this order when it unticks
            ' row 1 as Berg.
            Dim alt As Integer = Teilnehmer(ter, "Alt")
            Dim berg As Integer = Teilnehmer(ter, "Berg")
            Using dialog As New TerminGruppeWahrnehmenDialog With {.IndexValue = ter}
                dialog.Show(False)
                Dim grid As GridExBase = Control(Of GridExBase)(dialog, "grdTeilnehmer")
                Assert.Equal({True, True}, grid.GetRows().Select(Function(row) CBool(row.Cells("CheckMember").Value)))
                ' The user clicks the tick of the second row (Berg) away.
                Dim view As DataGridView = grid.Controls.OfType(Of DataGridView).Single()
                ' OnCellContentClick is protected, so it is called through reflection. The current
                ' cell and the event's column 0, row 1 name the same cell, the tick column of
                ' Berg's row.
                view.CurrentCell = view.Rows(1).Cells(0)
                GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {New DataGridViewCellEventArgs(0, 1)})
                ' Only on confirmation are the statuses written; ticked rows become WAHRGENOMMEN
                ' and unticked ones AUSGEFALLEN.
                Assert.Equal(DialogBaseResult.OK, dialog.Accept())
            End Using
            Assert.Equal(TerminStatus.WAHRGENOMMEN.ToString, Status(ter, alt))
            Assert.Equal(TerminStatus.AUSGEFALLEN.ToString, Status(ter, berg))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    Private Shared Function Teilnehmer(ter As Integer, nachname As String) As Integer
        Dim pat As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", nachname, "@vorname", "Eva")
        ' Unlike the inserts that return a negated id, PRC_INSERT_TERMIN_GRUPPE is expected to
        ' return 0 when it adds the patient.
        Assert.Equal(0, Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", ter, "@pat_id", pat))
        Return pat
    End Function

    Private Shared Function Status(ter As Integer, pat As Integer) As String
        ' Reads one participant's status by appointment and patient; the value is text and is
        ' compared with the enum member's name.
        Return CStr(DbCommand.ExecuteScalar("select TER_STATUS from ST_TERMIN_GRUPPE where TER_ID = " & ter & " and TER_PAT_ID = " & pat, False))
    End Function

End Class
