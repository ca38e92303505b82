' Part of the calendar form that documents a selected appointment, reloads the grid's columns and
' daily plan data, builds the period caption, sets up the form from settings and opens the
' appointment insert dialog. Document filters the selection down to one distinct appointment. It
' then either hands it to the GDT export or passes patient and mandant data, queried from the
' database, to the Akte object. Fill reads colour settings first, then fills the column table
' through dbcSpalte and loads plan rows per column through dbcLoadPlan. The Insert overloads all
' funnel into one private Insert that maps the last mouse position to a time and resource.
Imports Janus.Windows.GridEX
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Database

Partial Public Class CalendarForm
  Inherits FormBase

  Public Sub Document()
    Dim bw As Date = Date.Now
    Dim akteDisabled As New DbSetting("Global", "AkteDisabled", "")

    ' Once the current date reaches the fixed cutoff, the notice is shown and "True" is persisted
    ' to the global AkteDisabled setting. The method then returns before any selection is
    ' examined.
    If bw >= New Date(2021, 8, 1) Then
      MessageBox.Show("Starke Akte wird ab dem 01.08.2021 nicht mehr unterstützt." & vbCrLf & vbCrLf &
                      "Bei Fragen wenden Sie sich bitte an unsere Beratung für unsere Praxis - Software. Tel: 0800 123 4567",
                      "Termin dokumentieren",
                      MessageBoxButtons.OK,
                      MessageBoxIcon.Information)
      akteDisabled.SetValue("True")
      Return
    End If


    ' Hole alle markierten Termine in "cells"
    Dim icount As Integer = -1
    ' Cells sharing an IndexValue belong to the same appointment, so only the first cell per index
    ' is kept. Three selected cells of one appointment therefore give icount = 1. When no calendar
    ' is selected, icount stays -1 and the final "please select" message is shown.
    Dim cells As New ArrayList
    Dim indiceFContained As New ArrayList
    If SelectedCalendar IsNot Nothing Then

      For Each cell As CalendarCell In SelectedCalendar.SelectedCells
        If indiceFContained.Contains(cell.IndexValue) = False Then
          cells.Add(cell)
          indiceFContained.Add(cell.IndexValue)
        End If
      Next cell
      icount = cells.Count
    End If

    ' Zeige ggf. Meldung
    If icount = 1 Then
      Dim cell As CalendarCell = DirectCast(cells(0), CalendarCell)

      ' Nur bei Termin Doku anbieten
      If cell.Typ = CalendarCell.CellTypes.Appointment Then

        '--> Mit GDT kein Suchdialog
        If (XmlPatient.GdtActive) Then
          ' With GDT active, the appointment is exported instead of opening the search dialog, and
          ' the status is not changed.
          DoGdtExport(cell, 6301)
          Exit Sub
        End If
        Try
          'Hole Status selected
          Select Case cell.Status.ToUpper()
            Case "WAHRGENOMMEN"

            ' Any status other than WAHRGENOMMEN (compared case-insensitively) is set to
            ' WAHRGENOMMEN before documenting.
            Case Else
              SetStatus("WAHRGENOMMEN")

          End Select

          Dim dbCmd As New DbCommand
          dbCmd.CommandType = CommandType.Text

          Dim ter_id As String = CStr(cell.IndexValue)

          dbCmd.CommandText = "select TER_PAT_ID from ST_TERMIN where TER_ID = " & ter_id
          Dim pat_id As String = CStr(dbCmd.Execute)

          ' Days from the fixed reference date to the appointment start, converted to a string. A
          ' start ten days after that date gives "10".
          Dim bDatum As String = DateDiff(DateInterval.Day, CDate("28.12.1800"), cell.Beginn)

          ' Resolves the IK of the mandant the appointment belongs to, joining through the
          ' patient/mandant link on both patient and mandant id.
          dbCmd.CommandText = "select MAN_IK from ST_TERMIN "
          dbCmd.CommandText &= "left join ST_PATIENT_MANDANT on TER_PAT_ID = PMA_PAT_ID AND TER_MAN_ID = PMA_MAN_ID "
          dbCmd.CommandText &= "left join ST_MANDANT on PMA_MAN_ID = MAN_ID "
          dbCmd.CommandText &= "where (PMA_PAT_ID = " & pat_id & " And TER_ID = " & ter_id & ")"
          Dim bIK As String = CStr(dbCmd.Execute)

          Dim starkeAkte As New Akte()
          If (starkeAkte.IsInstalled()) Then
            ' Looks up the patient's number for the mandant with that IK. Single quotes in the IK
            ' are doubled so the literal stays intact.
            dbCmd.CommandText = "select PMA_NUMMER from ST_PATIENT LEFT JOIN ST_PATIENT_MANDANT ON PAT_ID = PMA_PAT_ID LEFT JOIN ST_MANDANT ON PMA_MAN_ID = MAN_ID " _
                                & "where PAT_ID = " & pat_id & " and MAN_IK ='" & Replace(bIK, "'", "''") & "'"
            Dim bPatNummer As String = CStr(dbCmd.Execute)

            Dim bObjektkennung = "Termin"
            Dim bObjekttype = "Patient"
            Dim bCmd = "SP"

            Dim bOk = starkeAkte.Open(bDatum, bObjektkennung, bObjekttype, bPatNummer, bIK, bCmd, True)
            ' A False result from Open only shows an error; an exception inside the whole block is
            ' caught below and shown with the information icon.
            If bOk = False Then
              MessageBox.Show("StarkeAkte konnte nicht gestartet werden.",
                        "Termin dokumentieren",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
            End If
          End If

        Catch ex As Exception
          MessageBox.Show("StarkeAkte konnte nicht gestartet werden." & vbCrLf & vbCrLf & "Fehler: " & ex.Message,
                          "Termin dokumentieren",
                          MessageBoxButtons.OK,
                          MessageBoxIcon.Information)

        End Try
        Return
      Else
        Dim strNotice As String = String.Empty

        ' Group appointments always get a notice. Other non-appointment types still go to the GDT
        ' export when GDT is active.
        If cell.Typ = CalendarCell.CellTypes.GroupAppointment Then
          strNotice = "Gruppentermine können nicht dokumentiert werden."
        Else
          '--> Mit GDT kein Suchdialog
          If (XmlPatient.GdtActive) Then
            DoGdtExport(cell, 6301)
            Exit Sub
          End If

          strNotice = "Für diesen Termin ist keine Verordnung angegeben, " & _
                      "der Termin kann daher nicht dokumentiert werden."
        End If

        MessageBox.Show(strNotice,
                        "Termin dokumentieren",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)

        Return

      End If

    End If

    ' Keine oder falsche Auswahl
    MessageBox.Show("Bitte markieren Sie einen Termin, um zu dokumentieren.",
                    "Termin dokumentieren",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)

  End Sub

  Private Sub DoGdtExport(cell As Priderex.Control.CalendarCell, section As Integer)
    ' Only cells whose Typ value is at most 2 are exported; for any other type the call does
    ' nothing.
    If (cell.Typ <= 2) Then
      Dim ter_id = Convert.ToInt32(cell.IndexValue)

      XmlPatient.CreateGDTData(section, ter_id)
    End If

  End Sub


  Public Overrides Sub Fill()
    ' Each setting is read before GetColor so the status label shows the stored colour. The same
    ' Read-then-use order applies to the tooltip and grid colours below.
    setPraxisGeoeffnet.Read()
    staPraxisGeoeffnet.Color = setPraxisGeoeffnet.GetColor()

    setPraxisGeschlossen.Read()
    staPraxisGeschlossen.Color = setPraxisGeschlossen.GetColor()

    setPraxisReserve.Read()
    staPraxisReserve.Color = setPraxisReserve.GetColor()

    setMitarbeiterArbeitszeit.Read()
    staMitarbeiterArbeitszeit.Color = setMitarbeiterArbeitszeit.GetColor()

    setMitarbeiterPause.Read()
    staMitarbeiterPause.Color = setMitarbeiterPause.GetColor()

    setMitarbeiterBereitschaft.Read()
    staMitarbeiterBereitschaft.Color = setMitarbeiterBereitschaft.GetColor()

    setMitarbeiterAbwesend.Read()
    staMitarbeiterAbwesend.Color = setMitarbeiterAbwesend.GetColor()

    setRaumVerfuegbar.Read()
    staRaumVerfuegbar.Color = setRaumVerfuegbar.GetColor()

    setRaumNichtVerfuegbar.Read()
    staRaumNichtVerfuegbar.Color = setRaumNichtVerfuegbar.GetColor()

    setGeraetVerfuegbar.Read()
    staGeraetVerfuegbar.Color = setGeraetVerfuegbar.GetColor()

    setGeraetNichtVerfuegbar.Read()
    staGeraetNichtVerfuegbar.Color = setGeraetNichtVerfuegbar.GetColor()

    setPatientVerfuegbar.Read()
    staPatientVerfuegbar.Color = setPatientVerfuegbar.GetColor()

    setAutoFillPatient.Read()

    setTimeToolTip.Read()
    SetToolTip()

    setTerminReserviert.Read()
    staTerminReserviert.Color = setTerminReserviert.GetColor()

    setTerminTerminiert.Read()
    staTerminTerminiert.Color = setTerminTerminiert.GetColor()

    setTerminAbgesagt.Read()
    staTerminAbgesagt.Color = setTerminAbgesagt.GetColor()

    setTerminWahrgenommen.Read()
    staTerminWahrgenommen.Color = setTerminWahrgenommen.GetColor()

    setTerminAusgefallen.Read()
    staTerminAusgefallen.Color = setTerminAusgefallen.GetColor()

    setTerminFrei.Read()
    staTerminFrei.Color = setTerminFrei.GetColor()

    setHolidayColor.Read()
    CalendarGrid.HolidayColor = setHolidayColor.GetColor()

    setVacationColor.Read()
    CalendarGrid.VacationColor = setVacationColor.GetColor()

    ' Kalenderkopf füllen
    CalendarHeader.Datum = Datum
    CalendarHeader.Patient = Patient

    ' CalendarGrid
    CalendarGrid.Datum = Datum
    CalendarGrid.Patient = Patient
    dtsGrid.Clear()

    ' Patient = 0 means calendar mode: the title comes from the calendar name and only @kal_id is
    ' bound. Otherwise the form shows one patient and only @pat_id is bound.
    If Patient = 0 Then
      ' Titel und Parameter setzen
      Me.Text = DataConvert.ReadString(DbCommand.ExecuteScalar("select KAL_NAME from ST_KALENDER where KAL_ID = " & DataConvert.Write(IndexValue), True))

      dbcSpalte.GetParameter("@kal_id").ValueObject = IndexValue
      dbcSpalte.GetParameter("@pat_id").Value = ""
    Else
      ' Titel und Parameter setzen
      Me.Text = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT PAT_NAME FROM ST_PATIENT WHERE PAT_ID = " & DataConvert.Write(Patient), True))

      dbcSpalte.GetParameter("@kal_id").Value = ""
      dbcSpalte.GetParameter("@pat_id").ValueObject = Patient
    End If
    dbcSpalte.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcSpalte.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcSpalte.GetParameter("@datum").ValueObject = Datum

    ' Plan data is loaded only if the columns loaded without errors, once per column row, with
    ' begin and end both set to that column's date.
    dbcSpalte.Fill(dtsGrid.DataSet)
    If dbcSpalte.HasErrors = False Then
      ' Plandaten laden, die sich täglich ändern

      dbcLoadPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
      dbcLoadPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

      For Each row As DataRow In dtsGrid.DataSet.Tables("ST_KALENDERSPALTE").Rows
        dbcLoadPlan.GetParameter("@beginn").ValueObject = row("KSP_DATUM")
        dbcLoadPlan.GetParameter("@ende").ValueObject = row("KSP_DATUM")
        dbcLoadPlan.GetParameter("@mit_id").ValueObject = row("KSP_MIT_ID")
        dbcLoadPlan.GetParameter("@rau_id").ValueObject = row("KSP_RAU_ID")
        dbcLoadPlan.GetParameter("@ger_id").ValueObject = row("KSP_GER_ID")

        dbcLoadPlan.Fill(dtsGrid.DataSet)
        ' The first failing plan load leaves the method, so the grid is not refreshed with partial
        ' plan data.
        If dbcLoadPlan.HasErrors Then Exit Sub
      Next

      ' Refresh runs only after every column's plan data loaded.
      Refresh()
    End If

  End Sub


  ''' <summary>
  ''' Asks the server function UDF_GET_BEGINN for the grid's start time based on the server's
  ''' current time. The calendar is then reloaded in calendar mode only.
  ''' </summary>
  Private Sub FillCalendar(ByVal value As Object)
    ' Starttag bestimmen und an Aufsetzer übergeben!
    Dim cmdText As String = "declare @beginn datetime; " & _
                            "set @beginn = getdate(); " & _
                            "select dbo.UDF_GET_BEGINN(@beginn)"

    Dim cmdStartTime As New DbCommand(DataProvider.SQLServer2000)
    cmdStartTime.CommandText = cmdText
    CalendarGrid.StartTime = DataConvert.ReadDateTime(cmdStartTime.ExecuteScalar())

    If Me.Patient = 0 Then
      dtsKalender.Clear()

      dbcLoad.GetParameter("@ben_kurz").Value = DbConnection.UserName
      dbcLoad.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
      dbcLoad.GetParameter("@id").ValueObject = value
      dbcLoad.Fill(dtsKalender.DataSet)

      ' OnFill runs only when the load succeeded and a date has been set; Date.MinValue counts as
      ' no date.
      If dbcLoad.HasErrors = False Then
        ' Aufsetzen, falls Datum gesetzt
        If Datum > Date.MinValue Then
          OnFill()
        End If
      End If
    Else
      ' Aufsetzen, falls Datum gesetzt
      If Datum > Date.MinValue Then
        OnFill()
      End If
    End If
  End Sub


  Public Function GetZeitraumText() As String
    Dim bFirstDate As Date
    Dim bLastDate As Date

    ' An empty column table yields an empty string. Otherwise the loop keeps the earliest and
    ' latest column date, replacing a value only when the new date is strictly earlier or later.
    If CalendarGrid.ColumnDataTable.Rows.Count > 0 Then
      bFirstDate = Date.MaxValue
      bLastDate = Date.MinValue


      For Each row As DataRow In CalendarGrid.ColumnDataTable.Rows
        Dim bDatum As Date = DataConvert.ReadDateTime(row.Item(CalendarGrid.ColumnDateMember))

        If bDatum.Subtract(bFirstDate).TotalMinutes < 0 Then
          bFirstDate = bDatum
        End If
        If bLastDate.Subtract(bDatum).TotalMinutes < 0 Then
          bLastDate = bDatum
        End If
      Next row
    Else
      Return ""
    End If

    ' Formatting depends on which parts differ. Different years give full dates on both sides.
    ' Different months drop the year on the left. The same month gives only the day on the left,
    ' e.g. days 3 and 7 read "03. - 07." followed by month and year. A single date is printed
    ' once.
    If bFirstDate <> bLastDate Then
      If bFirstDate.Year <> bLastDate.Year Then
        Return Strings.Format(bFirstDate, "dd. MMMM yyyy") & " - " & Strings.Format(bLastDate, "dd. MMMM yyyy")

      Else
        If bFirstDate.Month <> bLastDate.Month Then
          Return Strings.Format(bFirstDate, "dd. MMMM") & " - " & Strings.Format(bLastDate, "dd. MMMM yyyy")
        Else
          Return Strings.Format(bFirstDate, "dd.") & " - " & Strings.Format(bLastDate, "dd. MMMM yyyy")
        End If
      End If
    Else
      Return Strings.Format(bFirstDate, "dd. MMMM yyyy")
    End If
  End Function

  Private Sub InitializeForm()
    If (Config.Config.Express) Then
      menSearch.Visible = False
    End If

    If setCalendarRefresh.GetString = "Manual" Then
      ' A manual refresh setting turns off the shared timer by setting its interval to 0.
      FormBase.TimerInterval = 0
    End If

    '' Farben in Toolbar einfügen
    SetIcons()

    ' resize grid to avoid scrollbar under initialization
    CalendarGrid.Width = panGrid.Width

    ' Anzeigelabel einlesen
    CalendarGrid.OrderLabel = Config.Config.Auftrag.S1

    ' Zeitspalten einlesen
    TimeColumns = setZeitspalten.GetInteger

    ' Für UserHeight Tool menü abschalten
    menUserHeight.Visible = setUserHeight.GetInteger > 0

    ' Icon Zuzahlung anzeigen
    CalendarCell.ZuzahlungActive = setIconZuzahlung.GetBoolean

    ' Grid and printer take the same two flags, so printed output hides the same cancelled and
    ' missed appointments as the screen.
    CalendarGrid.ShowAbgesagt = setShowAbgesagt.GetBoolean()
    CalendarGrid.ShowAusgefallen = setShowAusgefallen.GetBoolean()
    CalendarPrinter.ShowAbgesagt = setShowAbgesagt.GetBoolean()
    CalendarPrinter.ShowAusgefallen = setShowAusgefallen.GetBoolean()

    ' Wenn GDT aktiv muss Alles WhG ausgeblendet werden
    If XmlPatient.GdtActive Then
      menAlleWahrnehmen.Enabled = False
    End If

    ' Wenn Patient = Valnotia dann Custom umbenennen
    If setPatientValnotia.GetBoolean Then
      menCustom.Text = "&Geburtstagsbuchung"
    End If

  End Sub

  Public Sub Insert()
    Insert(DBNull.Value, DBNull.Value, DBNull.Value, Nothing)
  End Sub

  Private Sub Insert(ByVal auf_id As Object, ByVal pat_id As Object, ByVal gru_id As Object, ByVal ale_id As Object)
    ' Rights T or E allow inserting. Otherwise CheckRights("T") is called again with True as its
    ' second argument.
    If CheckRights("T", False) OrElse CheckRights("E", False) Then

      ' Objekt erzeugen und Werte übergeben
      Dim MousePoint As CalendarColumnInfo = CalendarGrid.PointToInfo(m_MouseLocation, False)
      Dim dlg As New TerminInsertDialog

      ' Patient precedence: an explicit pat_id, then the form's own Patient when it is not 0,
      ' otherwise DBNull.
      If pat_id IsNot DBNull.Value Then
        dlg.Patient = pat_id
      Else
        If Patient = 0 Then
          dlg.Patient = pat_id
        Else
          dlg.Patient = Patient
        End If
      End If
      ' Employee, room, device and start time all come from the grid position under the last
      ' stored mouse location.
      dlg.Mitarbeiter = MousePoint.Employee
      dlg.Raum = MousePoint.Room
      dlg.Geraet = MousePoint.Device

      dlg.AutoFillPatient = AutoFillPatient

      dlg.AuftragLeistung = ale_id
      dlg.Auftrag = auf_id
      dlg.Gruppe = gru_id

      dlg.Datum = MousePoint.DateTime
      dlg.Beginn = MousePoint.DateTime


      ' Update Grid nach dem Einfügen
      AddHandler dlg.Accepting, AddressOf RefreshAfterInsertHandler

      ' Termin dialog nach dem Einfügen schließen
      AddHandler dlg.Closing, AddressOf FormClosingHandler

      If setModal.GetBoolean = True Then
        dlg.ShowDialog()
      Else
        ' Non-modal dialogs are registered as child forms of the main window and kept on top.
        MainModule.MainWindow.AddChildForm(dlg)

        ' Dialog anzeigen
        dlg.TopMost = True
        dlg.ShowInTaskbar = True
        dlg.MinimizeBox = True
        dlg.Show(True)
      End If

      ' AutoFillPatient is reset after the dialog is opened, so it applies to one insert only. In
      ' the modal case this happens after the dialog closes.
      AutoFillPatient = False
    Else
      CheckRights("T", True)
    End If
  End Sub

  Private Sub InsertFromAuftrag(ByVal auf_id As Object)
    Insert(auf_id, DBNull.Value, DBNull.Value, Nothing)
  End Sub

  Private Sub InsertFromGruppe(ByVal gru_id As Object)
    Insert(DBNull.Value, DBNull.Value, gru_id, Nothing)
  End Sub

  Private Sub InsertFromPatient(ByVal pat_id As Object)
    Insert(DBNull.Value, pat_id, DBNull.Value, Nothing)
  End Sub

  Private Sub InsertHistory()
    ' Selektierte Eintragungen
    Dim cell As CalendarCell = SelectedCalendar.SelectedCells(0)
    Dim ter_id As Integer = CInt(cell.IndexValue)

    dbcUpdate.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
    dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcUpdate.GetParameter("@ter_id").ValueObject = ter_id
    dbcUpdate.GetParameter("@kat_id").ValueObject = cell.KategorieIndex
    ' Records a history entry for the appointment with its category and the fixed remark "Mail
    ' gesendet".
    dbcUpdate.GetParameter("@bemerkung").ValueObject = "Mail gesendet"
    dbcUpdate.Execute()

  End Sub

End Class
