Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

''' <summary>
''' The Database collection keeps these tests from running in parallel with the other tests in that
''' collection, since they all write to the same database.
''' </summary>
<Collection("Database")>
Public Class PatientTerminDialogTests

    ''' <summary>
    ''' An appointment of the patient taken into a new prescription (Übernehmen) becomes one of its
    ''' appointments (type 2) and is counted: 5 of 6 open. The count follows when it is unlinked again
    ''' (as AuftragDialog unlinks on delete), when the calendar books one from the prescription, and
    ''' when that one is deleted.
    ''' </summary>
    <Fact>
    Public Sub TakenAppointmentIsCountedByThePrescription()
        Using boxes As New MessageBoxes
            ' Each id is taken as the negation of what Serien.Procedure returns for the inserted
            ' row.
            Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Termin", "@vorname", "Toni")
            Dim leistung As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "KGV", "@name", "KG Verordnung", "@dauer", 20)
            ' A prescription of 6 visits dated today. Its open count starts at 6, which the first
            ' check reads back.
            Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@pat_id", patient, "@anzahl", 6, "@datum", Today, "@typ", 1)
            Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", leistung, "@anzahl", 6, "@folge", 1, "@dauer", 20)
            Dim beginn As New Date(2030, 4, 8, 10, 0, 0)
            ' A plain appointment of the patient with the prescription's service, still linked to
            ' no prescription.
            Dim termin As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.PATIENT), "@beginn", beginn, "@dauer", 20,
                                                      "@pat_id", patient, "@lei_id", leistung, "@checkpast", False)
            ' Counts gives {open count, appointment type}. The appointment is still the patient's
            ' own, so 6 visits are open.
            Assert.Equal({6, 1}, Counts(auftrag, termin))
            ' Another patient's prescription and appointment stay out of the list.
            Dim andere As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Andere", "@vorname", "Anna")
            ' Same start time and service as Toni's appointment, so only the patient id keeps this
            ' one out of Toni's list.
            Serien.Procedure("PRC_INSERT_AUFTRAG", "@pat_id", andere, "@anzahl", 6, "@datum", Today, "@typ", 1)
            Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.PATIENT), "@beginn", beginn, "@dauer", 20, "@pat_id", andere, "@lei_id", leistung, "@checkpast", False)

            ' Fill loads dtsTermin for the given prescription. The single row shows that Anna's
            ' appointment at the same time was left out.
            Using dialog As New PatientTerminDialog With {.Auftrag = auftrag}
                dialog.Show(False)
                dialog.Fill()
                Assert.Equal(1, Control(Of DbDataSet)(dialog, "dtsTermin").Rows.Count)
                ' btnCopy takes the listed appointment over. txtCount then shows how many were
                ' taken: here 1.
                Control(Of Button)(dialog, "btnCopy").PerformClick()
                Assert.Equal("1", Control(Of Janus.Windows.GridEX.EditControls.EditBox)(dialog, "txtCount").Text)
            End Using
            ' Read after the dialog is disposed. The link is already in the database: open 6 → 5,
            ' and the type switched to AUFTRAG.
            Assert.Equal({5, CInt(TerminTyp.AUFTRAG)}, Counts(auftrag, termin))

            ' Unlinked as AuftragDialog.Delete unlinks its appointments: an empty @auf_id.
            Dim unlink As DbCommand = CType(GetType(AuftragDialog).GetProperty("UpdateTerminAuftragCommand", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), DbCommand)
            ' The command is reached by reflection because it is a non-public shared property of
            ' AuftragDialog. User and login time come from the current connection, as the dialog
            ' would fill them.
            unlink.GetParameter("@ben_kurz").Value = DbConnection.UserName
            unlink.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            unlink.GetParameter("@auf_id").Value = ""
            unlink.GetParameter("@id").ValueObject = termin
            unlink.GetParameter("@pat_id").ValueObject = patient
            ' Run directly, without AuftragDialog, so only the unlinking itself is exercised.
            unlink.Execute()
            ' Unlinking gives the visit back: open 5 → 6, and the appointment is the patient's
            ' again.
            Assert.Equal({6, CInt(TerminTyp.PATIENT)}, Counts(auftrag, termin))

            ' CalendarForm books from the prescription, and deletes through the status.
            Dim gebucht As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG_TERMIN", "@auf_id", auftrag, "@beginn", beginn.AddDays(1))
            Assert.Equal({5, CInt(TerminTyp.AUFTRAG)}, Counts(auftrag, gebucht))
            ' The status is set to GELOESCHT instead of removing the row.
            Serien.Procedure("PRC_UPDATE_TERMIN_STATUS", "@id", gebucht, "@status", "GELOESCHT")
            ' Only the open count is checked here: back from 5 to 6.
            Assert.Equal(6, Counts(auftrag, gebucht)(0))
            ' Nothing in the whole sequence may have shown a message box.
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' A new prescription whose planning is cancelled after an appointment was taken into it is
    ''' rolled back (AuftragDialog.Insert): the appointment is the patient's again, the prescription gone.
    ''' </summary>
    <Fact>
    Public Sub CancelledPlanningGivesTheAppointmentBack()
        Using boxes As New MessageBoxes
            Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Zurueck", "@vorname", "Zora")
            ' An appointment with no service, linked to no prescription.
            Dim termin As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.PATIENT), "@beginn", New Date(2030, 4, 15, 10, 0, 0),
                                                      "@dauer", 20, "@pat_id", patient, "@checkpast", False)
            ' When AuftragDialog opens PatientTerminDialog for planning, this answer takes the
            ' appointment over and then cancels, so the insert has to be undone.
            Using dialog As New AuftragDialog With {.InsertMode = True},
                  planning As New DialogAnswer(Of PatientTerminDialog)(Sub(d)
                                                                           Control(Of Button)(d, "btnCopy").PerformClick()
                                                                           d.DialogResult = DialogResult.Cancel
                                                                       End Sub)
                dialog.Show(False)
                Control(Of DbMultiColumnCombo)(dialog, "cboPatient").Value = patient
                Control(Of CalendarComboBase)(dialog, "calDatum").Value = Today
                Control(Of IntegerUpDownBase)(dialog, "numAnzahl").Value = 6
                ' Accept's result is not checked, because the planning was cancelled.
                dialog.Accept()
                ' The planning dialog was opened exactly once.
                Assert.Equal(1, planning.Count)
            End Using
            ' The "TER_AUF_ID is null" condition means the type is read only from an unlinked row.
            ' Zero prescriptions shows that the new one was removed.
            Assert.Equal({0, CInt(TerminTyp.PATIENT)}, {CInt(DbCommand.ExecuteScalar("select count(*) from ST_AUFTRAG where AUF_PAT_ID = " & patient, False)),
                                                        CInt(DbCommand.ExecuteScalar("select TER_TYP from ST_TERMIN where TER_ID = " & termin & " and TER_AUF_ID is null", False))})
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Termine list → Löschen of a booked visit of a prescription: "Termine übernehmen"
    ''' (XmlAuftrag.SyncLeistung) does not open while the patient has no appointment without a
    ''' prescription, and then lists that one only, none of the prescription's own visits.
    ''' </summary>
    <Fact>
    Public Sub DeletedVisitOffersOnlyAppointmentsWithoutPrescription()
        ' One entry per opened import dialog: the TER_IDs it offered.
        Dim offen As New List(Of Integer())
        ' The message boxes are answered Yes so each Löschen goes ahead. The import dialog is
        ' recorded and then cancelled.
        Using window As New MainWindowScope, boxes As New MessageBoxes(DialogResult.Yes), liste As New TerminGrid,
              uebernehmen As New DialogAnswer(Of PatientTerminImportDialog)(Sub(d)
                                                                               offen.Add(d.DataTable.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("TER_ID"))).ToArray())
                                                                               d.DialogResult = DialogResult.Cancel
                                                                           End Sub)
            Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Eigen", "@vorname", "Emil")
            Dim leistung As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "KGE", "@name", "KG Eigen", "@dauer", 20)
            Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@pat_id", patient, "@anzahl", 6, "@datum", Today, "@typ", 1)
            Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", leistung, "@anzahl", 6, "@folge", 1, "@dauer", 20)
            Dim beginn As Date = Today.AddDays(2).AddHours(9)
            ' Three visits of the prescription, at 9:00 two, three and four days from today.
            Dim besuche As Integer() = Enumerable.Range(0, 3).Select(Function(tag) -Serien.Procedure("PRC_INSERT_AUFTRAG_TERMIN", "@auf_id", auftrag, "@beginn", beginn.AddDays(tag))).ToArray()
            liste.Show()
            ' The list's end date is 7 days ahead, so both the visits and the free appointment on
            ' day six fall inside it.
            Control(Of CalendarComboBase)(liste, "calEnde").Value = Today.AddDays(7)
            Control(Of DbMultiColumnCombo)(liste, "cboPatient").Value = patient
            liste.Fill()
            ' The grid's key is {TER_ID, patient}.
            liste.GridControl.SelectedIndex = New Object() {besuche(0), patient}
            ' No appointment without a prescription exists yet, so no import dialog may open on
            ' this delete.
            liste.OnDelete()
            ' An appointment without a prescription, six days ahead at 9:00.
            Dim frei As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.PATIENT), "@beginn", beginn.AddDays(4), "@dauer", 20,
                                                    "@pat_id", patient, "@lei_id", leistung, "@checkpast", False)
            ' Refilled so that the grid holds the free appointment before the second delete.
            liste.Fill()
            liste.GridControl.SelectedIndex = New Object() {besuche(1), patient}
            liste.OnDelete()
            ' Exactly one dialog opened, the second one, and it offered only the free appointment,
            ' not the remaining visit of the prescription.
            Assert.Equal({New Integer() {frei}}, offen)
        End Using
    End Sub

    ''' <summary>
    ''' While the Starke Praxis interface is active, a new prescription is refused for a patient
    ''' without a birth date and saved for one with it (read from the patient box's text).
    ''' </summary>
    <Fact>
    Public Sub PrescriptionWithTheInterfaceNeedsThePatientsBirthDate()
        ' Kept so that the Finally block can put the previous interface back.
        Dim dll As StarkePraxis.IXmlDll = XmlInterface.XmlDll
        ' A fresh temporary directory named by a new GUID gives the interface its own working
        ' folder for this run.
        XmlInterface.XmlDll = StarkePraxis.XmlDllFactory.GetDll("dll", False, IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "sp_" & Guid.NewGuid().ToString("N"))).FullName)
        XmlInterface.Active("default") = True
        Try
            ' Yes to the question whether to save it without a tariff.
            Using boxes As New MessageBoxes(DialogResult.Yes)
                Dim ohne As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Ohnedatum", "@vorname", "Olga")
                Dim mit As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Mitdatum", "@vorname", "Mia", "@geburtsdatum", New Date(1970, 4, 3))
                Using dialog As New AuftragDialog With {.InsertMode = True},
                      planning As New DialogAnswer(Of PatientTerminDialog)(Sub(d) d.DialogResult = DialogResult.OK)
                    dialog.Show(False)
                    Control(Of CalendarComboBase)(dialog, "calDatum").Value = Today
                    Control(Of IntegerUpDownBase)(dialog, "numAnzahl").Value = 6
                    Control(Of DbMultiColumnCombo)(dialog, "cboPatient").Value = ohne
                    ' Refused because the patient has no birth date.
                    Assert.NotEqual(DialogBaseResult.OK, dialog.Accept())
                    ' The same dialog is accepted again, now with the patient who has a birth
                    ' date.
                    Control(Of DbMultiColumnCombo)(dialog, "cboPatient").Value = mit
                    Assert.Equal(DialogBaseResult.OK, dialog.Accept())
                End Using
                Assert.Equal({mit}, CalendarFormTests.Werte(Of Integer)("select AUF_PAT_ID from ST_AUFTRAG where AUF_PAT_ID in (" & ohne & ", " & mit & ")"))
                ' Only the first line of each box is compared, since the texts are split at the
                ' first CR. The second box is the tariff question answered Yes.
                Assert.Equal({"1 - Verordnung für Ohnedatum, Olga: Der Patient hat kein Geburtsdatum.", "1 - Verordnung für Mitdatum, Mia (03.04.1970): Es ist kein Tarif angegeben."},
                             boxes.Texts.Select(Function(t) t.Split(ControlChars.Cr)(0)))
            End Using
        Finally
            ' Switched off again even if the test fails, so later tests do not see the interface
            ' active.
            XmlInterface.Active("default") = False
            XmlInterface.XmlDll = dll
        End Try
    End Sub

    ''' <summary>The prescription's open count and the appointment's type.</summary>
    Private Shared Function Counts(auftrag As Integer, termin As Integer) As Integer()
        ' The ids are put into the SQL text as numbers. The result is {AUF_OFFEN, TER_TYP}.
        Return {CInt(DbCommand.ExecuteScalar("select AUF_OFFEN from ST_AUFTRAG where AUF_ID = " & auftrag, False)),
                CInt(DbCommand.ExecuteScalar("select TER_TYP from ST_TERMIN where TER_ID = " & termin, False))}
    End Function

End Class
