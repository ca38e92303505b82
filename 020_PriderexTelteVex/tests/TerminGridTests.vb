Imports Priderex.Common
Imports Xunit

<Collection("Database")>
Public Class TerminGridTests

    ''' <summary>
    ''' Kalender → Termine: the list's own query gives each appointment its day (TER_DATUM) for the
    ''' Tag and Datum columns, and the export its times.
    ''' </summary>
    <Fact>
    Public Sub ListedAppointmentCarriesItsDay()
        Dim beginn As New Date(2031, 2, 4, 10, 15, 0)
        Dim patId As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Tagmann", "@vorname", "Tina")
        Dim id As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.PATIENT), "@pat_id", patId, "@beginn", beginn, "@ende", beginn.AddMinutes(30),
                                              "@dauer", 30, "@checkpast", False)
        Using grid As New TerminGrid
            Dim command As DbCommand = Control(Of DbCommand)(grid, "dbcSelect")
            command.GetParameter("@ben_kurz").Value = DbConnection.UserName
            command.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            command.GetParameter("@beginn").ValueObject = beginn.Date
            command.GetParameter("@ende").ValueObject = beginn.Date.AddDays(1)
            Dim termine As New DataSet
            command.Fill(termine)
            Assert.False(command.HasErrors)
            Dim row As DataRow = termine.Tables("ST_TERMIN").Select("TER_ID = " & id)(0)
            Assert.Equal({beginn.Date.ToString(), "10:15", "10:45"}, {CDate(row("TER_DATUM")).ToString(), CStr(row("TER_BEGINNZEIT")), CStr(row("TER_ENDEZEIT"))})
            ' The program's list lives as long as the program: its handler of the patients' list goes with it.
            DataSetFactory.RemoveHandler("PatientUnique", CType([Delegate].CreateDelegate(GetType(DataSetFactory.DataSetFactoryChangeHandler), grid, "PatientDataSetChangedHandler"), DataSetFactory.DataSetFactoryChangeHandler))
        End Using
    End Sub

    ''' <summary>
    ''' Termine list, Export to a file chosen in the save dialog: an appointment whose text holds the
    ''' separator and quotes stays one field of its CSV row, read back as it was written.
    ''' </summary>
    <Fact>
    Public Sub ExportKeepsATextWithTheSeparatorInOneField()
        Dim beginn As New Date(2031, 2, 6, 9, 0, 0)
        Dim text As String = "Bitte ""Handtuch""; Socken mitbringen"
        Dim patId As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Exportmann", "@vorname", "Emil")
        Dim id As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.PATIENT), "@pat_id", patId, "@beginn", beginn, "@ende", beginn.AddMinutes(30),
                                              "@dauer", 30, "@text", text, "@checkpast", False)
        Dim datei As String = IO.Path.Combine(IO.Path.GetTempPath(), "ExportTermine" & id & ".csv")
        Using liste As New TerminGrid,
              speichern As New DialogAnswer(Of Form)(Sub(dialog)
                                                         If dialog.GetType().Name <> "DialogForm" Then Return
                                                         dialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = datei
                                                         CType(dialog.AcceptButton, Button).PerformClick()
                                                     End Sub)
            liste.Show()
            Control(Of Priderex.Control.CalendarComboBase)(liste, "calEnde").Value = beginn.Date
            Control(Of Priderex.Control.CalendarComboBase)(liste, "calBeginn").Value = beginn.Date
            liste.Fill()
            Control(Of Button)(liste, "btnExport").PerformClick()
        End Using
        Using csv As New FileIO.TextFieldParser(datei, System.Text.Encoding.Default) With {.Delimiters = {";"}, .HasFieldsEnclosedInQuotes = True}
            Dim felder As String()
            Do
                felder = csv.ReadFields()
            Loop Until felder(0) = CStr(id)
            Assert.Equal({"16", text}, {CStr(felder.Length), felder(15)})
        End Using
        IO.File.Delete(datei)
    End Sub

    ''' <summary>
    ''' Termine list with the Gruppe filter, one row for each participant: the second one's row,
    ''' Löschen, and Ja while the list refills (as under Mono; here through its AutoRefresh, another
    ''' workstation having booked) takes out the participant the question names.
    ''' </summary>
    <Fact>
    Public Sub GroupFilterRemovesTheNamedParticipant()
        Using boxes As New MessageBoxes(DialogResult.Yes), window As New MainWindowScope
            Dim gru As Integer = -Serien.Procedure("PRC_INSERT_GRUPPE", "@name", "Yoga")
            Dim erster As Integer = GruppeTerminTests.Patient("Erster"), zweiter As Integer = GruppeTerminTests.Patient("Zweiter")
            Dim beginn As Date = Today.AddDays(2).AddHours(8)
            Dim id As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.GRUPPE), "@gru_id", gru, "@beginn", beginn, "@ende", beginn.AddHours(1), "@dauer", 60, "@checkpast", False)
            Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", id, "@gru_id", gru, "@pat_id", erster)
            Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", id, "@gru_id", gru, "@pat_id", zweiter)
            Using liste As New TerminGrid
                ShowWithGroupFilter(liste, gru, beginn)
                liste.OnDelete()
                Priderex.Control.FormBase.TimerInterval = 0
            End Using
            Assert.StartsWith("Teilnehmer entfernen: Wollen Sie den Teilnehmer ""Zweiter", boxes.ToString())
            Assert.Equal({erster}, CalendarFormTests.Werte(Of Integer)("select TER_PAT_ID from ST_TERMIN_GRUPPE where TER_ID = " & id))
        End Using
    End Sub

    ''' <summary>
    ''' Termine list with the Gruppe filter: the second and third participants' rows, Löschen and
    ''' Ja while the list refills take out just these two, and the list shows the first one alone.
    ''' </summary>
    <Fact>
    Public Sub GroupFilterRemovesEverySelectedParticipant()
        Using boxes As New MessageBoxes(DialogResult.Yes), window As New MainWindowScope
            Dim gru As Integer = -Serien.Procedure("PRC_INSERT_GRUPPE", "@name", "Pilates")
            Dim teilnehmer As Integer() = {"Anna", "Berta", "Clara"}.Select(Function(name) GruppeTerminTests.Patient(name)).ToArray()
            Dim beginn As Date = Today.AddDays(3).AddHours(9)
            Dim id As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.GRUPPE), "@gru_id", gru, "@beginn", beginn, "@ende", beginn.AddHours(1), "@dauer", 60, "@checkpast", False)
            For Each pat As Integer In teilnehmer
                Serien.Procedure("PRC_INSERT_TERMIN_GRUPPE", "@ter_id", id, "@gru_id", gru, "@pat_id", pat)
            Next
            Using liste As New TerminGrid
                ShowWithGroupFilter(liste, gru, beginn)
                liste.GridControl.SelectedItems.Add(1)
                liste.OnDelete()
                Priderex.Control.FormBase.TimerInterval = 0
                Assert.Equal(1, liste.GridControl.RowCount)
            End Using
            Assert.Equal({teilnehmer(0)}, CalendarFormTests.Werte(Of Integer)("select TER_PAT_ID from ST_TERMIN_GRUPPE where TER_ID = " & id))
        End Using
    End Sub

    ''' <summary>
    ''' Shows the list with the Gruppe filter on its last row, its AutoRefresh due (the caller sets
    ''' TimerInterval back to 0) after another workstation has booked at beginn.
    ''' </summary>
    Private Shared Sub ShowWithGroupFilter(liste As TerminGrid, gru As Integer, beginn As Date)
        liste.Show()
        Control(Of Priderex.Control.CalendarComboBase)(liste, "calEnde").Value = Today.AddDays(7)
        Control(Of Priderex.Control.DbMultiColumnCombo)(liste, "cboGruppe").Value = gru
        Priderex.Control.FormBase.TimerInterval = 1
        liste.AutoRefresh = True
        TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.VERWALTUNG), "@beginn", beginn, "@ende", beginn.AddHours(1), "@dauer", 60)
        liste.Fill()
        liste.GridControl.MoveLast()
    End Sub

End Class
