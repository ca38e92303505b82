Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Xunit

''' <summary>Groups: their patients, and their appointments booked and listed in the Termine list.</summary>
<Collection("Database")>
Public Class GruppeTerminTests
    Inherits Hauptfenster

    ''' <summary>
    ''' A patient added to a group in GruppeDialog (picked in the patient list, confirmed in
    ''' GruppePatientDialog) is listed with the patient's number.
    ''' </summary>
    <Fact>
    Public Sub PatientAddedToAGroupIsListedWithItsNumber()
        Using boxes As New MessageBoxes
            Dim gru As Integer = Gruppe("Nordic Walking")
            Dim pat As Integer = Patient("Nord")
            Dim ik As Object = DbCommand.ExecuteScalar("select min(MAN_IK) from ST_MANDANT", False)
            Using dialog As New GruppeDialog With {.IndexValue = gru},
                  auswahl As New DialogAnswer(Of PatientGrid)(Sub(grid)
                                                                grid.GridControl.SelectedIndex = New Object() {pat, ik}
                                                                grid.OnSelect()
                                                            End Sub),
                  zusatz As New DialogAnswer(Of GruppePatientDialog)(Sub(zusatzdialog) Control(Of Button)(zusatzdialog, "btnOK").PerformClick())
                dialog.Show(False)
                Control(Of Button)(dialog, "btnAddPatient").PerformClick()
                Dim row As DataRow = CType(Control(Of GridExBase)(dialog, "grdPatient").DataSource, DataSet).Tables(0).Rows.Cast(Of DataRow).Single()
                Assert.Equal({pat.ToString, Nummer(pat)}, {row("GRP_PAT_ID").ToString, row("IndexMember").ToString})
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' A group appointment booked in TerminInsertDialog gets the group's patients, and the Termine
    ''' list filtered by the group shows it once for each of them.
    ''' </summary>
    <Fact>
    Public Sub GroupAppointmentGetsTheGroupsPatientsAndIsListedForEach()
        Using boxes As New MessageBoxes
            Dim gru As Integer = Gruppe("Rückenschule")
            Dim patienten As Integer() = {Patient("Alt"), Patient("Berg")}
            For Each pat As Integer In patienten
                Serien.Procedure("PRC_INSERT_GRUPPE_PATIENT", "@gru_id", gru, "@pat_id", pat)
            Next
            Dim beginn As Date = Today.AddDays(2).AddHours(10)
            Dim id As Integer
            Using dialog As New TerminInsertDialog With {.Gruppe = gru, .Datum = beginn.Date, .Beginn = beginn}
                dialog.Show(False)
                dialog.Dirty = True
                dialog.Accept()
                id = DataConvert.ReadInteger(dialog.IndexValue)
            End Using
            Using liste As New TerminGrid
                liste.Show()
                Control(Of CalendarComboBase)(liste, "calEnde").Value = Today.AddDays(7)
                Control(Of DbMultiColumnCombo)(liste, "cboGruppe").Value = gru
                liste.Fill()
                Dim rows = CType(Control(Of GridExBase)(liste, "grdTermin").DataSource, DataSet).Tables(0).Rows.Cast(Of DataRow)
                Assert.Equal(patienten.Select(Function(pat) id & ";" & pat), rows.Select(Function(row) CStr(row("TER_ID")) & ";" & CStr(row("TER_PAT_ID"))))
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Termine list of a full group appointment: a participant removed, Ja to the waiting list's
    ''' offer, and its first patient takes the freed place.
    ''' </summary>
    <Fact>
    Public Sub FreedPlaceGoesToTheFirstOfTheWaitingList()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim gru As Integer = -Serien.Procedure("PRC_INSERT_GRUPPE", "@name", "Aquafit", "@warteliste", 2)
            Dim erster As Integer = Patient("Erster"), wartend As Integer = Patient("Wartend")
            Serien.Procedure("PRC_INSERT_GRUPPE_PATIENT", "@gru_id", gru, "@pat_id", erster)
            Dim beginn As Date = Today.AddDays(3).AddHours(11)
            Dim id As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.GRUPPE), "@gru_id", gru, "@gru_maximum", 1,
                                                  "@beginn", beginn, "@ende", beginn.AddHours(1), "@dauer", 60, "@checkpast", False)
            Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", id, "@gru_id", gru, "@pat_id", wartend)
            Using liste As New TerminGrid
                liste.Show()
                Control(Of CalendarComboBase)(liste, "calEnde").Value = Today.AddDays(7)
                Control(Of DbMultiColumnCombo)(liste, "cboPatient").Value = erster
                ' As in the main window, the list follows the changes of other workstations (here at
                ' once, while the questions are open): one books the group's next appointment.
                FormBase.TimerInterval = 1
                liste.AutoRefresh = True
                TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.GRUPPE), "@gru_id", gru, "@beginn", beginn.AddDays(1), "@ende", beginn.AddDays(1).AddHours(1), "@dauer", 60)
                liste.Fill()
                liste.GridControl.SelectedIndex = New Object() {id, erster}
                liste.OnDelete()
                FormBase.TimerInterval = 0
            End Using
            Assert.Equal({wartend}, CalendarFormTests.Werte(Of Integer)("select TER_PAT_ID from ST_TERMIN_GRUPPE where TER_ID = " & id))
            Assert.EndsWith("wurde in den Termin eingetragen.", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Extras → Gruppentermin suchen lists a full appointment while its group's waiting list has
    ''' room, Termin eintragen puts the patient on that list, and once it is full the appointment
    ''' is no longer listed.
    ''' </summary>
    <Fact>
    Public Sub FullAppointmentIsBookedOnTheWaitingListUntilThatIsFull()
        Using boxes As New MessageBoxes
            Dim gru As Integer = -Serien.Procedure("PRC_INSERT_GRUPPE", "@name", "Pilates", "@warteliste", 1)
            Dim beginn As Date = Today.AddDays(2).AddHours(9)
            Dim id As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.GRUPPE), "@gru_id", gru, "@gru_maximum", 1,
                                                  "@beginn", beginn, "@ende", beginn.AddHours(1), "@dauer", 60, "@checkpast", False)
            Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", id, "@gru_id", gru, "@pat_id", Patient("Voll"))
            Dim wartend As Integer = Patient("Wartend")
            Using dialog As New GruppeTerminSearchDialog With {.Datum = Today, .Beginn = Today}
                dialog.Show(False)
                dialog.Patient = wartend
                Control(Of DbMultiColumnCombo)(dialog, "cboGruppe").Value = gru
                Control(Of Button)(dialog, "btnFind").PerformClick()
                Dim treffer As DataTable = CType(Control(Of GridExBase)(dialog, "grdTermin").DataSource, DataSet).Tables("SUCHE")
                Assert.Equal({id & ";1"}, treffer.Rows.Cast(Of DataRow).Select(Function(row) row("TER_ID") & ";" & row("ANZAHL")))
                Control(Of Button)(dialog, "btnTermin").PerformClick()
                Control(Of Button)(dialog, "btnFind").PerformClick()
                Assert.Equal(0, CType(Control(Of GridExBase)(dialog, "grdTermin").DataSource, DataSet).Tables("SUCHE").Rows.Count)
            End Using
            Assert.Equal({wartend}, CalendarFormTests.Werte(Of Integer)("select TER_PAT_ID from ST_TERMIN_WARTELISTE where TER_ID = " & id))
            Assert.Equal("Termin speichern: Der Termin wurde erfolgreich eingetragen.", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' A patient only on the waiting list of the group's future appointment, taken out of the group
    ''' in GruppeDialog: Ja to the question takes the entry off and the one behind moves up.
    ''' </summary>
    <Fact>
    Public Sub PatientOnlyOnTheWaitingListIsTakenOffIt()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim gru As Integer = -Serien.Procedure("PRC_INSERT_GRUPPE", "@name", "Rehasport", "@warteliste", 2)
            Dim beginn As Date = Today.AddDays(2).AddHours(8)
            Dim id As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.GRUPPE), "@gru_id", gru, "@gru_maximum", 1,
                                                  "@beginn", beginn, "@ende", beginn.AddHours(1), "@dauer", 60, "@checkpast", False)
            Dim patienten As Integer() = {Patient("Platz"), Patient("Wartend"), Patient("Dahinter")}
            For Each pat As Integer In patienten
                Serien.Procedure("PRC_INSERT_GRUPPE_PATIENT", "@gru_id", gru, "@pat_id", pat)
                Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", id, "@gru_id", gru, "@pat_id", pat)
            Next
            Using dialog As New GruppeDialog With {.IndexValue = gru}
                dialog.Show(False)
                Control(Of GridExBase)(dialog, "grdPatient").SelectedIndex = patienten(1)
                Control(Of Button)(dialog, "btnRemovePatient").PerformClick()
            End Using
            Assert.Equal({patienten(2) & ";1"}, CalendarFormTests.Werte(Of String)("select TER_PAT_ID || ';' || TER_FOLGE from ST_TERMIN_WARTELISTE where TER_ID = " & id))
            Assert.Contains("aus allen zukünftigen Terminen entfernen?", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' A prescription of 2 visits dropped on the first of 3 group appointments: Ja to the further
    ''' appointments adds the patient to as many more as the prescription has left, 1.
    ''' </summary>
    <Fact>
    Public Sub FurtherGroupAppointmentsTakeOnlyTheOpenVisits()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim gru As Integer = Gruppe("Beckenboden")
            Dim pat As Integer = Patient("Becken")
            Dim auf As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@pat_id", pat, "@anzahl", 2, "@datum", Today, "@typ", 1)
            Dim beginn As Date = Today.AddDays(2).AddHours(9)
            Dim ids As Integer() = Enumerable.Range(0, 3).Select(Function(woche) -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.GRUPPE), "@gru_id", gru,
                "@beginn", beginn.AddDays(7 * woche), "@ende", beginn.AddDays(7 * woche).AddHours(1), "@dauer", 60, "@checkpast", False)).ToArray()
            ' As the drop on the calendar does: the patient is added, then asked about the rest.
            Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", ids(0), "@gru_id", gru, "@pat_id", pat, "@auf_id", auf)
            Dim form As CalendarForm = CalendarFormTests.Kalender(CalendarFormTests.Tageskalender("GA"), beginn.Date)
            GetType(CalendarForm).GetMethod("CheckForMoreGAP", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {gru, pat, auf, beginn})
            Assert.Equal({ids(0), ids(1)}, CalendarFormTests.Werte(Of Integer)("select TER_ID from ST_TERMIN_GRUPPE where TER_PAT_ID = " & pat & " order by TER_BEGINN"))
            Assert.Contains("Wollen Sie", boxes.ToString())
        End Using
    End Sub

    Private Shared Function Gruppe(name As String) As Integer
        Return -Serien.Procedure("PRC_INSERT_GRUPPE", "@name", name)
    End Function

    ''' <summary>A new patient; the patient list kept by the program (DataSetFactory) is read anew.</summary>
    Friend Shared Function Patient(nachname As String) As Integer
        DataSetFactory.Set("ST_PATIENT", "", Nothing)
        Return -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", nachname, "@vorname", "Eva")
    End Function

    Private Shared Function Nummer(pat As Integer) As String
        Return DbCommand.ExecuteScalar("select PAT_NUMMER from ST_PATIENT where PAT_ID = " & pat, False).ToString
    End Function

    ''' <summary>
    ''' A double click on the waiting list of PatientDialog opens the appointment once.
    ''' </summary>
    <Fact>
    Public Sub WaitingListDoubleClickOpensTheAppointmentOnce()
        Using boxes As New MessageBoxes
            Dim gru As Integer = -Serien.Procedure("PRC_INSERT_GRUPPE", "@name", "Zumba", "@warteliste", 1)
            Dim beginn As Date = Today.AddDays(2).AddHours(15)
            Dim id As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.GRUPPE), "@gru_id", gru, "@gru_maximum", 1,
                                                  "@beginn", beginn, "@ende", beginn.AddHours(1), "@dauer", 60, "@checkpast", False)
            Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", id, "@gru_id", gru, "@pat_id", Patient("Drin"))
            Dim wartend As Integer = Patient("Wartet")
            Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", id, "@gru_id", gru, "@pat_id", wartend)
            Using dialog As New PatientDialog With {.IndexValue = New Object() {wartend, ""}},
                  termin As New DialogAnswer(Of TerminDialog)(Sub(d) d.DialogResult = DialogResult.Cancel)
                dialog.Show(False)
                Dim liste As GridExBase = Control(Of GridExBase)(dialog, "grdWarteliste")
                GetType(Windows.Forms.Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(liste, {EventArgs.Empty})
                Assert.Equal(1, termin.Count)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
