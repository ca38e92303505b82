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
            Dim treffer As GridExBase = Suchen(dialog, patId, mitId, New Date(2031, 4, 7), "TS23")
            Assert.Equal(4 * 39, CType(treffer.DataSource, DataSet).Tables("SUCHE").Rows.Count)
            Assert.Equal(40, CInt(treffer.SelectedIndex))
            Assert.Equal(New Date(2031, 4, 8, 8, 0, 0), CDate(treffer.GetValue("TER_BEGINN")))
        End Using
    End Sub

    ''' <summary>
    ''' Termin suchen, the first hits of three days ticked, the second a service that needs no
    ''' resource (the search lists it with no employee): each hit is a series of its own, so the first
    ''' hit's appointment keeps its TER_GUID and is not marked as followed by post-processing, nor the
    ''' third one as following preparation.
    ''' </summary>
    <Fact>
    Public Sub AHitWithNoResourceLeavesTheHitBeforeAlone()
        Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "OR", "@nachname", "Ohneraum")
        Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "TS63", "@name", "Ohne Ressource", "@dauer", 30)
        Dim patId As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Zweitreffer", "@vorname", "Zora")
        Using task As New PatientTask
            task.Fill()
        End Using
        Using window As New MainWindowScope, boxes As New MessageBoxes, dialog As New PatientTerminSearchDialog
            Dim treffer As DataTable = CType(Suchen(dialog, patId, mitId, New Date(2032, 3, 1), "TS63").DataSource, DataSet).Tables("SUCHE")
            For Each tag As Date In {New Date(2032, 3, 1), New Date(2032, 3, 2), New Date(2032, 3, 3)}
                Dim row As DataRow = treffer.Rows.Cast(Of DataRow).Where(Function(r) CDate(r("TER_DATUM")) = tag).OrderBy(Function(r) CInt(r("TREFFER"))).First()
                row("Selected") = 1
                If tag.Day = 2 Then row("TER_MIT_ID") = DBNull.Value
            Next
            Control(Of Button)(dialog, "btnTermin").PerformClick()
        End Using
        Dim sql As String = " from ST_TERMIN where TER_PAT_ID = " & patId & " order by TER_BEGINN"
        Dim guids As Guid() = CalendarFormTests.Werte(Of Guid)("select TER_GUID" & sql)
        Assert.Equal(3, guids.Distinct().Count())
        Assert.Equal({False, False, False}, CalendarFormTests.Werte(Of Boolean)("select TER_NACHBEREITUNG" & sql))
        Assert.Equal({False, False, False}, CalendarFormTests.Werte(Of Boolean)("select TER_VORBEREITUNG" & sql))
    End Sub

    ''' <summary>
    ''' Shows the dialog and searches for patient patId with employee mitId the service kurz from
    ''' day tag on, as the user fills them in and clicks Suchen; returns the grid of hits.
    ''' </summary>
    Private Shared Function Suchen(dialog As PatientTerminSearchDialog, patId As Integer, mitId As Integer, tag As Date, kurz As String) As GridExBase
        dialog.Show(False)
        dialog.Patient = patId
        dialog.Mitarbeiter = mitId
        Control(Of CalendarComboBase)(dialog, "calDatum").Value = tag
        Control(Of Janus.Windows.GridEX.EditControls.EditBox)(dialog, "txtTaskList").Text = kurz
        Control(Of Button)(dialog, "btnSearch").PerformClick()
        Return Control(Of GridExBase)(dialog, "grdTermin")
    End Function

End Class
