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

    ''' <summary>
    ''' A prescription of 6 with KG and MT, booked through Termin suchen: each hit is one visit whose
    ''' two parts share one TER_GUID. Two visits count two for the prescription and for each service,
    ''' as the dialog's message reckons, and both parts of a visit carry its number.
    ''' </summary>
    <Fact>
    Public Sub AVisitOfTwoServicesCountsOnce()
        Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "BS", "@nachname", "Besuch")
        Dim kg As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "KG46", "@name", "Krankengymnastik", "@dauer", 30)
        Dim mt As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "MT46", "@name", "Manuelle Therapie", "@dauer", 30)
        Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Besucher", "@vorname", "Berta")
        Using task As New PatientTask
            task.Fill()
        End Using
        Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "V-46", "@typ", 1, "@pat_id", patient, "@datum", Today, "@anzahl", 6)
        Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", kg, "@anzahl", 6, "@offen", 6, "@folge", 1)
        Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", mt, "@anzahl", 6, "@offen", 6, "@folge", 2)

        Using dialog As New PatientTerminSearchDialog With {.Patient = patient, .Auftrag = auftrag}
            Assert.Equal("Termin speichern: Es wurden 2 Termine für " & Config.Config.Auftrag.S1 & " V-46 eingetragen.",
                         Buchen(dialog, mitId, New Date(2032, 3, 1), New Date(2032, 3, 2)))
        End Using
        Assert.Equal(4, CInt(DbCommand.ExecuteScalar("select AUF_OFFEN from ST_AUFTRAG where AUF_ID = " & auftrag, False)))
        Assert.Equal({4, 4}, CalendarFormTests.Werte(Of Integer)("select ALE_OFFEN from ST_AUFTRAG_LEISTUNG where ALE_AUF_ID = " & auftrag & " order by ALE_FOLGE"))
        Assert.Equal({1, 1, 2, 2}, CalendarFormTests.Werte(Of Integer)("select TER_NUMMER from ST_TERMIN where TER_AUF_ID = " & auftrag & " order by TER_BEGINN"))
    End Sub

    ''' <summary>
    ''' A prescription of 6 with the service group KMT (KG + MT) and an MT of its own, its KMT line
    ''' searched through Termin suchen as the Verordnungen tab opens it: the visit booked keeps its
    ''' group, so the KMT line and the prescription count it once and the MT line not at all.
    ''' </summary>
    <Fact>
    Public Sub AVisitOfAServiceGroupCountsForTheGroup()
        Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "GB", "@nachname", "Gruppenbesuch")
        Dim g = KgMt("46G", 1)
        Dim kmt As Integer = g.Kmt, mt As Integer = g.Mt, patient As Integer = g.Patient
        Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "V-46G", "@typ", 1, "@pat_id", patient, "@datum", Today, "@anzahl", 6)
        Dim zeile As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@typ", 2, "@ref_id", kmt, "@anzahl", 6, "@offen", 6, "@folge", 1)
        Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", mt, "@anzahl", 6, "@offen", 6, "@folge", 2)

        Using dialog As New PatientTerminSearchDialog With {.Patient = patient, .AuftragLeistung = zeile}
            Assert.Equal("Termin speichern: Es wurde ein Termin eingetragen.", Buchen(dialog, mitId, New Date(2032, 3, 1)))
        End Using
        Assert.Equal({kmt, kmt}, CalendarFormTests.Werte(Of Integer)("select TER_LGR_ID from ST_TERMIN where TER_AUF_ID = " & auftrag & " order by TER_BEGINN"))
        Assert.Equal({5, 6}, CalendarFormTests.Werte(Of Integer)("select ALE_OFFEN from ST_AUFTRAG_LEISTUNG where ALE_AUF_ID = " & auftrag & " order by ALE_FOLGE"))
        Assert.Equal(5, CInt(DbCommand.ExecuteScalar("select AUF_OFFEN from ST_AUFTRAG where AUF_ID = " & auftrag, False)))
    End Sub

    ''' <summary>
    ''' A prescription of 6 with the service group KMT (KG + MT, not variable) added in the Verordnung
    ''' dialog gets a KG and an MT line of the group; two visits booked through Termin suchen count
    ''' on both lines and for the prescription.
    ''' </summary>
    <Fact>
    Public Sub TheServicesOfAServiceGroupCountOnTheirLines()
        Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "GL", "@nachname", "Gruppenleistung")
        Dim g = KgMt("50", 0)
        Dim kmt As Integer = g.Kmt, patient As Integer = g.Patient
        Dim auftrag As Object
        Using boxes As New MessageBoxes, dialog As New AuftragDialog With {.InsertMode = True},
              gruppe As New DialogAnswer(Of LeistungsgruppeGrid)(Sub(grid)
                                                                     grid.IndexValue = kmt
                                                                     grid.DialogResult = DialogResult.OK
                                                                 End Sub),
              planung As New DialogAnswer(Of PatientTerminDialog)(Sub(d) d.DialogResult = DialogResult.OK)
            dialog.Show(False)
            Control(Of DbMultiColumnCombo)(dialog, "cboPatient").Value = patient
            Control(Of CalendarComboBase)(dialog, "calDatum").Value = Today
            Control(Of IntegerUpDownBase)(dialog, "numAnzahl").Value = 6
            Control(Of Button)(dialog, "btnAddLeistungsgruppe").PerformClick()
            dialog.Accept()
            auftrag = dialog.IndexValue
            Assert.Equal("", boxes.ToString())
        End Using
        Assert.Equal({kmt, kmt}, CalendarFormTests.Werte(Of Integer)("select ALE_LGR_ID from ST_AUFTRAG_LEISTUNG where ALE_AUF_ID = " & CInt(auftrag) & " and ALE_LEI_ID is not null"))

        Using dialog As New PatientTerminSearchDialog With {.Patient = patient, .Auftrag = auftrag}
            Buchen(dialog, mitId, New Date(2032, 3, 1), New Date(2032, 3, 2))
        End Using
        Assert.Equal(4, CInt(DbCommand.ExecuteScalar("select AUF_OFFEN from ST_AUFTRAG where AUF_ID = " & CInt(auftrag), False)))
        Assert.Equal({4, 4}, CalendarFormTests.Werte(Of Integer)("select ALE_OFFEN from ST_AUFTRAG_LEISTUNG where ALE_AUF_ID = " & CInt(auftrag)))
    End Sub

    ''' <summary>
    ''' A prescription of 6 with a plain KG line and the service group KMT (KG + MT): Termin suchen
    ''' finds each service once, so a visit is KG + MT booked with no group; its KG counts on the
    ''' plain KG line only, its MT on KMT's MT line.
    ''' </summary>
    <Fact>
    Public Sub AServiceBookedWithNoGroupCountsOnOneLine()
        Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "EL", "@nachname", "Einzelleistung")
        Dim g = KgMt("54", 0)
        Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "V-54", "@typ", 1, "@pat_id", g.Patient, "@datum", Today, "@anzahl", 6)
        Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", g.Kg, "@anzahl", 6, "@folge", 1)
        Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", g.Kg, "@lgr_id", g.Kmt, "@anzahl", 6, "@folge", 2)
        Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", g.Mt, "@lgr_id", g.Kmt, "@anzahl", 6, "@folge", 3)

        Using dialog As New PatientTerminSearchDialog With {.Patient = g.Patient, .Auftrag = auftrag}
            Buchen(dialog, mitId, New Date(2032, 3, 1))
        End Using
        Assert.Equal({5, 6, 5}, CalendarFormTests.Werte(Of Integer)("select ALE_OFFEN from ST_AUFTRAG_LEISTUNG where ALE_AUF_ID = " & auftrag & " order by ALE_FOLGE"))
    End Sub

    ''' <summary>
    ''' The services KG and MT, the service group KMT of both (6 visits; each service anzahl times,
    ''' 0 for the prescription's count) and a patient, named after kurz; the patient list is filled
    ''' again, so the dialogs offer the patient.
    ''' </summary>
    Private Shared Function KgMt(kurz As String, anzahl As Integer) As (Kg As Integer, Mt As Integer, Kmt As Integer, Patient As Integer)
        Dim kg As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "KG" & kurz, "@name", "Krankengymnastik", "@dauer", 30)
        Dim mt As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "MT" & kurz, "@name", "Manuelle Therapie", "@dauer", 30)
        Dim kmt As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNGSGRUPPE", "@kurz", "KMT" & kurz, "@name", "KG und MT", "@anzahl", 6)
        Serien.Procedure("PRC_INSERT_LEISTUNGSGRUPPE_LEISTUNG", "@lgr_id", kmt, "@lei_id", kg, "@anzahl", anzahl, "@folge", 1)
        Serien.Procedure("PRC_INSERT_LEISTUNGSGRUPPE_LEISTUNG", "@lgr_id", kmt, "@lei_id", mt, "@anzahl", anzahl, "@folge", 2)
        Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Gruppe", "@vorname", kurz)
        Using task As New PatientTask
            task.Fill()
        End Using
        Return (kg, mt, kmt, patient)
    End Function

    ''' <summary>
    ''' Searches with employee mitId from the first day and books the first hit of each day, as the
    ''' user ticks them and clicks Termin eintragen; returns the messages shown.
    ''' </summary>
    Private Function Buchen(dialog As PatientTerminSearchDialog, mitId As Integer, ParamArray tage() As Date) As String
        Using window As New MainWindowScope, boxes As New MessageBoxes
            dialog.Show(False)
            dialog.Mitarbeiter = mitId
            Control(Of CalendarComboBase)(dialog, "calDatum").Value = tage(0)
            Control(Of Button)(dialog, "btnSearch").PerformClick()
            Dim treffer As DataTable = CType(Control(Of GridExBase)(dialog, "grdTermin").DataSource, DataSet).Tables("SUCHE")
            For Each tag As Date In tage
                Dim erster As Integer = treffer.Rows.Cast(Of DataRow).Where(Function(row) CDate(row("TER_DATUM")) = tag).Min(Function(row) CInt(row("TREFFER")))
                For Each row As DataRow In treffer.Rows.Cast(Of DataRow).Where(Function(r) CInt(r("TREFFER")) = erster)
                    row("Selected") = 1
                Next
            Next
            Control(Of Button)(dialog, "btnTermin").PerformClick()
            Return boxes.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Termin suchen for a service with one visit left: the visit booked leaves the list of hits.
    ''' </summary>
    <Fact>
    Public Sub TheLastOpenVisitBookedLeavesTheHits()
        Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "LO", "@nachname", "Letzter")
        Dim leistung As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "KG61", "@name", "Krankengymnastik", "@dauer", 30)
        Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Letzte", "@vorname", "Lea")
        Using task As New PatientTask
            task.Fill()
        End Using
        Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@nummer", "V-61", "@typ", 1, "@pat_id", patient, "@datum", Today, "@anzahl", 1)
        Dim zeile As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", leistung, "@anzahl", 1, "@offen", 1, "@folge", 1)
        Using dialog As New PatientTerminSearchDialog With {.Patient = patient, .AuftragLeistung = zeile}
            Assert.Equal("Termin speichern: Es wurde ein Termin eingetragen.", Buchen(dialog, mitId, New Date(2032, 3, 1)))
            Dim treffer As DataTable = CType(Control(Of GridExBase)(dialog, "grdTermin").DataSource, DataSet).Tables("SUCHE")
            Assert.Equal(0, treffer.Rows.Cast(Of DataRow).Count(Function(row) CInt(row("Selected")) = 1))
        End Using
    End Sub

End Class
