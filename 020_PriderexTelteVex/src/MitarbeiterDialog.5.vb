' Loads and saves the employee dialog's data: the vacation grids, the weekly work-plan grid, the
' window title and the full save path. Update writes the main employee row first. If that
' succeeds, it runs the address, plan and profession/qualification saves in that order, chained
' with AndAlso so the first one that fails stops the rest. If the main update fails with error
' code 85 or 86, it offers a dialog that marks all future appointments deleted and recalculates
' the affected orders. UpdatePlan reads the saved plan settings (m_SaveTakt, m_Save5in2,
' m_SaveBeginn) and m_Refill to decide whether to rebuild the plan and how to refresh the
' calendar.
Imports System.Data.SqlClient
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Priderex.Control

Partial Public Class MitarbeiterDialog
    Inherits DialogBase

    ''' <summary>
    ''' Refreshes the year combo, then reloads the vacation rows for the current employee. The grid
    ''' is rebound only when the fill reports no error, so after a failed load it keeps its previous
    ''' binding.
    ''' </summary>
    Private Sub LoadUrlaub()
        FillUrlaubsjahr()

        dbcUrlaubsdaten.CommandText = "select * from ST_MITARBEITER as mit right join ST_MITARBEITER_URLAUB as mur on mit.MIT_ID = mur.MUR_MIT_ID where mit.MIT_ID = " & DataConvert.ReadInteger(IndexValue)
        ' Clearing first stops rows from an earlier load staying in the dataset next to the new
        ' ones.
        dtsUrlaubsdaten.Clear()
        dbcUrlaubsdaten.Fill(dtsUrlaubsdaten.DataSet)

        If Not dbcUrlaubsdaten.HasErrors() Then
            grdUrlaubsdaten.DataMember = dtsUrlaubsdaten.DataTable.TableName
            grdUrlaubsdaten.DataSource = dtsUrlaubsdaten.DataSet
        End If
    End Sub
    ''' <summary>
    ''' Reloads the vacation data, then the appointment list for the year shown in the combo. If the
    ''' combo text cannot be read as a number, the exception is swallowed and iYear stays 0.
    ''' </summary>
    Private Sub RefreshUrlaubsGrids()
        LoadUrlaub()
        Dim iYear As Integer = 0
        Try
            iYear = DataConvert.ReadInteger(cboUrlaubsJahr.Text)
        Catch
        End Try
        FillUrlaubstermine(iYear)
    End Sub

    ''' <summary>
    ''' Rebuilds the plan grid from m_Beginn to m_Ende in steps of numTakt, then overlays the
    ''' client's blocked times. The function returns True in every case, whether or not the fill
    ''' failed.
    ''' </summary>
    Private Function ResetPlan() As Boolean
        grdPlan.Check5In2 = chk5in2.Checked
        grdPlan.Reset(m_Beginn, m_Ende, numTakt.Value)

        dbcMandantPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcMandantPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        Dim dts As New DataSet

        dbcMandantPlan.Fill(dts)

        If Not dbcMandantPlan.HasErrors() Then
            grdPlan.SetBlockedTimes(dts)
            grdPlan.ReplaceNotValues(MitarbeiterPlanStatus.GESCHLOSSEN, MitarbeiterPlanStatus.ABWESEND)
            ' A start of exactly 00:00 counts as no start time, and the grid keeps its own
            ' default. Any other time keeps only hour and minute, put on 1900-01-01; for example,
            ' 07:30 becomes 1900-01-01 07:30:00. Update applies the same rule to @beginn.
            If calBeginn.Value.Hour > 0 OrElse calBeginn.Value.Minute > 0 Then
                grdPlan.StartTime = New Date(1900, 1, 1, calBeginn.Value.Hour, calBeginn.Value.Minute, 0)
            End If
            ' Runs only after a successful fill, so the displayed values reflect the blocked times
            ' just applied.
            PlanChangedHandler()
        End If

        Return True
    End Function

    ''' <summary>
    ''' The layout is stored under the form's Name, so it is keyed per dialog name.
    ''' </summary>
    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub

    ''' <summary>
    ''' Converts the grid's work minutes to hh:mm using integer division. For example, 505 minutes
    ''' gives 505 \ 60 = 8 hours and 505 - 480 = 25 minutes, shown as "08:25". Totals of 100 hours
    ''' or more simply show three digits, such as "100:00".
    ''' </summary>
    Private Sub SetPlanZeit()
        Dim iMinutes As Integer = grdPlan.GetValueMinutes(MitarbeiterPlanStatus.ARBEITSZEIT)
        Dim iHours As Integer = iMinutes \ 60
        iMinutes = iMinutes - (iHours * 60)
        txtStunden.Text = iHours.ToString("00") & ":" & iMinutes.ToString("00")
    End Sub

    ''' <summary>
    ''' Builds the window title from the short name, with the surname and first name in parentheses.
    ''' The first name appears only when a surname is present: short name K, surname N and first
    ''' name V give "K (N, V) - Mitarbeiter", while K alone gives "K - Mitarbeiter". An empty short
    ''' name gives the fixed "Unbenannt" title.
    ''' </summary>
    Private Sub SetText()
        If txtKurzname.Text > "" Then
            Dim strText As String = txtKurzname.Text
            If txtNachname.Text > "" Then
                strText &= " (" & txtNachname.Text
                If txtVorname.Text > "" Then
                    strText &= ", " & txtVorname.Text
                End If
                strText &= ")"
            End If
            strText &= " - Mitarbeiter"
            Text = strText
        Else
            Text = "Unbenannt - Mitarbeiter"
        End If
    End Sub

    Public Overloads Overrides Function Update() As Boolean
        ' A record with status "D" is not saved at all; the method reports success immediately.
        If dtsMitarbeiter.GetString("MIT_STATUS") = "D" Then Return True

        ' The license check applies only when reactivating, that is, when the employee was
        ' deactivated on load and the box is now unchecked. If CheckLizenz fails, nothing is
        ' written.
        If m_Deactivated AndAlso Not chkDeaktiviert.Checked AndAlso Not CheckLizenz(True) Then
            Return False
        End If

        dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdate.GetParameter("@id").ValueObject = IndexValue
        dbcUpdate.GetParameter("@kurz").Value = txtKurzname.Text
        dbcUpdate.GetParameter("@nachname").Value = txtNachname.Text
        dbcUpdate.GetParameter("@vorname").Value = txtVorname.Text
        dbcUpdate.GetParameter("@geburtsdatum").ValueObject = calGeburtsdatum.Value
        dbcUpdate.GetParameter("@geschlecht").ValueObject = cboGeschlecht.Value
        dbcUpdate.GetParameter("@titel").Value = cboTitel.Text
        dbcUpdate.GetParameter("@namenszusatz").Value = cboNamenszusatz.Text
        dbcUpdate.GetParameter("@takt").ValueObject = numTakt.Value
        dbcUpdate.GetParameter("@5in2").ValueObject = chk5in2.Checked
        If calBeginn.Value.Hour > 0 OrElse calBeginn.Value.Minute > 0 Then
            dbcUpdate.GetParameter("@beginn").ValueObject = New DateTime(1900, 1, 1, calBeginn.Value.Hour, calBeginn.Value.Minute, 0)
        Else
            dbcUpdate.GetParameter("@beginn").Value = ""
        End If
        dbcUpdate.GetParameter("@hausbesuch").ValueObject = chkHausbesuch.Checked
        dbcUpdate.GetParameter("@text").Value = txtText.Text
        dbcUpdate.GetParameter("@rau_id").ValueObject = cboRaum.Value
        ' The checkbox maps to status "I" and otherwise to "A". The "D" status tested above is
        ' never written here.
        If chkDeaktiviert.Checked Then
            dbcUpdate.GetParameter("@status").Value = "I"
        Else
            dbcUpdate.GetParameter("@status").Value = "A"
        End If

        dbcUpdate.Execute()

        ' Every error path ends at the final Return False, even when the user confirms the cleanup
        ' dialog. The closing message therefore asks the user to deactivate again with a second
        ' save.
        If dbcUpdate.HasErrors() Then
            Dim dbeError As DbError = dbcUpdate.GetLastError()

            ' Only error codes 85 and 86 open the cleanup dialog; any other error just returns
            ' False.
            Select Case dbeError.Error
                Case 85, 86
                    Dim strNachname As String = dtsMitarbeiter.GetString("MIT_NACHNAME")
                    Dim strVorname As String = dtsMitarbeiter.GetString("MIT_VORNAME")
                    Dim strMitarbeiter As String = strNachname
                    If strVorname > "" Then strMitarbeiter &= ", " & strVorname
                    ' Counts this employee's non-deleted appointments from the start of today,
                    ' excluding type 7. DATEDIFF(DAY, 0, GETDATE()) converted back to datetime
                    ' cuts the current time to midnight.
                    Dim lngProg As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT COUNT(*) FROM ST_TERMIN WHERE TER_TYP != 7 AND TER_BEGINN >= CONVERT(datetime, DATEDIFF(DAY, 0, GETDATE())) AND TER_DELETED != 1 AND TER_MIT_ID = " & CInt(IndexValue), True))
                    ' Counts distinct patients with future appointments, across both single and
                    ' group appointments. UNION removes duplicates, so a patient found in both
                    ' tables counts once.
                    Dim lngPat As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT COUNT(DISTINCT TER_PAT_ID) FROM ( " & _
                                                                                            "SELECT DISTINCT TER_PAT_ID " & _
                                                                                            "FROM ST_TERMIN " & _
                                                                                            "WHERE TER_BEGINN >= CONVERT(datetime, DATEDIFF(DAY, 0, GETDATE())) " & _
                                                                                            "AND TER_DELETED != 1 " & _
                                                                                            "AND TER_MIT_ID = " & CInt(IndexValue) & "AND TER_PAT_ID > '' " & _
                                                                                            "UNION " & _
                                                                                            "SELECT DISTINCT TER_PAT_ID " & _
                                                                                            "FROM ST_TERMIN_GRUPPE " & _
                                                                                            "WHERE TER_BEGINN >= CONVERT(datetime, DATEDIFF(DAY, 0, GETDATE())) " & _
                                                                                            "AND TER_DELETED != 1 " & _
                                                                                            "AND TER_MIT_ID = " & CInt(IndexValue) & "AND TER_PAT_ID > ''" & _
                                                                                            ") as a", True))
                    Dim dlgDeactivate As MitarbeiterDeactivateDialog = New MitarbeiterDeactivateDialog(strMitarbeiter, lngProg, lngPat)
                    dlgDeactivate.StartPosition = FormStartPosition.CenterParent
                    dlgDeactivate.ShowDialog()
                    If dlgDeactivate.DialogResult = DialogResult.OK Then
                        Dim dtsSelect As New DbDataSet()
                        ' This order-id query is built before the delete batch below runs; once
                        ' TER_DELETED is set to 1, its filter would no longer match these
                        ' appointments.
                        m_SelectTermine = "Select DISTINCT TER_AUF_ID From ST_Termin " & _
                                          "Where TER_AUF_ID > 0 " & _
                                          "And TER_DELETED! = 1 " & _
                                          "And TER_TYP! = 7 " & _
                                          "And TER_BEGINN >= Convert(DateTime, DateDiff(Day, 0, GETDATE())) " & _
                                          "And TER_MIT_ID = " & CInt(IndexValue) & _
                                          "UNION " & _
                                          "Select DISTINCT TER_AUF_ID From ST_TERMIN_GRUPPE " & _
                                          "Where TER_AUF_ID > 0 " & _
                                          "And TER_DELETED!= 1 " & _
                                          "And TER_BEGINN >= Convert(DateTime, DateDiff(Day, 0, GETDATE())) " & _
                                          "And TER_MIT_ID = " & CInt(IndexValue)
                        FillTerminMitarbeiterCommand.Fill(dtsSelect.DataSet)

                        ' @date is read once, so all three updates share the same timestamp and
                        ' the same midnight cutoff. Triggers on ST_TERMIN are disabled only around
                        ' its own update inside the transaction. The ST_TERMIN_GRUPPE and ST_SERIE
                        ' updates run after the COMMIT. Series are marked deleted whatever their
                        ' date.
                        DbCommand.ExecuteNonQuery("DECLARE @date datetime; SET @date = GETDATE(); " & _
                            "BEGIN TRANSACTION " & _
                            "ALTER TABLE ST_TERMIN DISABLE TRIGGER ALL " & _
                            "UPDATE ST_TERMIN SET " & _
                            "TER_STATUS = 'GELOESCHT', " & _
                            "TER_DELETED = 1, " & _
                            "TER_TIMESTAMP = @date, " & _
                            "TER_SYNC_STATUS = 0, " & _
                            "TER_SYNC_SENT = NULL, " & _
                            "TER_SYNC_RECEIVED = NULL, " & _
                            "Modified = 2 " & _
                            "WHERE TER_DELETED != 1 " & _
                            "AND TER_TYP != 7 " & _
                            "AND TER_BEGINN >= CONVERT(datetime, DATEDIFF(DAY, 0, @date)) " & _
                            "AND TER_MIT_ID = " & CInt(IndexValue) & _
                            "ALTER TABLE ST_TERMIN ENABLE TRIGGER ALL " & _
                            "COMMIT " & _
                            "UPDATE ST_TERMIN_GRUPPE SET " & _
                            "TER_STATUS = 'GELOESCHT', " + _
                            "TER_DELETED = 1, " & _
                            "TER_TIMESTAMP = @date " & _
                            "WHERE TER_DELETED != 1 " & _
                            "AND TER_BEGINN >= CONVERT(datetime, DATEDIFF(DAY, 0, @date)) " & _
                            "AND TER_MIT_ID = " & CInt(IndexValue) & _
                            "UPDATE ST_SERIE SET " & _
                            "SER_STATUS = 'GELOESCHT', " & _
                            "SER_TIMESTAMP = @date " & _
                            "WHERE SER_STATUS != 'GELOESCHT' " & _
                            "AND SER_MIT_ID = " & CInt(IndexValue), True)

                        ' With ShowErrors off, a failing recalculation shows no message and the
                        ' loop goes on to the next order.
                        RecalcAuftragCommand.ShowErrors = False
                        RecalcAuftragCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                        ' Orders are recalculated only when collecting their ids succeeded. An
                        ' empty result skips the loop but still refreshes the order task below.
                        If Not FillTerminMitarbeiterCommand.HasErrors AndAlso dtsSelect.Rows.Count > 0 Then
                            For Each dtrSelect As DataRow In dtsSelect.Rows
                                Dim auf_id As Integer = DataConvert.ReadInteger(dtrSelect("TER_AUF_ID"))
                                RecalcAuftragCommand.GetParameter("@id").ValueObject = auf_id
                                RecalcAuftragCommand.Execute()
                            Next
                        End If
                        MainWindow.RefreshAuftragTask()
                        MessageBox.Show("Alle zukünftigen Termine wurden gelöscht!" + vbCrLf + "Sie können " & strMitarbeiter & " jetzt deaktivieren.", "Mitarbeiter deaktivieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select

        ElseIf UpdateAdresse() AndAlso UpdatePlan() AndAlso UpdateBerufsgruppeQualifikation() Then
            ' Reached only when all three saves return True. Colors are stored as KnownColor
            ' names; a color that is not a known color converts to the enum value 0 and is stored
            ' as "0".
            setArbeitszeitColor.SetValue(btnArbeitszeit.BackColor.ToKnownColor().ToString())
            setPauseColor.SetValue(btnPause.BackColor.ToKnownColor().ToString())
            setBereitschaftColor.SetValue(btnBereitschaft.BackColor.ToKnownColor().ToString())
            setAbwesendColor.SetValue(btnAbwesend.BackColor.ToKnownColor().ToString())
            MainWindow.GetVacations()

            Dim success As Boolean = True

            ' Calendar entries are deleted only for a deactivated employee. A failure here only
            ' skips the calendar refresh: the employee tree is still refreshed and Update still
            ' returns True.
            If chkDeaktiviert.Checked Then
                dbcDeleteKalender.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcDeleteKalender.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcDeleteKalender.GetParameter("@mit_id").ValueObject = IndexValue

                dbcDeleteKalender.Execute()

                success = Not dbcDeleteKalender.HasErrors()
            End If

            If success Then
                MainWindow.RefreshTreeview("Kalender", Nothing, True)
                MainWindow.RefillKalender()
            End If
            MainWindow.RefreshTreeview("Mitarbeiter", Nothing, True)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Writes the postal-code entry first, then updates the address row identified by the ADR_ID of
    ''' the loaded address data. It returns False when the address update reports an error.
    ''' </summary>
    Private Function UpdateAdresse() As Boolean
        plzMitarbeiter.Land = txtLand.Text
        plzMitarbeiter.Plz = cboPlz.Text
        plzMitarbeiter.Ort = txtOrt.Text
        plzMitarbeiter.Write()

        dbcUpdateAdresse.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdateAdresse.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdateAdresse.GetParameter("@id").ValueObject = dtsAdresse.GetInteger("ADR_ID")
        dbcUpdateAdresse.GetParameter("@anredekurz").Value = cboAnredeKurz.Text
        dbcUpdateAdresse.GetParameter("@anredelang").Value = txtAnredeLang.Text
        dbcUpdateAdresse.GetParameter("@name").Value = txtName.Text
        dbcUpdateAdresse.GetParameter("@zusatz").Value = txtZusatz.Text
        dbcUpdateAdresse.GetParameter("@strasse").Value = txtStrasse.Text
        dbcUpdateAdresse.GetParameter("@land").Value = txtLand.Text
        dbcUpdateAdresse.GetParameter("@plz").Value = cboPlz.Text
        dbcUpdateAdresse.GetParameter("@ort").Value = txtOrt.Text
        dbcUpdateAdresse.GetParameter("@telefon").Value = txtTelefon.Text
        dbcUpdateAdresse.GetParameter("@firma").Value = txtFirma.Text
        dbcUpdateAdresse.GetParameter("@fax").Value = txtFax.Text
        dbcUpdateAdresse.GetParameter("@email").Value = txtEmail.Text
        dbcUpdateAdresse.GetParameter("@web").Value = txtWeb.Text
        dbcUpdateAdresse.GetParameter("@mobil").Value = txtMobil.Text

        dbcUpdateAdresse.Execute()

        Return Not dbcUpdateAdresse.HasErrors()
    End Function

    ''' <summary>
    ''' m_Reinit is only ever set to True here, never reset, so a flag from an earlier call stays
    ''' on. It forces InitPlan in the no-changes branch.
    ''' </summary>
    Private Function UpdatePlan() As Boolean
        ' Wenn eine Taktzeit, ein Beginn oder der 5/2-Rythmus geändert wurde,
        ' Plan generell neu anlegen
        If numTakt.Value <> m_SaveTakt OrElse _
                chk5in2.Checked <> m_Save5in2 OrElse _
                calBeginn.Value <> m_SaveBeginn Then
            m_Reinit = True
        End If

        ' A full rewrite happens only when the grid has edits or the record is new. Otherwise only
        ' the optional reinit and a calendar refresh run.
        If grdPlan.HasChanges() OrElse InsertMode Then

            Dim strMessage As String
            Dim erg As Integer = 0


            ' Counts distinct days on or after calTimestamp where a type-2 plan entry's status
            ' differs from the type-1 entry for the same weekday, ignoring type-1 entries with
            ' status GESCHLOSSEN. The timestamp is formatted "yyyyMMdd HH:mm:ss" with the
            ' invariant culture, so the server parses it the same way under any UI culture.
            erg = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT COUNT(DISTINCT CONVERT(datetime, DATEDIFF(DAY, 0, t2.PLA_BEGINN))) " & _
                          "FROM ST_PLAN AS t1 " & _
                          "JOIN ST_PLAN AS t2 ON t1.PLA_MIT_ID = t2.PLA_MIT_ID " & _
                          "WHERE t1.PLA_WOCHENTAG = t2.PLA_WOCHENTAG AND t1.PLA_TYP = 1 AND t2.PLA_TYP = 2 " & _
                          "AND t1.PLA_STATUS != 'GESCHLOSSEN' " & _
                          "AND t1.PLA_STATUS != t2.PLA_STATUS " & _
                          "AND t2.PLA_STATUS IN ('ARBEITSZEIT', 'PAUSE','BEREITSCHAFT', 'ABWESEND') " & _
                          "AND t2.PLA_MIT_ID = " & CInt(IndexValue) & " " & _
                          "AND t2.PLA_BEGINN >= '" & CDate(calTimestamp.Value).ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'", True))

            If erg > 0 Then

                ' Only picks the singular or plural wording; both messages ask the same question.
                If erg > 1 Then
                    strMessage = "Es gibt " & erg & " Arbeitstage, für die individuelle Arbeitszeiten festgelegt wurden." & vbCrLf & vbCrLf & "Möchten Sie die Arbeitszeiten (inkl. Abweichungen über ""Plan bearbeiten"") überschreiben?"
                Else
                    strMessage = "Es gibt " & erg & " Arbeitstag, für den eine individuelle Arbeitszeit festgelegt wurde." & vbCrLf & vbCrLf & "Möchten Sie die Arbeitszeiten (inkl. Abweichungen über ""Plan bearbeiten"") überschreiben?"
                End If

                ' The default button is No, so pressing Enter keeps the individual entries.
                Dim iRet As DialogResult = MessageBox.Show(strMessage, "Plan bearbeiten", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                ' Yes deletes the type-2 entries from calTimestamp on. No keeps them, and the plan
                ' is still saved below.
                If iRet = DialogResult.Yes Then
                    DbCommand.ExecuteNonQuery("DELETE FROM ST_PLAN WHERE PLA_TYP = 2 And PLA_MIT_ID = " & CInt(IndexValue) & " AND PLA_BEGINN >= '" & CDate(calTimestamp.Value).ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'", True)
                End If

            End If

            ' The grid values are read before the transaction starts, so the loop below only
            ' executes commands.
            Dim dtaValues As DataTable = grdPlan.GetValues()

            ' Every exit after this point calls Rollback or Commit on dbcInsertPlan, so the
            ' transaction is never left open by this method.
            dbcInsertPlan.BeginTransaction()
            dbcClearPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcClearPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcClearPlan.GetParameter("@mit_id").ValueObject = IndexValue
            dbcClearPlan.GetParameter("@timestamp").ValueObject = calTimestamp.Value

            dbcClearPlan.Execute()

            If dbcClearPlan.HasErrors Then
                dbcInsertPlan.Rollback()
                Return False
            Else
                dbcInsertPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcInsertPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                ' One GUID is created per save and shared by every row inserted in this call.
                dbcInsertPlan.GetParameter("@guid").ValueObject = System.Guid.NewGuid()
                dbcInsertPlan.GetParameter("@mit_id").ValueObject = IndexValue
                dbcInsertPlan.GetParameter("@timestamp").ValueObject = calTimestamp.Value

                For Each dtrValue As DataRow In dtaValues.Rows
                    dbcInsertPlan.GetParameter("@wochentag").ValueObject = CInt(dtrValue("PLA_WOCHENTAG"))
                    dbcInsertPlan.GetParameter("@beginn").ValueObject = CDate(dtrValue("PLA_BEGINN"))
                    dbcInsertPlan.GetParameter("@ende").ValueObject = CDate(dtrValue("PLA_ENDE"))
                    Dim iStatus As Integer = CInt(dtrValue("PLA_WERT"))
                    dbcInsertPlan.GetParameter("@wert").ValueObject = iStatus
                    ' The status text is the enum member name for PLA_WERT. A value with no
                    ' matching member is stored as its number in text form.
                    Dim iMPS As MitarbeiterPlanStatus = CType(iStatus, MitarbeiterPlanStatus)
                    dbcInsertPlan.GetParameter("@status").Value = iMPS.ToString()

                    dbcInsertPlan.Execute()

                    If dbcInsertPlan.HasErrors() Then
                        dbcInsertPlan.Rollback()
                        Return False
                    End If
                Next

                dbcInsertPlan.Commit()

                ' Accepting the changes after the commit makes HasChanges false, so an immediate
                ' second save takes the no-changes branch.
                grdPlan.AcceptChanges()

                InitPlan()

                dbcInitZeit.GetParameter("@mit_id").ValueObject = IndexValue
                dbcInitZeit.Execute()

                ' After a plan rewrite, m_Refill chooses a refill over a reload. The no-changes
                ' branch uses a refresh instead of a reload.
                If m_Refill Then
                    MainWindow.RefillKalender()
                Else
                    MainWindow.ReloadKalender()
                End If

                Return True
            End If
        Else
            If m_Reinit Then
                InitPlan()
            End If

            If m_Refill Then
                MainWindow.RefillKalender()
            Else
                MainWindow.RefreshKalender()
            End If

            Return True
        End If
    End Function

    ''' <summary>
    ''' Removes all profession and qualification links for the employee, then inserts one row for
    ''' each checked entry. If any insert fails, dbcClear runs again with its parameters still set,
    ''' leaving no links at all rather than a partial set. dbcCheckLeistung runs last, and its error
    ''' state becomes the result.
    ''' </summary>
    Private Function UpdateBerufsgruppeQualifikation() As Boolean
        dbcClear.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClear.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClear.GetParameter("@id").ValueObject = IndexValue

        dbcClear.Execute()

        If dbcClear.HasErrors() Then
            Return False
        End If

        dbcInsertBerufsgruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertBerufsgruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertBerufsgruppe.GetParameter("@mit_id").ValueObject = IndexValue

        For Each dtrBerufsgruppe As DataRow In dtsBerufsgruppe.Rows
            If DataConvert.ReadBoolean(dtrBerufsgruppe("CheckMember")) Then
                dbcInsertBerufsgruppe.GetParameter("@ber_id").ValueObject = dtrBerufsgruppe("BER_ID")

                dbcInsertBerufsgruppe.Execute()

                If dbcInsertBerufsgruppe.HasErrors() Then
                    dbcClear.Execute()
                    Return False
                End If
            End If
        Next

        dbcInsertQualifikation.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertQualifikation.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertQualifikation.GetParameter("@mit_id").ValueObject = IndexValue

        For Each dtrQualifikation As DataRow In dtsQualifikation.Rows
            If DataConvert.ReadBoolean(dtrQualifikation("CheckMember")) Then
                dbcInsertQualifikation.GetParameter("@qua_id").ValueObject = dtrQualifikation("QUA_ID")

                dbcInsertQualifikation.Execute()

                If dbcInsertQualifikation.HasErrors() Then
                    dbcClear.Execute()
                    Return False
                End If
            End If
        Next

        dbcCheckLeistung.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
        dbcCheckLeistung.Execute()
        Return Not dbcCheckLeistung.HasErrors()
    End Function
End Class
