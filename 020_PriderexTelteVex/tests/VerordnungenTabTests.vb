Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class VerordnungenTabTests

    ''' <summary>
    ''' The Verordnungen tab beside the calendar (AuftragTask) paints its prescriptions, one without
    ''' services and one whose services the user opened, also when it reads them again; the opened
    ''' one shows its service, and Termin suchen on that service names it.
    ''' </summary>
    <Fact>
    Public Sub PrescriptionsArePaintedAndTheirServicesSearched()
        Using boxes As New MessageBoxes
            Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Reiter", "@vorname", "Rita")
            Dim leistung As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "KGG", "@name", "Gerätetraining", "@dauer", 30)
            Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "V-ohne", "@typ", 1, "@pat_id", patient, "@datum", Today, "@anzahl", 6)
            Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "V-mit", "@typ", 1, "@pat_id", patient, "@datum", Today, "@anzahl", 6)
            Dim service As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", leistung, "@anzahl", 6, "@offen", 6)

            Using task As New AuftragTask
                task.Show()
                Dim grid As GridExBase = Control(Of GridExBase)(task, "grdAuftrag")
                Dim view As DataGridView = grid.Controls.OfType(Of DataGridView)().Single()
                ' Drawing the grid into a bitmap makes it paint its rows, so any error while
                ' painting fails the test; it is drawn once before and once after the prescription
                ' is opened and read again.
                view.DrawToBitmap(New Bitmap(view.Width, view.Height), view.ClientRectangle)
                Dim prescription As Janus.Windows.GridEX.GridEXRow = grid.GetRows().Single(Function(row) CInt(row.Cells("AUF_ID").Value) = auftrag)
                ' Expanding the prescription opens its services, and Refresh then makes the task
                ' read its data again while that row is open.
                prescription.Expanded = True
                task.Refresh()
                view.DrawToBitmap(New Bitmap(view.Width, view.Height), view.ClientRectangle)
                Application.DoEvents()

                ' Single finds the one service row (table AUFTRAG_LEISTUNG) of this prescription,
                ' and fails if there is none or more than one.
                Dim index As Integer = Enumerable.Range(0, grid.RowCount).Single(Function(i) grid.GetRow(i).Table.DataMember = "AUFTRAG_LEISTUNG" AndAlso CInt(grid.GetRow(i).Cells("AUF_ID").Value) = auftrag)
                ' Selecting the service row makes it the row that btnTermin acts on.
                grid.Row = index
                Dim searched As Object = Nothing
                ' The handler keeps the id that Termin suchen raises, which must be the service
                ' line's id and not the prescription's.
                AddHandler task.AppointmentTaskSearch, Sub(id, patientId) searched = id
                Control(Of DotNetWidgets.DotNetToolbarButtonItem)(task, "btnTermin").PerformClick()
                Assert.Equal(service, CInt(searched))
            End Using
            ' No message box may have been shown during the whole test.
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
