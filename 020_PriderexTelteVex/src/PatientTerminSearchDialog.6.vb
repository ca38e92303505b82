' Books the appointment hits chosen in a search grid for the selected patient, either against the
' chosen order or as plain patient appointments. The booking button collects the distinct hit IDs
' marked 1 in dtsTermin. Each hit is inserted row by row in its own transaction on dbcInsert, with
' deadline warnings answered by the user. After the commit, the hit's slots are linked in
' ST_TERMIN through a shared TER_GUID. Saved hits then leave the grid. The grid's value-changed
' handler lets only one hit per date stay marked, and the button handler depends on this by
' reading only rows marked 1.
Imports System.ComponentModel

Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Partial Public Class PatientTerminSearchDialog
    Inherits Priderex.Control.DialogBase

    ''' <summary>
    ''' Validates, collects the selected hits, then books them one at a time until all are saved, a
    ''' quota is reached, the user declines or an insert fails. It then removes saved hits from the
    ''' grid and refreshes the order list and the main window's order task.
    ''' </summary>
    Private Sub btnTermin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTermin.Click
        ' The patient is required only for this Validate call and is set back to optional when the
        ' validation block ends.
        cboPatient.Required = True
        If Validate(True) Then
            ' When m_AuftragLeistung reads as a positive integer and m_AleOffen is 0, nothing is
            ' left to plan, so the handler stops before any database work.
            If DataConvert.ReadInteger(m_AuftragLeistung) > 0 Then
                If m_AleOffen = 0 Then
                    MessageBox.Show("Für die ausgewählte Leistung sind bereits alle Termine geplant.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' aryTrefferID is the list of distinct hits to book. aryTermin starts as a copy and
            ' loses each hit once it is saved, so at the end it holds only the selected hits that
            ' stay in the grid.
            Dim aryTrefferID As New ArrayList
            Dim aryTermin As New ArrayList

            For Each drwRow As DataRow In dtsTermin.Rows
                ' Only rows marked 1 count, because the grid handler marks rows hidden by another
                ' hit on the same date as 2. A hit is booked if any one of its rows is 1, and the
                ' Contains check adds each hit ID only once.
                If CInt(drwRow("Selected")) = 1 Then
                    Dim intTrefferID As Integer = CInt(drwRow("TREFFER"))
                    If Not aryTrefferID.Contains(intTrefferID) Then
                        aryTrefferID.Add(intTrefferID)
                        aryTermin.Add(intTrefferID)
                    End If
                End If
            Next
            If aryTrefferID.Count = 0 Then
                MessageBox.Show("Bitte wählen Sie mindestens einen Termin aus.", "Termine suchen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Linking state for resource-less slots, reset at the start of every hit so one hit's
            ' slots are never flagged or linked with another's.
            Dim blnVorbereitung As Boolean = False
            Dim intTerVorbereitung As Integer = -1
            Dim aryVorbereitungen As New ArrayList
            Dim terIds As New ArrayList
            Dim dtsResult As New DbDataSet
            Dim guidSerieID As Guid = Guid.NewGuid
            ' Values shared by every inserted row are set once here. Row values are set per row
            ' further down, and @auf_id and @typ are set again for each hit from the order's
            ' current open count.
            dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            If cboAuftrag.Value IsNot DBNull.Value Then
                dbcInsert.GetParameter("@auf_id").ValueObject = cboAuftrag.Value
                dbcInsert.GetParameter("@typ").ValueObject = TerminTyp.Auftrag
            Else
                dbcInsert.GetParameter("@typ").ValueObject = TerminTyp.PATIENT
            End If
            dbcInsert.GetParameter("@pat_id").ValueObject = cboPatient.Value
            dbcInsert.GetParameter("@kat_id").ValueObject = cboPatient.GetValue("PAT_KAT_ID")
            dbcInsert.GetParameter("@checkpast").ValueObject = setCheckPast.GetBoolean
            dbcInsert.GetParameter("@text").Value = String.Empty

            ' intGespeichert counts committed hits. blnErrorMeldung lets the question about
            ' booking without an order appear at most once per click.
            Dim intGespeichert As Integer = 0
            Dim blnErrorMeldung As Boolean = True
            Dim strErrorMessage As String = String.Empty

            ' In order mode, strLeistung holds AUF_NUMMER for the messages, intAufLeiAnzahl holds
            ' AUF_OFFEN at the start and intLeistungsnrBtns the selected hits beyond it. Example:
            ' 5 selected hits and AUF_OFFEN 3 give intLeistungsnrBtns 2.
            Dim intAufLeiAnzahl As Integer = 0
            Dim strLeistung As String = String.Empty
            Dim intLeistungsnrBtns As Integer = 0
            If cboAuftrag.Value IsNot DBNull.Value Then
                strLeistung = CStr(DbCommand.ExecuteScalar("select AUF_NUMMER from ST_AUFTRAG where AUF_ID = " & DataConvert.Write(cboAuftrag.Value), True))
                intAufLeiAnzahl = CInt(DbCommand.ExecuteScalar("select AUF_OFFEN from ST_AUFTRAG where AUF_ID = " & DataConvert.Write(cboAuftrag.Value), True))
                intLeistungsnrBtns = aryTrefferID.Count - intAufLeiAnzahl
            End If

            For Each intTrefferID As Integer In aryTrefferID
                Dim intErloed As Integer

                ' Each hit gets its own series GUID and starts with no resource slot before it, so
                ' slots from different hits are never linked together.
                guidSerieID = Guid.NewGuid

                aryVorbereitungen.Clear()
                terIds.Clear()
                intTerVorbereitung = -1
                blnVorbereitung = False


                ' Each hit gets its own transaction. A failed hit is rolled back alone, and hits
                ' committed earlier stay saved.
                dbcInsert.BeginTransaction()

                If cboAuftrag.Value IsNot DBNull.Value Then
                    ' AUF_OFFEN is read again for every hit. Once it reads 0 or less, the
                    ' remaining hits go through the question below instead of being linked to the
                    ' order.
                    If CInt(DbCommand.ExecuteScalar("select AUF_OFFEN from ST_AUFTRAG where AUF_ID = " & DataConvert.Write(cboAuftrag.Value), True)) > 0 Then
                        dbcInsert.GetParameter("@auf_id").ValueObject = cboAuftrag.Value
                        dbcInsert.GetParameter("@typ").ValueObject = TerminTyp.Auftrag
                    Else
                        ' Nachfrage ob für ale Mehr ein ST-Termin eingetragen werden soll
                        If intAufLeiAnzahl = 1 Then
                            strErrorMessage = "Es wurde ein Termin"
                        Else
                            strErrorMessage = "Es wurden " & intAufLeiAnzahl.ToString & " Termine"
                        End If
                        strErrorMessage &= " für " & Config.Config.Auftrag.S1 & " " & strLeistung & " eingetragen. "
                        If intLeistungsnrBtns = 1 Then
                            strErrorMessage &= "Wollen Sie den letzten Termin"
                        Else
                            strErrorMessage &= "Wollen Sie die übrigen " & intLeistungsnrBtns.ToString & " Termine"
                        End If
                        strErrorMessage &= " ohne " & Config.Config.Auftrag.S4 & " eintragen?"

                        ' After a Yes, blnErrorMeldung is False, so later hits in this click skip
                        ' the question and are stored as patient appointments.
                        If blnErrorMeldung Then
                            If MessageBox.Show(strErrorMessage, "Termin speichern", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then

                                ' A failing calendar refresh is ignored so the follow-up message
                                ' is still shown.
                                Try
                                    MainModule.MainWindow.Calendar.Refresh()
                                Catch : End Try

                                If intLeistungsnrBtns = 1 Then
                                    strErrorMessage = "Der Termin"
                                Else
                                    strErrorMessage = "Die " & intLeistungsnrBtns.ToString & " Termine"
                                End If
                                strErrorMessage &= " ohne " & Config.Config.Auftrag.S4 & " wurden nicht eingetragen."
                                MessageBox.Show(strErrorMessage, "Termin speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' The transaction opened for this hit is committed with nothing
                                ' inserted, which closes it before the loop is left. This hit and
                                ' every later hit stay in the grid.
                                dbcInsert.Commit()
                                Exit For
                            Else
                                blnErrorMeldung = False
                            End If
                        End If

                        ' On the accepted no-order path the hit is stored with no order ID and the
                        ' patient type.
                        dbcInsert.GetParameter("@auf_id").ValueObject = DBNull.Value
                        dbcInsert.GetParameter("@typ").ValueObject = TerminTyp.PATIENT
                    End If
                Else
                    dbcInsert.GetParameter("@typ").ValueObject = TerminTyp.PATIENT
                End If

                ' Both flags are per hit. After the user accepts one deadline warning (blnFrist
                ' True), later warnings in the same hit pass without asking.
                ' blnFristueberschreitung records that a warning occurred, so a declined warning
                ' ends the click without the failure message.
                Dim blnFristueberschreitung As Boolean = False
                Dim blnFrist As Boolean = False
                For Each drwTermin As DataRow In dtsTermin.Rows
                    ' Every row of the hit in dtsTermin is inserted, whatever its Selected value,
                    ' in row order. That order decides which slots count as preparation slots.
                    If DataConvert.ReadInteger(drwTermin("TREFFER")) = intTrefferID Then
                        dbcInsert.GetParameter("@beginn").ValueObject = drwTermin("TER_BEGINN")
                        dbcInsert.GetParameter("@ende").ValueObject = drwTermin("TER_ENDE")
                        dbcInsert.GetParameter("@dauer").ValueObject = drwTermin("TER_DAUER")
                        dbcInsert.GetParameter("@lgr_id").ValueObject = drwTermin("LGR_ID")
                        dbcInsert.GetParameter("@lei_id").ValueObject = drwTermin("LEI_ID")
                        dbcInsert.GetParameter("@mit_id").ValueObject = drwTermin("TER_MIT_ID")
                        dbcInsert.GetParameter("@rau_id").ValueObject = drwTermin("TER_RAU_ID")
                        dbcInsert.GetParameter("@ger_id").ValueObject = drwTermin("TER_GER_ID")
                        dbcInsert.GetParameter("@hausbesuch").ValueObject = chkHausbesuch.Checked
                        ' Both flags start False for each row. Only the resource branch sets
                        ' @vorbereitung, taking it from blnVorbereitung.
                        dbcInsert.GetParameter("@vorbereitung").ValueObject = False
                        dbcInsert.GetParameter("@nachbereitung").ValueObject = False

                        ' Rows with no staff member, room or device need no resource booking. They
                        ' are stored as preparation slots, collected in aryVorbereitungen and linked
                        ' into a series with the next slot that has a resource. Example with row
                        ' order A (resource), B (none), C (resource): A is flagged as having a
                        ' follow-up when B is stored, and that flag is cleared again when C is
                        ' stored. C is stored with @vorbereitung True, and B and C share one
                        ' series GUID.
                        If drwTermin("TER_MIT_ID") Is DBNull.Value AndAlso drwTermin("TER_RAU_ID") Is DBNull.Value AndAlso drwTermin("TER_GER_ID") Is DBNull.Value Then
                            ' Keine Eintragung in Ressource notwendig
                            dtsResult.DataSet = dbcInsert.Execute
                            ' Begin-too-late warnings are worded by DbTermin.GetWarningMessage,
                            ' and begin-after-date warnings use Err.Text and Err.Title. Button2
                            ' makes No the default. A No rolls the hit back and leaves the row
                            ' loop. Any other error also rolls back and clears blnFrist, so the
                            ' hit counts as failed.
                            If dbcInsert.HasErrors Then
                                Dim Err As DbError = dbcInsert.GetLastError
                                Select Case Err.Error
                                    Case Fehler.AppointmentBeginTooLateWarning, Fehler.AppointmentUrgentBeginTooLateWarning
                                        blnFristueberschreitung = True
                                        Dim strWarning As String = DbTermin.GetWarningMessage(Err)
                                        If Not blnFrist AndAlso MessageBox.Show(strWarning, "Frist überschritten", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                            dbcInsert.Rollback()
                                            Exit For
                                        Else
                                            blnFrist = True
                                        End If
                                    Case Fehler.AppointmentBeginAfterDateWarning
                                        blnFristueberschreitung = True
                                        If Not blnFrist AndAlso MessageBox.Show(Err.Text & vbCrLf & "Wollen Sie den Termin dennoch speichern?", Err.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                            dbcInsert.Rollback()
                                            Exit For
                                        Else
                                            blnFrist = True
                                        End If
                                    Case Else
                                        blnFrist = False
                                        dbcInsert.Rollback()
                                        Exit For
                                End Select
                            End If
                            ' intErloed becomes the new slot's TER_ID, read from ResultId in the
                            ' insert result.
                            intErloed = dtsResult.GetInteger("ResultId")
                            ' Only the first resource-less slot after a resource slot sets
                            ' TER_NACHBEREITUNG = 1 on that resource slot. Further consecutive
                            ' resource-less slots skip this because blnVorbereitung is already
                            ' True.
                            If Not blnVorbereitung AndAlso intTerVorbereitung > 0 Then
                                DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_NACHBEREITUNG = 1 WHERE TER_ID = " & DataConvert.Write(intTerVorbereitung), True)
                            End If
                            ' Serienid in Korrekturnachbereitungstermin eintragen
                            aryVorbereitungen.Add(intErloed)
                            blnVorbereitung = True

                        Else
                            ' Vor- und Nachtbereitungstermin eintragen
                            ' Nachbereitung des Vorbereitungstermin löschen
                            If blnVorbereitung AndAlso intTerVorbereitung > 0 Then
                                DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_NACHBEREITUNG = 0 WHERE TER_ID = " & DataConvert.Write(intTerVorbereitung), True)
                            End If
                            ' True only when resource-less slots come directly before this row in
                            ' the hit.
                            dbcInsert.GetParameter("@vorbereitung").ValueObject = blnVorbereitung
                            dtsResult.DataSet = dbcInsert.Execute
                            If dbcInsert.HasErrors Then
                                Dim Err As DbError = dbcInsert.GetLastError
                                Select Case Err.Error
                                    Case Fehler.AppointmentBeginTooLateWarning, Fehler.AppointmentUrgentBeginTooLateWarning
                                        blnFristueberschreitung = True
                                        Dim strWarning As String = DbTermin.GetWarningMessage(Err)
                                        If Not blnFrist AndAlso MessageBox.Show(strWarning, "Frist überschritten", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                            dbcInsert.Rollback()
                                            Exit For
                                        Else
                                            blnFrist = True
                                        End If
                                    Case Fehler.AppointmentBeginAfterDateWarning
                                        blnFristueberschreitung = True
                                        If Not blnFrist AndAlso MessageBox.Show(Err.Text & vbCrLf & "Wollen Sie den Termin dennoch speichern?", Err.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                            dbcInsert.Rollback()
                                            Exit For
                                        Else
                                            blnFrist = True
                                        End If
                                    Case Else
                                        blnFrist = False
                                        dbcInsert.Rollback()
                                        Exit For
                                End Select
                            End If
                            intErloed = dtsResult.GetInteger("ResultId")
                            ' intTerVorbereitung always holds the ID of the hit's most recent slot
                            ' that has a resource. Both the flag updates and the trailing series link
                            ' depend on it.
                            intTerVorbereitung = intErloed
                            ' Serienid in Korrekturnachbereitungstermin eintragen
                            If blnVorbereitung AndAlso aryVorbereitungen.Count > 0 Then
                                For Each intTerID As Integer In aryVorbereitungen
                                    DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(guidSerieID) &
                                                              ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, " &
                                                              "TER_SYNC_RECEIVED = null WHERE TER_ID = " & DataConvert.Write(intTerID), True)
                                Next
                                DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(guidSerieID) &
                                                          ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, " &
                                                          "TER_SYNC_RECEIVED = null WHERE TER_ID = " & DataConvert.Write(intErloed), True)
                                aryVorbereitungen.Clear()
                            End If
                            ' Vor- und Nachbereitung neu eintragen
                            blnVorbereitung = False
                        End If
                        ' terIds gathers every slot inserted for the hit and is used only when no
                        ' resource-less slots are pending after the commit.
                        terIds.Add(intErloed)
                    End If
                Next

                ' Commits when the insert had no error, or when the user accepted a deadline
                ' warning. A declined warning leaves blnFrist False with blnFristueberschreitung
                ' True and reaches the silent exit below. Any other error reaches the failure
                ' message.
                If Not dbcInsert.HasErrors OrElse blnFrist Then
                    dbcInsert.Commit()

                    ' Resource-less slots left after the last resource slot are linked with that
                    ' slot, intTerVorbereitung, through the hit's GUID. This runs after the
                    ' commit.
                    If aryVorbereitungen.Count > 0 Then

                        For Each intTerID As Integer In aryVorbereitungen
                            DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(guidSerieID) &
                                              ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, " &
                                              "TER_SYNC_RECEIVED = null WHERE TER_ID = " & DataConvert.Write(intTerID), True)
                        Next

                        DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(guidSerieID) &
                                              ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, " &
                                              "TER_SYNC_RECEIVED = null WHERE TER_ID = " & DataConvert.Write(intTerVorbereitung), True)

                    ElseIf terIds.Count > 1 Then
                        For Each TERID As Integer In terIds

                            DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(guidSerieID) &
                                                  ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, " &
                                                  "TER_SYNC_RECEIVED = null WHERE TER_ID = " & DataConvert.Write(TERID), True)

                            DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(guidSerieID) &
                                                  ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, " &
                                                  "TER_SYNC_RECEIVED = null WHERE TER_REF_ID in (SELECT TER_ID FROM ST_TERMIN WHERE TER_GUID = " & DataConvert.Write(guidSerieID) & ")", True)
                        Next
                    End If


                    ' The colour update gets intErloed, the last slot inserted for this hit.
                    dbcUpdateTerminFarbe.GetParameter("@id").ValueObject = intErloed
                    dbcUpdateTerminFarbe.Execute()
                    intGespeichert += 1

                    ' The summary appears when the last selected hit is saved, or in Leistung mode
                    ' as soon as the saved count reaches m_AleOffen.
                    If intGespeichert = aryTrefferID.Count OrElse (DataConvert.ReadInteger(m_AuftragLeistung) > 0 AndAlso intGespeichert = m_AleOffen) Then

                        If DataConvert.ReadInteger(m_AuftragLeistung) > 0 Then
                            If intGespeichert > 1 Then
                                strErrorMessage = "Es wurden " & intGespeichert.ToString & " Termine eingetragen."
                            Else
                                strErrorMessage = "Es wurde ein Termin eingetragen."
                            End If

                        Else

                            If cboAuftrag.Value Is DBNull.Value Then
                                If aryTrefferID.Count > 1 Then
                                    strErrorMessage = "Die Termine wurden erfolgreich eingetragen."
                                Else
                                    strErrorMessage = "Der Termin wurde erfolgreich eingetragen."
                                End If
                            Else

                                ' The count for the order is the start AUF_OFFEN minus the current
                                ' AUF_OFFEN. Example: 3 − 0 = 3 gives "Es wurden 3 Termine für …
                                ' eingetragen."
                                intAufLeiAnzahl -= CInt(DbCommand.ExecuteScalar("select AUF_OFFEN from ST_AUFTRAG where AUF_ID = " & DataConvert.Write(cboAuftrag.Value), True))

                                If intAufLeiAnzahl = 1 Then
                                    strErrorMessage = "Es wurde ein Termin"
                                Else
                                    strErrorMessage = "Es wurden " & intAufLeiAnzahl.ToString & " Termine"
                                End If
                                strErrorMessage &= " für " & Config.Config.Auftrag.S1 & " " & strLeistung & " eingetragen."

                            End If
                        End If
                        MessageBox.Show(strErrorMessage, "Termin speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ' Once the quota is reached, m_AleOffen becomes 0, so the next click stops
                        ' at the first check. The hit is removed from aryTermin here because Exit
                        ' For skips the removal below.
                        If DataConvert.ReadInteger(m_AuftragLeistung) > 0 Then
                            If intGespeichert = m_AleOffen Then
                                m_AleOffen = 0
                                aryTermin.Remove(intTrefferID)
                                Exit For
                            End If
                        End If
                    End If

                    ' Removing the hit from aryTermin marks it as saved so its rows leave the
                    ' grid. A failing calendar refresh is ignored.
                    Try
                        aryTermin.Remove(intTrefferID)
                        MainModule.MainWindow.Calendar.Refresh()
                    Catch ex As Exception
                    End Try
                ElseIf blnFristueberschreitung Then
                    Exit For
                Else
                    MessageBox.Show("Der Termin konnte nicht gespeichert werden.", "Termin speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit For
                End If
            Next

            ' Rows are gathered first and removed in a second pass, so the collection is not
            ' changed while it is being enumerated.
            Dim aryRemove As New ArrayList
            For Each drwRow As DataRow In dtsTermin.Rows
                ' Selects rows of hits that were selected and then saved. Unselected hits and hits
                ' that were not saved are kept.
                If aryTrefferID.Contains(CInt(drwRow("TREFFER"))) And Not aryTermin.Contains(CInt(drwRow("TREFFER"))) Then
                    aryRemove.Add(drwRow)
                End If
            Next

            For Each drwRow As DataRow In aryRemove
                dtsTermin.Rows.Remove(drwRow)
            Next
            ' The grid is rebound to the reduced set, and the button is disabled once no rows
            ' remain.
            grdTermin.DataSource = dtsTermin.DataSet
            grdTermin.SelectFirst()
            btnTermin.Enabled = dtsTermin.Rows.Count > 0

            ' When the order has no open appointments left, FillAuftrag is called to refill the
            ' order list.
            If Not cboAuftrag.Value Is DBNull.Value Then
                If CInt(DbCommand.ExecuteScalar("select AUF_OFFEN from ST_AUFTRAG where AUF_ID = " & DataConvert.Write(cboAuftrag.Value), True)) = 0 Then
                    FillAuftrag()
                End If
            End If

            MainModule.MainWindow.RefreshAuftragTask()
        End If
        cboPatient.Required = False
    End Sub

    ''' <summary>
    ''' Keeps one marked hit per date. Example: hits 1 and 2 both have rows on one date. Ticking a
    ''' row of hit 1 sets hit 1's rows on that date to 1 and hit 2's to 2, which hides hit 2.
    ''' Clearing the tick sets both back to 0. Only rows on the clicked date change. Any exception
    ''' ends the handler quietly.
    ''' </summary>
    Private Sub grdTerminCheckBoxClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdTermin.CellValueChanged
        Try
            ' Saved before the rebind so the selection can be put back afterwards.
            Dim objSelectedIndex As Object = grdTermin.SelectedIndex
            Dim intTrefferID As Integer = CInt(CType(sender, GridExBase).GetValue("TREFFER"))
            ' selected is an Integer used as a condition, so any nonzero value counts as
            ' selected.
            Dim selected As Integer = CInt(CType(sender, GridExBase).GetValue("Selected"))
            Dim datDatum As Date = CDate(CType(sender, GridExBase).GetValue("TER_DATUM"))

            If selected Then
                With dtsTermin.DataSet.Tables(0)
                    For i As Integer = .Rows.Count - 1 To 0 Step -1
                        If CDate(.Rows(i)("TER_DATUM")) = datDatum Then
                            If CInt(.Rows(i)("Treffer")) = intTrefferID Then
                                .Rows(i)("Selected") = 1
                            Else
                                .Rows(i)("Selected") = 2
                            End If
                        End If
                    Next
                End With
            Else
                ' Clearing the tick resets every row of that date, including other hits' rows
                ' marked 2, which makes them visible again.
                With dtsTermin.DataSet.Tables(0)
                    For i As Integer = .Rows.Count - 1 To 0 Step -1
                        If CDate(.Rows(i)("TER_DATUM")) = datDatum Then
                            .Rows(i)("Selected") = 0
                        End If
                    Next
                End With
            End If

            ' Rebinding and UpdateData make the grid show the changed Selected values.
            grdTermin.DataSource = dtsTermin.DataSet
            grdTermin.UpdateData()

            ' Hides rows marked 2. Rows marked 0 or 1 stay visible.
            Dim fc As Janus.Windows.GridEX.GridEXFilterCondition = _
                 New Janus.Windows.GridEX.GridEXFilterCondition(grdTermin.RootTable.Columns("Selected"), _
                  Janus.Windows.GridEX.ConditionOperator.NotEqual, _
                  2)
            grdTermin.RootTable.ApplyFilter(fc)
            Try
                ' Restoring the index can fail when the filter has changed the row set, and that
                ' failure is ignored.
                If Not objSelectedIndex Is Nothing Then grdTermin.SelectedIndex = objSelectedIndex
            Catch ex As Exception
            End Try

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Dirty is cleared before the base OnClosing runs, so whatever the base class does with it on
    ''' closing sees False.
    ''' </summary>
    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        Dirty = False
        MyBase.OnClosing(e)
    End Sub

    Private Sub grdTermin_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdTermin.FormattingRow

        ' Group header captions show the short date followed by the DayTimeSelector name for the
        ' group value. If CDate fails on the group value, the default caption stays.
        If e.Row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
            Try
                If Not e.Row.GroupValue Is Nothing Then
                    Dim strDatum As String = CDate(e.Row.GroupValue).ToShortDateString
                    Dim strZeit As String = DayTimeSelector.GetDayTimeName(CDate(e.Row.GroupValue))
                    Dim strCaption As String = strDatum & " " & strZeit
                    e.Row.GroupCaption = strCaption
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Stores the current numTage value through setDays whenever the dialog closes.
    ''' </summary>
    Private Sub PatientTerminSearchDialog_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        setDays.SetValue(numTage.Value)
    End Sub

    Protected Overrides Function Save() As Priderex.Control.DialogBaseResult

    End Function

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Printing needs a selected patient, whose ID is passed to the print dialog as @PAT_ID.
        If cboPatient.Value IsNot DBNull.Value Then
            Dim dialoge As New TerminPrintDialog
            dialoge.Parameters.Add("@PAT_ID", cboPatient.Value)
            dialoge.ShowDialog()
        Else
            MessageBox.Show("Bitte wählen Sie einen Patienten aus.", "Terminzettel drucken", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
