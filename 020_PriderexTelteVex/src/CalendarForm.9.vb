' Handles a drop onto the calendar grid. The dragged text is split into a type tag, an id and an
' optional trailing value, and the drop point is mapped to a calendar cell. The rights for that
' cell's employee are checked before anything else. Depending on the tag, the handler books an
' Auftrag, Gruppe, Patient or Leistung at the dropped time and resources, adds a participant to an
' existing group appointment, attaches a service to an appointment, or moves a Termin. Each insert
' fills the parameters of a prepared command before calling Execute. Recoverable errors fall back
' to the Insert* dialog methods, and deadline or warning errors let the user confirm and re-run
' the command with @recalc set to False. A successful insert runs a fixed chain of post-insert
' checks before the appointment is confirmed and the grid and task panes are refreshed.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config.Config
Imports Priderex.TelteVex.Database

Partial Public Class CalendarForm
    Inherits FormBase

#Region "Drag & Drop"
    ''' <summary>
    ''' Runs for every DragDrop on CalendarGrid, but the whole body is skipped unless
    ''' Config.Config.CheckReadOnly returns True. All outcomes are decided here; this handler
    ''' returns nothing and reports problems only through message boxes or the error display of the
    ''' command objects.
    ''' </summary>
    Private Sub ContentDragDropHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CalendarGrid.DragDrop
        If Config.Config.CheckReadOnly() Then
            ' The payload is read as a string of the form "Typ=Id;Extra". For example,
            ' "Patient=17;123456789" yields typ "Patient", str "17" and grp "123456789". If there
            ' is no "=", typ stays empty and no Case below matches, so the drop does nothing.
            Dim str As String = CType(e.Data.GetData(GetType(System.String)), String)

            Dim typ As String = String.Empty
            Dim grp As String = String.Empty
            Dim idx As Integer = str.IndexOf("=")

            ' The ";" is only searched for after the "=" has been split off, so grp can only be
            ' set when a type tag exists. In this handler grp is used only by the
            ' Patient-into-group path, for the MAN_IK lookup.
            If idx >= 0 Then
                typ = str.Substring(0, idx)
                str = str.Substring(idx + 1)
                idx = str.IndexOf(";")
                If idx >= 0 Then
                    grp = str.Substring(idx + 1)
                    str = str.Substring(0, idx)
                End If
            End If

            ' The drop position is kept in the form-level m_MouseLocation before it is translated.
            ' All later steps read column data (time, employee, room, device, task, cell) from
            ' info rather than from the raw point.
            m_MouseLocation = New Point(e.X, e.Y)
            Dim info As CalendarColumnInfo = CalendarGrid.PointToInfo(m_MouseLocation, True)

            ' The rights check uses the employee of the dropped column. If it fails, nothing is
            ' inserted or moved and no message is shown here.
            Dim result As Boolean = CheckTerminRights(info.Employee, True)

            If result Then
                ' A single data set wrapper serves whichever insert command runs below. It
                ' receives that command's result so that "ResultId" can be read after Execute.
                Dim dbs As New DbDataSet

                ' Only the five listed tags act; any other tag falls out of the Select without
                ' effect.
                Select Case typ
                    Case "Auftrag"
                        ' Integer.Parse throws on a non-numeric id. The value is boxed as Object
                        ' because the command parameters take it through ValueObject.
                        Dim aid As Object = Integer.Parse(str)

                        Dim pat2 As Integer

                        ' Patient is nonzero when the calendar is limited to one patient. In that
                        ' case the dragged order must belong to that same patient; otherwise the
                        ' user is told and the handler ends.
                        If Patient Then
                            pat2 = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT AUF_PAT_ID FROM ST_AUFTRAG WHERE AUF_ID = " & DataConvert.Write(aid), True))

                            If pat2 <> Patient Then
                                Dim pname As String = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT PAT_NAME FROM ST_PATIENT WHERE PAT_ID = " & DataConvert.Write(Patient), True))
                                MessageBox.Show(Config.Config.Auftrag.Full1 & " kann nicht in den Kalender von " & Config.Config.Patient.S1 & " " & pname & " terminiert werden.", Config.Config.Auftrag.S1 & " terminieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End If

                        ' Dropping an order onto a cell whose Gruppe text is non-empty adds the
                        ' order's patient as a participant of that existing group appointment
                        ' instead of creating a new appointment.
                        If info.Cell IsNot Nothing AndAlso info.Cell.Gruppe > "" Then
                            Dim text As String = "Wollen Sie " & Config.Config.Auftrag.A4 & " " & Config.Config.Auftrag.S4 & " "
                            ' The order row is cleared and reloaded so the question text and the
                            ' later @pat_id value come from the dragged order, not from an earlier
                            ' load.
                            dtsAuftrag.Clear()
                            dbcAuftrag.GetParameter("@id").ValueObject = aid
                            dbcAuftrag.Fill(dtsAuftrag.DataSet)

                            ' If loading the order fails, the question is still asked, just
                            ' without the order number and patient name.
                            If Not dbcAuftrag.HasErrors Then
                                Dim isHausbesuch As Boolean = dtsAuftrag.GetBoolean("AUF_HAUSBESUCH")

                                ' A home visit (AUF_HAUSBESUCH) is refused for group appointments
                                ' before the user is even asked.
                                If isHausbesuch Then
                                    MessageBox.Show(Config.Config.Auftrag.Full1 & " ist ein Hausbesuch und kann daher nicht zu dem Gruppentermin hinzugefügt werden.", "Neuer Teilnehmer für Gruppentermin", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If

                                ' This builds, for example, Wollen Sie <A4> <S4> 4711 für
                                ' "Nachname, Vorname" with the comma part added only when a first
                                ' name is present.
                                text = text & dtsAuftrag.GetString("AUF_NUMMER") & " für """ & dtsAuftrag.GetString("AUF_PAT_NACHNAME")

                                If dtsAuftrag.GetString("AUF_PAT_VORNAME") > "" Then
                                    text = text & ", " & dtsAuftrag.GetString("AUF_PAT_VORNAME")
                                End If

                                text = text & """ "
                            End If

                            text = text & "zu dem "
                            ' A cell text of exactly "Gruppe" is phrased as a generic group
                            ' appointment; any other text is quoted as the group's name.
                            If info.Cell.Gruppe = "Gruppe" Then
                                text = text & "Gruppentermin"
                            Else
                                text = text & "Termin für die Gruppe """ & info.Cell.Gruppe & """"
                            End If
                            text = text & " hinzufügen?"

                            If MessageBox.Show(text, "Neuer Teilnehmer für Gruppentermin", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                ' Order-based participants get an empty @man_id, while the Patient
                                ' path below fills @man_id from ST_MANDANT.
                                dbcInsertTerminGruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
                                dbcInsertTerminGruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                                dbcInsertTerminGruppe.GetParameter("@ter_id").ValueObject = info.Cell.IndexValue
                                dbcInsertTerminGruppe.GetParameter("@gru_id").ValueObject = info.Cell.GruppeIndex
                                dbcInsertTerminGruppe.GetParameter("@pat_id").ValueObject = dtsAuftrag.GetValue("AUF_PAT_ID")
                                dbcInsertTerminGruppe.GetParameter("@auf_id").ValueObject = aid
                                dbcInsertTerminGruppe.GetParameter("@man_id").Value = ""
                                dbcInsertTerminGruppe.Execute()

                                If Not dbcInsertTerminGruppe.HasErrors Then
                                    ' CheckForMoreGAP receives group, patient, order and the cell
                                    ' date, and is reached only after the participant insert
                                    ' reported no errors.
                                    CheckForMoreGAP(info.Cell.GruppeIndex, dtsAuftrag.GetValue("AUF_PAT_ID"), aid, info.Cell.Datum)

                                    ' Rekalkulieren des Auftrags, da sich via Trigger der Status geändert haben könnte
                                    dbcRecalcAuftrag.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                                    dbcRecalcAuftrag.GetParameter("@id").ValueObject = aid
                                    dbcRecalcAuftrag.Execute()

                                    ' The SMS update is only queued when the Azure flag equals 1
                                    ' and DbSms.Gruppentermin is set; it is started asynchronously
                                    ' and not awaited.
                                    If Database.Database.AzureFlag = 1 Then
                                        If DbSms.Gruppentermin Then
                                            DbSms.UpdateTerminAsync(TerminTyp.GRUPPE, info.Cell.IndexValue, Nothing)
                                        End If
                                    End If

                                    ' Only the dropped cell is redrawn and its tooltip rebuilt.
                                    ' The grid is not fully refreshed here, unlike the paths that
                                    ' create a new appointment.
                                    AuftragTask.Refresh()
                                    GruppeTask.Refresh()
                                    info.Cell.Draw()
                                    info.Cell.RefreshTooltip()
                                End If


                            End If
                        Else
                            ' This is the plain order drop: a new appointment for the order at the
                            ' dropped column.
                            dbcInsertAuftragTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
                            dbcInsertAuftragTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                            dbcInsertAuftragTermin.GetParameter("@auf_id").ValueObject = aid
                            ' The start is moved earlier by the order's offset in minutes. A drop
                            ' at 10:00 with an offset of 15 gives a @beginn of 09:45.
                            dbcInsertAuftragTermin.GetParameter("@beginn").ValueObject = DateAdd(DateInterval.Minute, -DbAuftrag.GetAuftragOffset(aid), info.DateTime)
                            ' A positive user alias replaces the column's employee, so the
                            ' appointment is booked for the alias employee. The rights check above
                            ' was made for the column's employee.
                            If CInt(DbConnection.UserAlias) > 0 Then
                                info.Employee = CInt(DbConnection.UserAlias)
                            End If
                            dbcInsertAuftragTermin.GetParameter("@mit_id").ValueObject = info.Employee
                            dbcInsertAuftragTermin.GetParameter("@rau_id").ValueObject = info.Room
                            dbcInsertAuftragTermin.GetParameter("@ger_id").ValueObject = info.Device

                            ' The holiday check runs after the parameters are set but before any
                            ' Execute, so declining it leaves the database untouched.
                            If Not CheckFeiertag(info) Then Exit Sub

                            ' The query returns the first service group of this order whose
                            ' LGR_VARIABEL is 1. Convert.ToInt32 of a missing result is 0, so only
                            ' a found group id sends the user to the InsertFromAuftrag dialog.
                            Dim test As Object = DbCommand.ExecuteScalar("" _
                                & "select top 1 ALE_LGR_ID from ST_AUFTRAG_LEISTUNG " _
                                & "left join ST_LEISTUNGSGRUPPE on ALE_LGR_ID = LGR_ID " _
                                & "where " _
                                & "LGR_VARIABEL = 1 and " _
                                & "not ALE_LGR_ID is Null and " _
                                & "ALE_AUF_ID = " & Convert.ToString(aid), True)
                            If Convert.ToInt32(test) Then
                                InsertFromAuftrag(aid)
                                Exit Sub
                            End If

                            ' An order with two or more priority services (ALE_VORRANGIG = 1) is
                            ' also handed to the dialog; zero or one continues with the direct
                            ' insert.
                            Dim countVorrangig As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT COUNT(*) FROM ST_AUFTRAG_LEISTUNG WHERE ALE_VORRANGIG = 1 AND ALE_AUF_ID = " & DataConvert.Write(aid), True))
                            If countVorrangig > 1 Then
                                InsertFromAuftrag(aid)
                                Exit Sub
                            End If

                            ' The first attempt runs with @recalc True. A retry after the user
                            ' accepts a deadline or warning sets it to False before Continue Do.
                            dbcInsertAuftragTermin.GetParameter("@recalc").ValueObject = True
                            ' The loop body runs once unless a confirmed warning issues Continue
                            ' Do. Every other outcome leaves through Exit Sub or the Exit Do at
                            ' the bottom.
                            Do
                                dbs.DataSet = dbcInsertAuftragTermin.Execute()

                                If dbcInsertAuftragTermin.HasErrors Then
                                    Dim err As DbError = dbcInsertAuftragTermin.GetLastError
                                    Select Case CType(err.Error, Fehler)
                                        ' These error codes open the InsertFromAuftrag dialog
                                        ' without showing the error first.
                                        Case Fehler.KeinVerfuegbaresGAP, Fehler.BedarfEntsprichtKeinerZeit, Fehler.KeinGeeignetesGeraetSteht, Fehler.SQL_ERROR, Fehler.SQL_OBJECT_LOCKED, Fehler.SQL_SESSION_KILLED
                                            InsertFromAuftrag(aid)
                                            Exit Sub
                                        ' These codes show the stored error before opening the
                                        ' dialog.
                                        Case Fehler.SpeicherungFehlgeschlagen, Fehler.AbsolutFruehsterErInnerhalbReservierung, Fehler.KeinGeeignetesGeraetIsBelegt
                                            dbcInsertAuftragTermin.ShowError(True)
                                            InsertFromAuftrag(aid)
                                            Exit Sub
                                        ' The question defaults to No (Button2). Yes re-runs the
                                        ' insert without recalculation; No deletes the conflict
                                        ' record whose id came back in ResultId of the failed run.
                                        Case Fehler.FehlerHausbesuchFrist, Fehler.FehlerFrist
                                            If MessageBox.Show(DbTermin.GetWarningMessage(err), "Frist überschritten", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                                dbcInsertAuftragTermin.GetParameter("@recalc").ValueObject = False
                                                Continue Do
                                            Else
                                                DbTermin.DeleteKonflikt(dbs.GetInteger("ResultId"))
                                                Exit Sub
                                            End If
                                        Case Fehler.WarningTermin
                                            If MessageBox.Show(err.Text & vbNewLine & "Wollen Sie den Termin dennoch speichern?", err.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                                dbcInsertAuftragTermin.GetParameter("@recalc").ValueObject = False
                                                Continue Do
                                            Else
                                                DbTermin.DeleteKonflikt(dbs.GetInteger("ResultId"))
                                                Exit Sub
                                            End If
                                        ' Any other error is only shown, and the handler ends.
                                        Case Else
                                            dbcInsertAuftragTermin.ShowError(True)
                                            Exit Sub
                                    End Select
                                Else
                                    ' If ResultId is missing, GetInteger throws and id stays
                                    ' Nothing. In that case no checks, confirmation or refresh
                                    ' happen.
                                    Dim id As Object
                                    Try
                                        id = dbs.GetInteger("ResultId")
                                    Catch
                                        id = Nothing
                                    End Try
                                    If id IsNot Nothing Then
                                        ' The checks run in order: home visit, times, conflicts,
                                        ' then CheckTerminPodo. Any False or non-OK result stops
                                        ' the chain before ConfirmTermin and before the refresh.
                                        If DbTermin.CheckHausbesuchAfterInsert(id, True) Then
                                            If DbTermin.CheckZeitenAfterInsert(id, DBNull.Value, Nothing, Nothing, Nothing, Nothing, Nothing, True, False) Then
                                                If DbTermin.CheckKonfliktAfterInsert(id, True) = DialogBaseResult.OK Then
                                                    If DbTermin.CheckTerminPodo(id) Then
                                                        DbTermin.ConfirmTermin(id, Nothing)
                                                        ' The SMS update for the new order appointment needs
                                                        ' both the Azure flag equal to 1 and DbSms.IsActive.
                                                        If Database.Database.AzureFlag = 1 Then
                                                            If DbSms.IsActive Then
                                                                DbSms.UpdateTerminAsync(TerminTyp.AUFTRAG, id, Nothing)
                                                            End If
                                                        End If

                                                        ' The old selection is cleared and the new id is
                                                        ' handed to the grid as NewSelectedIndex before
                                                        ' Refresh rebuilds the view and the three task panes
                                                        ' reload.
                                                        CalendarGrid.SelectedIndex = Nothing
                                                        CalendarGrid.NewSelectedIndex = id
                                                        Refresh()
                                                        AuftragTask.Refresh()
                                                        GruppeTask.Refresh()
                                                        TerminTask.Refresh()
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                                ' This ends the loop after a successful insert or after a run
                                ' whose checks stopped the chain.
                                Exit Do
                            Loop

                        End If
                    ' Groups cannot be booked into a single patient's calendar. Exit Select here
                    ' ends the handler because nothing follows the Select.
                    Case "Gruppe" ' Gruppe
                        If Patient Then
                            Dim pname As String = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT PAT_NAME FROM ST_PATIENT WHERE PAT_ID = " & DataConvert.Write(Patient), True))
                            MessageBox.Show("Die Gruppe kann nicht in den Kalender von " & Config.Config.Patient.S1 & " " & pname & " terminiert werden.", "Gruppe terminieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Select
                        End If

                        If Not CheckFeiertag(info) Then Exit Sub

                        ' The group id is parsed only after the holiday check; a non-numeric id
                        ' throws here.
                        Dim gid As Object = Integer.Parse(str)
                        dbcInsertGruppeTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
                        dbcInsertGruppeTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                        dbcInsertGruppeTermin.GetParameter("@gru_id").ValueObject = gid
                        ' The offset works as in the order path: a drop at 14:00 with a group
                        ' offset of 30 gives 13:30.
                        dbcInsertGruppeTermin.GetParameter("@beginn").ValueObject = DateAdd(DateInterval.Minute, -DBGruppe.getGruppenOffset(gid), info.DateTime)
                        If CInt(DbConnection.UserAlias) > 0 Then
                            info.Employee = CInt(DbConnection.UserAlias)
                        End If
                        dbcInsertGruppeTermin.GetParameter("@mit_id").ValueObject = info.Employee
                        dbcInsertGruppeTermin.GetParameter("@rau_id").ValueObject = info.Room
                        dbcInsertGruppeTermin.GetParameter("@ger_id").ValueObject = info.Device
                        dbs.DataSet = dbcInsertGruppeTermin.Execute()

                        If dbcInsertGruppeTermin.HasErrors Then
                            Select Case CType(dbcInsertGruppeTermin.GetLastError.Error, Fehler)
                                ' Unlike the order path, NichtVollstaendig also leads straight to
                                ' the InsertFromGruppe dialog.
                                Case Fehler.KeinVerfuegbaresGAP, Fehler.BedarfEntsprichtKeinerZeit, Fehler.KeinGeeignetesGeraetSteht, Fehler.NichtVollstaendig, Fehler.SQL_ERROR, Fehler.SQL_OBJECT_LOCKED, Fehler.SQL_SESSION_KILLED
                                    InsertFromGruppe(gid)
                                Case Fehler.SpeicherungFehlgeschlagen, Fehler.AbsolutFruehsterErInnerhalbReservierung, Fehler.KeinGeeignetesGeraetIsBelegt
                                    dbcInsertGruppeTermin.ShowError(True)
                                    InsertFromGruppe(gid)
                                ' There is no retry loop for groups, so deadline and warning
                                ' errors land here and are only shown.
                                Case Else
                                    dbcInsertGruppeTermin.ShowError(True)
                            End Select
                        Else
                            Dim id As Object
                            Try
                                id = dbs.GetInteger("ResultId")
                            Catch
                                id = Nothing
                            End Try
                            ' This runs the same post-insert chain as the order path but without
                            ' CheckTerminPodo and without an SMS update.
                            If id IsNot Nothing Then
                                If DbTermin.CheckHausbesuchAfterInsert(id, True) Then
                                    If DbTermin.CheckZeitenAfterInsert(id, DBNull.Value, Nothing, Nothing, Nothing, Nothing, Nothing, True, False) Then
                                        If DbTermin.CheckKonfliktAfterInsert(id, True) = DialogBaseResult.OK Then
                                            DbTermin.ConfirmTermin(id, Nothing)

                                            CalendarGrid.SelectedIndex = Nothing
                                            CalendarGrid.NewSelectedIndex = id
                                            Refresh()
                                            AuftragTask.Refresh()
                                            GruppeTask.Refresh()
                                            TerminTask.Refresh()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ' A patient drop either adds a participant to a group cell or books a single
                    ' appointment for the patient.
                    Case "Patient"
                        Dim pid As Object = Integer.Parse(str)
                        If Patient Then
                            ' In a patient-restricted calendar, only that same patient may be
                            ' dropped; otherwise the user is told and the handler ends via Exit
                            ' Select.
                            If CInt(pid) <> Patient Then
                                Dim pname As String = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT PAT_NAME FROM ST_PATIENT WHERE PAT_ID = " & DataConvert.Write(Patient), True))
                                MessageBox.Show(Config.Config.Patient.Full1 & " kann nicht in den Kalender von " & Config.Config.Patient.S1 & " " & pname & " terminiert werden.", Config.Config.Patient.S1 & " terminieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Select
                            End If
                        End If

                        If Not CheckFeiertag(info) Then Exit Sub


                        ' A non-empty Gruppe text on the target cell selects the add-participant
                        ' path.
                        If info.Cell IsNot Nothing AndAlso info.Cell.Gruppe > "" Then
                            ' The self-join counts the appointments sharing the GUID of the
                            ' dropped one. Three appointments with the same TER_GUID give 3, and a
                            ' lone appointment gives 1. If the query fails, tag stays 0 and is
                            ' handled like a single appointment.
                            Dim tag As Integer = 0
                            Try
                                tag = (DbCommand.ExecuteScalar("select count(*) from ST_TERMIN t1 left join ST_TERMIN t2 On t1.TER_GUID = t2.TER_GUID where t1.TER_ID = " & CInt(info.Cell.IndexValue).ToString(), True))

                            Catch ex As Exception
                            End Try
                            ' The question names the patient only if dtsPatient loads. That row is
                            ' also read for PAT_SMSGRUPPE further down.
                            Dim text As String = "Wollen Sie " & Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " "
                            dtsPatient.Clear()
                            dbcPatient.GetParameter("@id").ValueObject = pid
                            dbcPatient.Fill(dtsPatient.DataSet)

                            If Not dbcPatient.HasErrors Then
                                text = text & """" & dtsPatient.GetString("PAT_NAME") & """ "
                            End If

                            text = text & "zu dem "
                            If info.Cell.Gruppe = "Gruppe" Then
                                text = text & "Gruppentermin"
                            Else
                                text = text & "Termin für die Gruppe """ & info.Cell.Gruppe & """"
                            End If
                            text = text & " hinzufügen?"

                            If MessageBox.Show(text, "Neuer Teilnehmer für Gruppentermin", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                ' ids starts with one slot. With tag > 1 it is grown with ReDim
                                ' Preserve to hold every TER_ID sharing the GUID, so three rows
                                ' give three ids; otherwise only the dropped cell's id is used.
                                Dim ids(0) As Integer
                                Try
                                    If tag > 1 Then
                                        Dim i As Integer = 0
                                        Dim tguid As String = (DbCommand.ExecuteScalar("Select TER_GUID from ST_TERMIN where TER_ID = " & info.Cell.IndexValue.ToString(), True)).ToString


                                        Dim ds As New DbDataSet()
                                        DbCommand.Fill(ds.DataSet, "Select TER_ID from ST_TERMIN where TER_GUID = '" & tguid & "'", True)
                                        For Each dr As DataRow In ds.Rows
                                            ReDim Preserve ids(i)
                                            ids(i) = dr("TER_ID")
                                            i += 1
                                        Next
                                    Else
                                        ids(0) = info.Cell.IndexValue
                                    End If
                                Catch ex As Exception

                                End Try
                                Dim add_error As Boolean = False

                                ' All participant inserts share one transaction. The first failing
                                ' insert sets add_error and stops the loop, which leads to a
                                ' rollback and a message; otherwise everything is committed.
                                dbcInsertTerminGruppe.BeginTransaction()
                                Try
                                    For Each i As Integer In ids
                                        dbcInsertTerminGruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
                                        dbcInsertTerminGruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                                        dbcInsertTerminGruppe.GetParameter("@ter_id").ValueObject = i
                                        dbcInsertTerminGruppe.GetParameter("@gru_id").ValueObject = info.Cell.GruppeIndex
                                        dbcInsertTerminGruppe.GetParameter("@pat_id").ValueObject = pid
                                        ' The participant here has no order, so @auf_id is an
                                        ' empty string.
                                        dbcInsertTerminGruppe.GetParameter("@auf_id").Value = ""
                                        ' The client is looked up by MAN_IK equal to grp, the text
                                        ' after ";" in the drag payload.
                                        dbcInsertTerminGruppe.GetParameter("@man_id").ValueObject = (DbCommand.ExecuteScalar("select MAN_ID from ST_MANDANT where MAN_IK = " & DataConvert.Write(grp), True))
                                        dbcInsertTerminGruppe.Execute()

                                        If dbcInsertTerminGruppe.HasErrors Then
                                            add_error = True
                                            Exit For
                                        End If

                                    Next
                                Catch ex As Exception

                                End Try
                                If add_error Then
                                    MessageBox.Show("Der " & Config.Config.Patient.S1 & " konnte nicht zu allen Leistungen des Termins hinzugefügt werden. Der Vorgang wurde abgebrochen.", Config.Config.Patient.S1 & " hinzufügen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    dbcInsertTerminGruppe.Rollback()
                                Else
                                    dbcInsertTerminGruppe.Commit()
                                End If

                                ' SMS updates are queued once per appointment id, and only after a
                                ' commit when the Azure flag, DbSms.IsActive and the patient's
                                ' PAT_SMSGRUPPE are all set.
                                If Not add_error AndAlso Database.Database.AzureFlag = 1 Then
                                    If DbSms.IsActive Then
                                        If dtsPatient.GetBoolean("PAT_SMSGRUPPE") Then
                                            For Each tid In ids
                                                DbSms.UpdateTerminAsync(TerminTyp.GRUPPE, tid, Nothing)
                                            Next
                                        End If
                                    End If
                                End If

                                ' When several appointments of a GUID set were changed, the whole
                                ' form is refreshed; for a single appointment only the cell is
                                ' redrawn.
                                If tag > 1 Then
                                    Refresh()
                                Else
                                    info.Cell.Draw()
                                    info.Cell.RefreshTooltip()
                                End If

                            End If


                            Exit Select
                        Else
                            ' info.Task is read as an integer; it is the same value later sent as
                            ' @lei_id. A positive value, or the auto-fill setting, allows a direct
                            ' insert.
                            Dim aid As Integer = DataConvert.ReadInteger(info.Task)

                            ' Without a task value and without setAutoFillPatient, the patient
                            ' goes straight to the InsertFromPatient dialog.
                            If aid > 0 OrElse setAutoFillPatient.GetBoolean Then
                                ' The transaction is opened before the first Execute. Every path
                                ' below either commits, rolls back, or rolls back and reopens it
                                ' for a retry.
                                dbcInsertPatientTermin.BeginTransaction()

                                dbcInsertPatientTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
                                dbcInsertPatientTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                                ' @pat_id takes the raw id text from the payload rather than the
                                ' parsed pid.
                                dbcInsertPatientTermin.GetParameter("@pat_id").Value = str
                                dbcInsertPatientTermin.GetParameter("@beginn").ValueObject = info.DateTime
                                If CInt(DbConnection.UserAlias) > 0 Then
                                    info.Employee = CInt(DbConnection.UserAlias)
                                End If
                                dbcInsertPatientTermin.GetParameter("@mit_id").ValueObject = info.Employee
                                dbcInsertPatientTermin.GetParameter("@rau_id").ValueObject = info.Room
                                dbcInsertPatientTermin.GetParameter("@ger_id").ValueObject = info.Device
                                dbcInsertPatientTermin.GetParameter("@lei_id").ValueObject = info.Task
                                dbcInsertPatientTermin.GetParameter("@recalc").ValueObject = True

                                Do
                                    ' aufId is reset on every pass so a retry never reuses an
                                    ' order id found in an earlier failed run.
                                    Dim aufId = Nothing
                                    dbs.DataSet = dbcInsertPatientTermin.Execute()

                                    If dbcInsertPatientTermin.HasErrors Then
                                        ' The failed insert is rolled back at once. The retry
                                        ' branches open a new transaction before Continue Do,
                                        ' since Execute runs inside one.
                                        dbcInsertPatientTermin.Rollback()
                                        Dim err As DbError = dbcInsertPatientTermin.GetLastError
                                        Select Case CType(err.Error, Fehler)
                                            ' These three messages only explain the failure;
                                            ' control then falls through to the order lookup and
                                            ' the fallback Insert below.
                                            Case Fehler.KeinQualifizierterMitarbeiterVerfuegbar
                                                MessageBox.Show("Für die Leistung ist ein geeigneter Mitarbeiter erforderlich.", Config.Config.Patient.S1 & " terminieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Case Fehler.KeinRaumVefuegbar
                                                MessageBox.Show("Für die Leistung ist ein geeigneter Raum erforderlich.", Config.Config.Patient.S1 & " terminieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Case Fehler.KeinGeraetVerfuegbar
                                                MessageBox.Show("Für die Leistung ist ein geeignetes Gerät erforderlich.", Config.Config.Patient.S1 & " terminieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            ' For this code the error's Id is treated as an order
                                            ' id and handed directly to InsertFromAuftrag.
                                            Case Fehler.TerminNichtMehrVerfuegbar
                                                aufId = err.Id
                                                InsertFromAuftrag(aufId)
                                                Exit Sub
                                            ' If the user declines, the first Select just ends,
                                            ' and the third Select exits the handler for these
                                            ' codes.
                                            Case Fehler.FehlerFrist, Fehler.FehlerHausbesuchFrist
                                                If MessageBox.Show(DbTermin.GetWarningMessage(err), "Frist überschritten", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                                    dbcInsertPatientTermin.GetParameter("@recalc").ValueObject = False
                                                    dbcInsertPatientTermin.BeginTransaction()
                                                    Continue Do
                                                End If
                                            Case Fehler.WarningTermin
                                                If MessageBox.Show(err.Text & vbNewLine & "Wollen Sie den Termin dennoch speichern?", err.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                                    dbcInsertPatientTermin.GetParameter("@recalc").ValueObject = False
                                                    dbcInsertPatientTermin.BeginTransaction()
                                                    Continue Do
                                                End If
                                        End Select

                                        ' For a missing employee, room or device, the patient's
                                        ' newest order with status 'A' and AUF_OFFEN > 0 is looked
                                        ' up; for other codes a positive error Id is taken as the
                                        ' order id.
                                        Select Case CType(err.Error, Fehler)
                                            Case Fehler.KeinQualifizierterMitarbeiterVerfuegbar, Fehler.KeinRaumVefuegbar, Fehler.KeinGeraetVerfuegbar
                                                aufId = DbCommand.ExecuteScalar("SELECT TOP 1 AUF_ID FROM ST_AUFTRAG WHERE AUF_PAT_ID = " & DataConvert.Write(pid) & " AND AUF_STATUS = 'A' AND AUF_OFFEN > 0 ORDER BY AUF_ID DESC", True)
                                            Case Else
                                                If DataConvert.ReadInteger(err.Id) > 0 Then
                                                    aufId = err.Id
                                                End If
                                        End Select

                                        Select Case CType(err.Error, Fehler)
                                            Case Fehler.KeinVerfuegbaresGAP, Fehler.BedarfEntsprichtKeinerZeit, Fehler.KeinGeeignetesGeraetSteht, Fehler.KeinQualifizierterMitarbeiterVerfuegbar, Fehler.KeinRaumVefuegbar, Fehler.KeinGeraetVerfuegbar, Fehler.EsIstKeinMitarbeiterEingeplant, Fehler.SQL_ERROR, Fehler.SQL_OBJECT_LOCKED, Fehler.SQL_SESSION_KILLED
                                                ' AutoFillPatient is True exactly when no order id
                                                ' was found, that is aufId is Nothing or DBNull,
                                                ' before Insert is called with that aufId and the
                                                ' patient.
                                                AutoFillPatient = (aufId Is Nothing OrElse aufId Is DBNull.Value)
                                                Insert(aufId, pid, DBNull.Value, Nothing)
                                            Case Fehler.SpeicherungFehlgeschlagen, Fehler.AbsolutFruehsterErInnerhalbReservierung, Fehler.KeinGeeignetesGeraetIsBelegt
                                                dbcInsertPatientTermin.ShowError(True)
                                                AutoFillPatient = (aufId Is Nothing OrElse aufId Is DBNull.Value)
                                                Insert(aufId, pid, DBNull.Value, Nothing)
                                            ' A declined deadline or warning question ends the
                                            ' handler with the transaction already rolled back.
                                            Case Fehler.FehlerFrist, Fehler.WarningTermin, Fehler.FehlerHausbesuchFrist
                                                Exit Sub
                                            Case Else
                                                dbcInsertPatientTermin.ShowError(True)
                                        End Select
                                    Else
                                        CalendarGrid.SelectedIndex = Nothing

                                        ' A missing or unreadable ResultId becomes 0, which leads
                                        ' to the rollback branch further down.
                                        Dim id As Integer
                                        Try
                                            id = dbs.GetInteger("ResultId")
                                        Catch
                                            id = 0
                                        End Try

                                        If id > 0 Then
                                            ' The insert is kept only if a task value was given or
                                            ' the new appointment got an order (TER_AUF_ID > 0).
                                            ' Otherwise it is rolled back and the patient dialog
                                            ' opens with AutoFillPatient set to True.
                                            If aid > 0 OrElse DataConvert.ReadInteger(DbCommand.ExecuteScalar("select TER_AUF_ID from ST_TERMIN where TER_ID = " & DataConvert.Write(id), True)) > 0 Then
                                                dbcInsertPatientTermin.Commit()
                                                ' The checks run only after the commit. This chain
                                                ' has no CheckTerminPodo step, and its SMS type is
                                                ' PATIENT.
                                                If DbTermin.CheckHausbesuchAfterInsert(id, True) Then
                                                    If DbTermin.CheckZeitenAfterInsert(id, DBNull.Value, Nothing, Nothing, Nothing, Nothing, Nothing, True, False) Then
                                                        If DbTermin.CheckKonfliktAfterInsert(id, True) = DialogBaseResult.OK Then
                                                            DbTermin.ConfirmTermin(id, Nothing)
                                                            If Database.Database.AzureFlag = 1 Then
                                                                If DbSms.IsActive Then
                                                                    DbSms.UpdateTerminAsync(TerminTyp.PATIENT, id, Nothing)
                                                                End If
                                                            End If


                                                            CalendarGrid.NewSelectedIndex = id
                                                            Refresh()
                                                            AuftragTask.Refresh()
                                                            GruppeTask.Refresh()
                                                            TerminTask.Refresh()

                                                        End If
                                                    End If
                                                End If

                                                ' The handler ends after the commit whether or not
                                                ' the checks passed.
                                                Exit Sub
                                            Else
                                                dbcInsertPatientTermin.Rollback()

                                                ' pid is re-parsed from the same payload text, so it
                                                ' holds the same patient id as before.
                                                pid = Integer.Parse(str)
                                                AutoFillPatient = True
                                                InsertFromPatient(pid)
                                            End If


                                        Else
                                            ' With no usable ResultId, the insert is discarded and
                                            ' the patient dialog opens without changing
                                            ' AutoFillPatient.
                                            dbcInsertPatientTermin.Rollback()

                                            pid = Integer.Parse(str)
                                            InsertFromPatient(pid)
                                            Exit Sub
                                        End If
                                    End If

                                    Exit Do
                                Loop
                                Exit Select
                            Else
                                InsertFromPatient(pid)
                                Exit Select
                            End If


                            Exit Select
                        End If
                    ' A Termin drop moves the existing appointment whose id is in the payload to
                    ' the dropped time, employee, room and device.
                    Case "Termin"
                        If Not CheckFeiertag(info) Then Exit Sub

                        ' When confirmation is enabled, the first selected cell is captured before
                        ' Move so its old Beginn can be compared with the drop time.
                        If setConfirmUpdate.GetBoolean Then
                            Dim cell As CalendarCell = Nothing
                            If CType(sender, CalendarGrid).SelectedCells(0) IsNot Nothing Then
                                cell = CType(CType(sender, CalendarGrid).SelectedCells(0), CalendarCell)
                            End If

                            ' Move returns whether the appointment was moved; that result gates
                            ' the confirmation dialog below.
                            Dim moved As Boolean = Move(CInt(str), info.DateTime, info.Employee, info.Room, info.Device)

                            ' The dialog appears only for a selected cell, a changed start time
                            ' and a successful move. It is shown again until it returns OK, so
                            ' closing it any other way reopens it.
                            If cell IsNot Nothing AndAlso cell.Beginn <> info.DateTime AndAlso moved Then
                                Dim dlg As New TerminConfirmUpdateDialog
                                Do
                                    dlg.IdValue = cell.IndexValue
                                    dlg.ShowDialog()
                                Loop Until dlg.DialogResult = DialogResult.OK

                            End If
                        Else
                            ' Without confirmation the result of Move is not used.
                            Move(CInt(str), info.DateTime, info.Employee, info.Room, info.Device)
                        End If

                    ' A Leistung drop books a single order service (ALE_ID) or attaches it to an
                    ' existing appointment.
                    Case "Leistung" ' Leistung
                        Dim lid As Object = Integer.Parse(str)

                        If Patient Then
                            ' pat holds the order id of the service; the patient of that order is
                            ' then compared with the calendar's patient.
                            Dim pat As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT ALE_AUF_ID FROM ST_AUFTRAG_LEISTUNG WHERE ALE_ID = " & DataConvert.Write(lid), True))
                            Dim pat_nr As String
                            Dim pat2 As Integer

                            pat2 = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT AUF_PAT_ID FROM ST_AUFTRAG WHERE AUF_ID = " & DataConvert.Write(pat), True))

                            If pat2 <> Patient Then
                                pat_nr = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT PAT_NAME FROM ST_PATIENT WHERE PAT_ID = " & DataConvert.Write(Patient), True))
                                MessageBox.Show(Config.Config.Auftrag.Full1 & " kann nicht in den Kalender von " & Config.Config.Patient.S1 & " " & pat_nr & " terminiert werden.", Config.Config.Auftrag.S1 & " terminieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Select
                            End If
                        End If

                        ' A failed holiday check leads to Exit Select in the Else branch, which
                        ' also ends the handler.
                        If CheckFeiertag(info) Then
                            ' Dropping onto a cell that shows an appointment (IndexMember
                            ' "TER_ID") is handled specially when the service has a preparation or
                            ' follow-up flag.
                            If info.Cell IsNot Nothing AndAlso info.Cell.IndexMember = "TER_ID" Then
                                Dim b1 As Boolean = DbCommand.ExecuteScalar("SELECT ALE_LEI_VORBEREITUNG FROM ST_AUFTRAG_LEISTUNG WHERE ALE_ID = " & lid.ToString, True)
                                Dim b2 As Boolean = DbCommand.ExecuteScalar("SELECT ALE_LEI_NACHBEREITUNG FROM ST_AUFTRAG_LEISTUNG WHERE ALE_ID = " & lid.ToString, True)

                                ' Such a service is added to the existing appointment as a passive
                                ' service and the handler ends, whether or not that insert
                                ' succeeds.
                                If b1 Or b2 Then
                                    dbcAddPassivleistung.GetParameter("@Ben_Kurz").Value = DbConnection.UserName
                                    dbcAddPassivleistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                                    dbcAddPassivleistung.GetParameter("@ale_id").ValueObject = lid
                                    dbcAddPassivleistung.GetParameter("@ter_id").ValueObject = info.Cell.IndexValue
                                    dbcAddPassivleistung.Execute()

                                    If dbcAddPassivleistung.HasErrors Then
                                        Dim err As DbError = dbcAddPassivleistung.GetLastError
                                        dbcAddPassivleistung.ShowError(True)

                                    Else
                                        Refresh()
                                        AuftragTask.Refresh()
                                        GruppeTask.Refresh()
                                        TerminTask.Refresh()

                                    End If
                                    Exit Sub
                                End If

                            End If
                            ' Otherwise a new appointment is created for the service at the exact
                            ' drop time; no offset is subtracted, unlike the order and group
                            ' paths.
                            dbcInsertAuftragTerminLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
                            dbcInsertAuftragTerminLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                            dbcInsertAuftragTerminLeistung.GetParameter("@ale_id").ValueObject = lid
                            dbcInsertAuftragTerminLeistung.GetParameter("@beginn").ValueObject = info.DateTime
                            If CInt(DbConnection.UserAlias) > 0 Then
                                info.Employee = CInt(DbConnection.UserAlias)
                            End If
                            dbcInsertAuftragTerminLeistung.GetParameter("@mit_id").ValueObject = info.Employee
                            dbcInsertAuftragTerminLeistung.GetParameter("@rau_id").ValueObject = info.Room
                            dbcInsertAuftragTerminLeistung.GetParameter("@ger_id").ValueObject = info.Device
                            dbcInsertAuftragTerminLeistung.GetParameter("@recalc").ValueObject = True

                            ' The retry loop matches the order path: @recalc is True first and
                            ' False after a confirmed deadline or warning.
                            Do
                                dbs.DataSet = dbcInsertAuftragTerminLeistung.Execute()

                                If dbcInsertAuftragTerminLeistung.HasErrors Then
                                    Dim err As DbError = dbcInsertAuftragTerminLeistung.GetLastError

                                    Select Case CType(err.Error, Fehler)
                                        Case Fehler.KeinVerfuegbaresGAP, Fehler.BedarfEntsprichtKeinerZeit, Fehler.KeinGeeignetesGeraetSteht, Fehler.KeinQualifizierterMitarbeiterVerfuegbar, Fehler.KeinRaumVefuegbar, Fehler.KeinGeraetVerfuegbar, Fehler.EsIstKeinMitarbeiterEingeplant, Fehler.SQL_ERROR, Fehler.SQL_OBJECT_LOCKED, Fehler.SQL_SESSION_KILLED
                                            ' For the fallback, the service's order and that
                                            ' order's patient are looked up so Insert can open
                                            ' with the order, the patient and the service id.
                                            Dim id As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT ALE_AUF_ID FROM ST_AUFTRAG_LEISTUNG WHERE ALE_ID = " & DataConvert.Write(lid), True))
                                            Dim pat2 As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT AUF_PAT_ID FROM ST_AUFTRAG WHERE AUF_ID = " & DataConvert.Write(id), True))
                                            Insert(id, pat2, DBNull.Value, lid)
                                        Case Fehler.SpeicherungFehlgeschlagen, Fehler.AbsolutFruehsterErInnerhalbReservierung, Fehler.KeinGeeignetesGeraetIsBelegt
                                            dbcInsertAuftragTerminLeistung.ShowError(True)
                                            Dim id As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT ALE_AUF_ID FROM ST_AUFTRAG_LEISTUNG WHERE ALE_ID = " & DataConvert.Write(lid), True))
                                            Dim pat2 As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT AUF_PAT_ID FROM ST_AUFTRAG WHERE AUF_ID = " & DataConvert.Write(id), True))
                                            Insert(id, pat2, DBNull.Value, lid)

                                        Case Fehler.FehlerFrist, Fehler.FehlerHausbesuchFrist
                                            If MessageBox.Show(DbTermin.GetWarningMessage(err), "Frist überschritten", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                                dbcInsertAuftragTerminLeistung.GetParameter("@recalc").ValueObject = False
                                                Continue Do
                                            Else
                                                DbTermin.DeleteKonflikt(dbs.GetInteger("ResultId"))
                                                Exit Sub
                                            End If
                                        Case Fehler.WarningTermin
                                            If MessageBox.Show(err.Text & vbNewLine & "Wollen Sie den Termin dennoch speichern?", err.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                                dbcInsertAuftragTerminLeistung.GetParameter("@recalc").ValueObject = False
                                                Continue Do
                                            Else
                                                DbTermin.DeleteKonflikt(dbs.GetInteger("ResultId"))
                                                Exit Sub
                                            End If
                                        Case Else
                                            dbcInsertAuftragTerminLeistung.ShowError(True)
                                            Exit Sub
                                    End Select
                                Else
                                    ' The same post-insert chain as the order path, including
                                    ' CheckTerminPodo, runs here, but no SMS update is queued.
                                    Dim id As Object
                                    Try
                                        id = dbs.GetInteger("ResultId")
                                    Catch
                                        id = Nothing
                                    End Try
                                    If id IsNot Nothing Then
                                        If DbTermin.CheckHausbesuchAfterInsert(id, True) Then
                                            If DbTermin.CheckZeitenAfterInsert(id, DBNull.Value, Nothing, Nothing, Nothing, Nothing, Nothing, True, False) Then
                                                If DbTermin.CheckKonfliktAfterInsert(id, True) = DialogBaseResult.OK Then
                                                    If DbTermin.CheckTerminPodo(id) Then
                                                        DbTermin.ConfirmTermin(id, Nothing)
                                                        CalendarGrid.SelectedIndex = Nothing
                                                        CalendarGrid.NewSelectedIndex = id
                                                        Refresh()
                                                        AuftragTask.Refresh()
                                                        GruppeTask.Refresh()
                                                        TerminTask.Refresh()
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                End If
                                ' This ends the loop after success or after a run whose checks
                                ' stopped the chain; only a confirmed warning skips this line.
                                Exit Do
                            Loop
                        Else
                            Exit Select
                        End If
                End Select
            End If
        End If
    End Sub

#End Region
End Class
