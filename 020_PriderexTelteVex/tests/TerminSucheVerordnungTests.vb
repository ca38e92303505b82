Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class TerminSucheVerordnungTests

    ''' <summary>
    ''' Termin suchen on a prescription of the Verordnungen tab, as CalendarForm's SearchTermin opens
    ''' it: the patient and the prescription are set before the dialog is shown, and the dialog
    ''' loads the patient's prescriptions and the chosen one's services into its task list.
    ''' </summary>
    <Fact>
    Public Sub SearchForAPrescriptionLoadsItsPatientAndServices()
        Using boxes As New MessageBoxes
            Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Sucher", "@vorname", "Susi")
            Dim leistung As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "LYM", "@name", "Lymphdrainage", "@dauer", 30)
            Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "V-1", "@typ", 1, "@pat_id", patient, "@datum", Today, "@anzahl", 6)
            Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", leistung, "@anzahl", 6, "@offen", 6)

            Using dialog As New PatientTerminSearchDialog With {.Patient = patient, .Auftrag = auftrag}
                Assert.Equal(auftrag, CInt(dialog.Auftrag))
                Assert.False(Control(Of DbMultiColumnCombo)(dialog, "cboPatient").Enabled)
                Assert.Contains("LYM", Control(Of Janus.Windows.GridEX.EditControls.EditBox)(dialog, "txtTaskList").Text)
            End Using
            ' The new prescription the dialog opens for its patient (btnAuftragNeu): its combos
            ' are filled while it is built, and the patient set before it is shown names it.
            Using dialog As New AuftragDialog With {.Patient = patient, .InsertMode = True}
                AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New Action(AddressOf dialog.Cancel))
                dialog.ShowDialog()
                Assert.EndsWith(" für Sucher, Susi", dialog.Text)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
