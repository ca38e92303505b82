' Maintains a group record in a dialog: its name, text, participant limits, participants, ordered
' services and appointments, each held in a DbDataSet filled by a paired command object and shown
' in a grid. Create prepares empty participant and service sets for a new group, while LoadDialog
' fills everything for an existing group identified by IndexValue. Add actions open a picker
' modally at GetCenter, then query the chosen record and append a row to the local set. Insert
' writes the group inside a transaction and commits only if SavePatienten and SaveLeistungen both
' succeed. Most commands receive the connection's user name and login time as @ben_kurz and
' @anm_zeit.
Imports System.Data
Imports System.Text

Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Partial Public Class GruppeDialog
    Inherits Priderex.Control.DialogBase

    ' Tracker, ob Werte in Beteilige Patienten geändert wurden
    ' Merker für den Wert Minimum, wenn Minimum auf Unbeschränkt gesetzt wird

    Private Sub AddLeistung()
        ' Opens the service picker modally; only on OK is the chosen service loaded by its
        ' IndexValue and appended as a new row at the end of the sequence.
        With New LeistungGrid
            .Caller = Me
            .StartPosition = FormStartPosition.Manual
            .Location = GetCenter()
            If .ShowDialog() = DialogResult.OK Then
                dtsLeistung.Clear()
                dbcLeistung.GetParameter("@id").ValueObject = .IndexValue
                dbcLeistung.Fill(dtsLeistung.DataSet)
                If Not dbcLeistung.HasErrors Then
                    Dim row As DataRow = dtsGruppeLeistung.NewRow
                    ' The new sequence number is one above the current highest, so existing values
                    ' 1, 2, 3 give 4 and the service is placed last.
                    row("GRL_FOLGE") = CInt(dtsGruppeLeistung.GetMaxValue("GRL_FOLGE")) + 1
                    row("GRL_LEI_KURZ") = dtsLeistung.GetString("LEI_KURZ")
                    ' Reference type 1 is written for single services here and also for each
                    ' service expanded from a service group in FillLeistungsgruppe.
                    row("GRL_REF_TYP") = 1
                    row("GRL_REF_ID") = dtsLeistung.GetInteger("LEI_ID")
                    row("GRL_REF_KURZ") = row("GRL_LEI_KURZ")
                    row("GRL_REF_NAME") = dtsLeistung.GetString("LEI_NAME")
                    row("GRL_DAUER") = dtsLeistung.GetString("LEI_DAUER")
                    dtsGruppeLeistung.Add(row)
                    grdLeistung.DataSource = dtsGruppeLeistung.DataSet
                    ' The grid is selected by GRL_FOLGE rather than by row position, which is also
                    ' the key that MoveLeistung and RemoveLeistung pass to the data set.
                    grdLeistung.SelectedIndex = row("GRL_FOLGE")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' A chosen service group is not added as one row; FillLeistungsgruppe expands it into one row
    ''' per member service.
    ''' </summary>
    Private Sub AddLeistungsgruppe()
        With New LeistungsgruppeGrid
            .Caller = Me
            .StartPosition = FormStartPosition.Manual
            .Location = GetCenter()
            If .ShowDialog() = DialogResult.OK Then FillLeistungsgruppe(.IndexValue)
        End With
    End Sub

    Private Sub AddPatient()
        ' Only a bounded maximum is enforced. A checked "unlimited" box disables numMaximum and
        ' skips this check. The test is whether the current row count has reached the maximum.
        If numMaximum.Enabled AndAlso grdPatient.RowCount >= numMaximum.Value Then
            MessageBox.Show("Das Maximum an Teilnehmern ist erreicht. Bitte erhöhen Sie das Maximum, um weitere Teilnehmer hinzuzufügen.", "Teilnehmermaximum erreicht", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Set when the picked patient is already in the participant list, in which case nothing is
        ' added and no message is shown.
        Dim blnPresent As Boolean = False
        With New PatientGrid
            .Caller = Me
            .StartPosition = FormStartPosition.Manual
            .Location = GetCenter()
            If .ShowDialog() = DialogResult.OK Then
                ' Repaints the form after the modal picker closes, before the database queries
                ' run.
                Update()
                dtsPatient.Clear()
                ' The patient is looked up by id together with the IK value returned by the
                ' picker.
                dbcPatient.GetParameter("@id").ValueObject = .IdValue
                dbcPatient.GetParameter("@ik").ValueObject = .Id2Value
                dbcPatient.Fill(dtsPatient.DataSet)
                If Not dbcPatient.HasErrors Then
                    If dtsPatient.Rows.Count = 0 Then
                        ' Der Patient gehört noch zu keinem Mandanten, gefundene Mandanten in Patienten eintragen
                        dtsPatient.Clear()
                        ' When the id and IK pair yields no row, the IK of the first client linked
                        ' to the patient is read and the lookup is repeated. The id goes through
                        ' ReadInteger before concatenation, so only a number enters the SQL text.
                        dbcPatient.GetParameter("@ik").ValueObject = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT TOP 1 MAN_IK FROM ST_PATIENT_MANDANT INNER JOIN ST_MANDANT ON PMA_MAN_ID = MAN_ID WHERE PMA_PAT_ID = " & DataConvert.ReadInteger(.IdValue).ToString, True))
                        dbcPatient.Fill(dtsPatient.DataSet)
                        ' If the second lookup also fails or finds nothing, the patient is
                        ' silently not added.
                        If dbcPatient.HasErrors OrElse dtsPatient.Rows.Count = 0 Then Exit Sub

                    End If
                    ' Participants are compared by PAT_ID, so the same patient cannot appear twice
                    ' in the group.
                    For Each row As DataRow In dtsGruppePatient.Rows
                        If dtsPatient.GetInteger("PAT_ID") = DataConvert.ReadInteger(row("GRP_PAT_ID")) Then
                            blnPresent = True
                            Exit For
                        End If
                    Next
                    If Not blnPresent Then
                        Dim row As DataRow = dtsGruppePatient.NewRow()
                        row("MAN_IK") = dtsPatient.GetValue("MAN_IK")
                        row("GRP_PAT_ID") = dtsPatient.GetValue("PAT_ID")
                        ' With more than one client, the member key combines client id and
                        ' client-specific number, for example MAN_ID 3 and number "0815" give
                        ' "3-0815"; otherwise the plain patient number is used.
                        If m_MandantCount > 1 Then
                            row("IndexMember") = dtsPatient.GetInteger("MAN_ID").ToString & "-" & dtsPatient.GetString("PMA_NUMMER")
                        Else
                            row("IndexMember") = dtsPatient.GetValue("PAT_NUMMER")
                        End If
                        row("GRP_PAT_NACHNAME") = dtsPatient.GetValue("PAT_NACHNAME")
                        row("GRP_PAT_VORNAME") = dtsPatient.GetValue("PAT_VORNAME")
                        row("GRP_PAT_GEBURTSDATUM") = dtsPatient.GetValue("PAT_GEBURTSDATUM")
                        row("GRP_PAT_GESCHLECHT") = dtsPatient.GetValue("PAT_GESCHLECHT")
                        dtsGruppePatient.Add(row)
                        grdPatient.DataSource = dtsGruppePatient.DataSet
                        ' Selecting by GRP_PAT_ID lets the cancel branch below remove exactly this
                        ' row through grdPatient.SelectedIndex.
                        grdPatient.SelectedIndex = row("GRP_PAT_ID")
                        ' Zusatzdialog mit den Zusatzdaten aufrufen
                        With New GruppePatientDialog
                            .IndexValue = Me.IndexValue
                            .StartPosition = FormStartPosition.Manual
                            .Location = GetCenter()
                            If .ShowDialog() = DialogResult.OK Then
                                ' Date.MinValue and a zero count are treated as not entered, so
                                ' those columns keep the values of the new row.
                                If .Beginn > Date.MinValue Then row("GRP_BEGINN") = .Beginn
                                If .Ende > Date.MinValue Then row("GRP_ENDE") = .Ende
                                If .Anzahl > 0 Then row("GRP_ANZAHL") = .Anzahl
                                ' Anlegen des Patiententermins wegen evtl. Teilnehmermaximum
                                dbcInsertTerminPatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
                                dbcInsertTerminPatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                                dbcInsertTerminPatient.GetParameter("@gru_id").ValueObject = Me.IndexValue
                                dbcInsertTerminPatient.GetParameter("@pat_id").ValueObject = row("GRP_PAT_ID")
                                dbcInsertTerminPatient.GetParameter("@beginn").ValueObject = row("GRP_BEGINN")
                                dbcInsertTerminPatient.GetParameter("@ende").ValueObject = row("GRP_ENDE")
                                dbcInsertTerminPatient.GetParameter("@anzahl").ValueObject = row("GRP_ANZAHL")
                                dbcInsertTerminPatient.GetParameter("@man_id").ValueObject = dtsPatient.GetInteger("MAN_ID")
                                ' The appointment insert runs immediately instead of at save time,
                                ' so the database can check each appointment's participant limit
                                ' now.
                                dbcInsertTerminPatient.Execute()
                                If dbcInsertTerminPatient.HasErrors Then
                                    If dbcInsertTerminPatient.GetLastError.Error = Fehler.AppointmentGroupFullError Then
                                        ' Fehler 41 = Maximale Teilnehmerzahls für Termin überschritten
                                        MessageBox.Show("Die maximale Teilnehmerzahl für einen oder mehrere Gruppentermine war bereits erreicht, " & Config.Config.Patient.A1 & " " & Config.Config.Patient.S1 & " wurde in diese Termine nicht eingetragen.", Config.Config.Patient.S1 & " hinzufügen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Else
                                        ' Errors other than a full appointment are reported
                                        ' through the command's own error display.
                                        dbcInsertTerminPatient.ShowError(True)
                                    End If
                                End If
                                ' The appointment count is read back after the insert attempt,
                                ' whether it succeeded or not, so the Termine column shows how
                                ' many appointments the participant actually got.
                                dbcCountTermine.GetParameter("@gru_id").ValueObject = Me.IndexValue
                                dbcCountTermine.GetParameter("@pat_id").ValueObject = row("GRP_PAT_ID")
                                row("Termine") = DataConvert.ReadInteger(dbcCountTermine.ExecuteScalar)
                            Else
                                ' Nach Cancel Zusatzdialog den Teilnehmer wieder entfernen
                                dtsGruppePatient.RemoveValue("GRP_PAT_ID", grdPatient.SelectedIndex)
                                grdPatient.DataSource = dtsGruppePatient.DataSet
                                grdPatient.SelectFirst()
                            End If
                        End With
                        If Me.IndexValue IsNot Nothing Then
                            ' Nur beim Bearbeiten einer Gruppe die Daten gleich in die Datenbank übertragen, bei Add nach Insert sonst
                            m_HasChanges = True
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' A checked box means "unlimited" and disables the numeric field; Insert and AddPatient use
    ''' the Enabled state, not the box, to decide whether a limit applies.
    ''' </summary>
    Private Sub CheckCheckboxes()
        numMinimum.Enabled = Not chkMinimum.Checked
        numMaximum.Enabled = Not chkMaximum.Checked
    End Sub

    ''' <summary>
    ''' Runs dbcClear for the current group id with the usual user and login parameters; nothing
    ''' local is reset here.
    ''' </summary>
    Private Sub Clear()
        dbcClear.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClear.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClear.GetParameter("@id").ValueObject = Me.IndexValue
        dbcClear.Execute()
    End Sub

    ''' <summary>
    ''' Prepares a new group. The participant set is filled without a group id and its rows are then
    ''' discarded, so the grid is bound to an empty list that keeps the loaded columns.
    ''' </summary>
    Public Overrides Sub Create()
        dtsGruppePatient.Clear()
        dbcGruppePatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGruppePatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcGruppePatient.Fill(dtsGruppePatient.DataSet)
        If Not dbcGruppePatient.HasErrors Then
            dtsGruppePatient.Rows.Clear()
            grdPatient.DataSource = dtsGruppePatient.DataSet
        End If
        dtsGruppeLeistung.Clear()
        dbcGruppeLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGruppeLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' No group id exists yet for a new group, so an empty string is passed; the services grid
        ' is not rebound here.
        dbcGruppeLeistung.GetParameter("@gru_id").Value = ""
        dbcGruppeLeistung.Fill(dtsGruppeLeistung.DataSet)
    End Sub

    ''' <summary>
    ''' Returns True when the group is deleted or was already marked with status "D", and False on
    ''' load failure, remaining dependencies, user refusal or a failed delete.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        dbcLoad.GetParameter("@id").ValueObject = Me.IndexValue
        dbcLoad.Fill(dtsGruppe.DataSet)
        If dbcLoad.HasErrors OrElse dtsGruppe.Rows.Count = 0 Then
            Return False
        ElseIf dtsGruppe.GetString("GRU_STATUS") = "D" Then
            Return True
        Else
            Dim dtsCheck As New DbDataSet
            dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcCheck.GetParameter("@id").ValueObject = Me.IndexValue
            ' The check reports remaining dependent data through HasErrors, and its ResultText
            ' names what is still attached for the message.
            dbcCheck.Fill(dtsCheck.DataSet)
            If dbcCheck.HasErrors Then
                MessageBox.Show("Die Gruppe """ & dtsGruppe.GetString("GRU_NAME") & """ enthält noch " & dtsCheck.GetString("ResultText") & " und kann daher nicht gelöscht werden.", "Gruppe " & dtsGruppe.GetString("GRU_NAME") & " löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' The default button is the second one (No), so pressing Enter does not delete.
            If MessageBox.Show("Wollen Sie die Gruppe """ & dtsGruppe.GetString("GRU_NAME") & """ löschen?", "Gruppe " & dtsGruppe.GetString("GRU_NAME") & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Return False
            End If
            dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcDelete.GetParameter("@id").ValueObject = Me.IndexValue
            dbcDelete.Execute()
            If dbcDelete.HasErrors Then
                Return False
            Else
                ' After a successful delete, the main window's group tree and group task are
                ' refreshed.
                MainWindow.RefreshTreeview("Gruppen", Nothing, False)
                MainWindow.RefreshGruppeTask()
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Reloads the group's service list for the current IndexValue and rebinds the grid only when
    ''' the load succeeded.
    ''' </summary>
    Private Sub FillLeistungen()
        dtsGruppeLeistung.Clear()
        dbcGruppeLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGruppeLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcGruppeLeistung.GetParameter("@gru_id").ValueObject = Me.IndexValue
        dbcGruppeLeistung.Fill(dtsGruppeLeistung.DataSet)
        If Not dbcGruppeLeistung.HasErrors Then
            grdLeistung.DataSource = dtsGruppeLeistung.DataSet
        End If
    End Sub

    ''' <summary>
    ''' Loads a service group by id, then appends each of its member services as its own row,
    ''' recording the source group's id and short name in GRL_LGR_ID and GRL_LGR_KURZ.
    ''' </summary>
    Private Sub FillLeistungsgruppe(ByVal id As Object)
        dtsLeistungsgruppe.Clear()
        dbcLeistungsgruppe.GetParameter("@id").ValueObject = id
        dbcLeistungsgruppe.Fill(dtsLeistungsgruppe.DataSet)
        If Not dbcLeistungsgruppe.HasErrors Then
            Dim rowV As DataRow = Nothing
            Dim kurz As String = dtsLeistungsgruppe.GetString("LGR_KURZ")
            Dim bezeichnung As String = dtsLeistungsgruppe.GetString("LGR_NAME")
            Dim variabel As Boolean = dtsLeistungsgruppe.GetBoolean("LGR_VARIABEL")
            dtsLeistungsgruppeLeistung.Clear()
            dbcLeistungsgruppeLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcLeistungsgruppeLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcLeistungsgruppeLeistung.GetParameter("@lgr_id").ValueObject = id
            dbcLeistungsgruppeLeistung.Fill(dtsLeistungsgruppeLeistung.DataSet)
            If Not dbcLeistungsgruppeLeistung.HasErrors Then
                For Each row As DataRow In dtsLeistungsgruppeLeistung.Rows
                    rowV = dtsGruppeLeistung.NewRow
                    ' The maximum is read again for each member because every Add raises it; with
                    ' a current maximum of 2 and three members the new rows get 3, 4 and 5.
                    rowV("GRL_FOLGE") = CInt(dtsGruppeLeistung.GetMaxValue("GRL_FOLGE")) + 1
                    rowV("GRL_LGR_ID") = row("LGL_LGR_ID")
                    rowV("GRL_LGR_KURZ") = row("LGL_LGR_KURZ")
                    rowV("GRL_LEI_KURZ") = row("LGL_LEI_KURZ")
                    rowV("GRL_REF_TYP") = 1
                    rowV("GRL_REF_ID") = row("LGL_LEI_ID")
                    rowV("GRL_REF_KURZ") = row("LGL_LEI_KURZ")
                    rowV("GRL_REF_NAME") = row("LGL_LEI_NAME")
                    rowV("GRL_DAUER") = row("LGL_LEI_DAUER")
                    dtsGruppeLeistung.Add(rowV)
                Next
            End If
            grdLeistung.DataSource = dtsGruppeLeistung.DataSet
            ' rowV stays Nothing when the group has no members or the member query failed;
            ' otherwise the last appended service is selected.
            If rowV IsNot Nothing Then
                grdLeistung.SelectedIndex = rowV("GRL_FOLGE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the group's appointments; whether deleted ones are included comes from a per-user
    ''' setting.
    ''' </summary>
    Private Sub FillTermine()
        dtsTermin.Clear()
        dbcTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcTermin.GetParameter("@gru_id").ValueObject = Me.IndexValue
        ' The setting name becomes "ShowDeleted." followed by the user name only when a user name
        ' is present; otherwise the setting keeps its existing name.
        If DbConnection.UserName > "" Then setShowDeleted.SettingName = "ShowDeleted." + DbConnection.UserName
        setShowDeleted.Read()
        dbcTermin.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
        dbcTermin.Fill(dtsTermin.DataSet)
        If Not dbcTermin.HasErrors Then
            grdTermin.DataSource = dtsTermin.DataSet
        End If
    End Sub

    ''' <summary>
    ''' Returns the new group id on success and Nothing on any failure, with every write undone by
    ''' the rollback.
    ''' </summary>
    Public Overrides Function Insert() As Object
        dbcInsert.BeginTransaction()
        Dim dtsResult As New DbDataSet

        dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsert.GetParameter("@name").Value = txtName.Text
        ' A disabled field means "unlimited" (or not used), so an empty string is sent instead of
        ' the numeric value.
        If numMinimum.Enabled Then
            dbcInsert.GetParameter("@minimum").ValueObject = numMinimum.Value
        Else
            dbcInsert.GetParameter("@minimum").Value = ""
        End If
        If numMaximum.Enabled Then
            dbcInsert.GetParameter("@maximum").ValueObject = numMaximum.Value
        Else
            dbcInsert.GetParameter("@maximum").Value = ""
        End If
        If numWarteliste.Enabled Then
            dbcInsert.GetParameter("@warteliste").ValueObject = numWarteliste.Value
        Else
            dbcInsert.GetParameter("@warteliste").Value = ""
        End If
        dbcInsert.GetParameter("@text").Value = txtText.Text

        dtsResult.DataSet = dbcInsert.Execute

        If Not dbcInsert.HasErrors Then
            ' Wegen Folgetabellen ist der ID-Wert so wichtig
            Me.IndexValue = dtsResult.GetInteger("ResultId")
            ' AndAlso stops after a failed SavePatienten, so SaveLeistungen runs only when the
            ' participants were saved.
            If SavePatienten() AndAlso SaveLeistungen() Then
                dbcInsert.Commit()
                MainWindow.RefreshTreeview("Gruppen", Nothing, False)
                MainWindow.RefreshGruppeTask()
                Return Me.IndexValue
            End If
        End If
        ' On any failure the transaction is rolled back and IndexValue is reset, so the id of the
        ' undone insert is not kept.
        dbcInsert.Rollback()
        Me.IndexValue = Nothing
        Return Nothing

    End Function

    ''' <summary>
    ''' Fills the dialog for the group in IndexValue: header fields first, then participants with
    ''' their appointment counts, services and appointments.
    ''' </summary>
    Public Overrides Sub LoadDialog()
        ' Fill scheint ein DataRewRow neu zu erstellen, deshakb immer clear
        dtsGruppe.Clear()
        dbcLoad.GetParameter("@id").ValueObject = Me.IndexValue
        dbcLoad.Fill(dtsGruppe.DataSet)
        txtName.Text = dtsGruppe.GetString("GRU_NAME")
        txtText.Text = dtsGruppe.GetString("GRU_TEXT")
        ' DBNull means no limit, and the checkbox is left unchanged; a stored value unchecks the
        ' box and is also kept in m_SaveMinimum.
        If dtsGruppe.GetValue("GRU_MINIMUM") IsNot DBNull.Value Then
            chkMinimum.Checked = False
            numMinimum.Value = dtsGruppe.GetInteger("GRU_MINIMUM")
            m_SaveMinimum = numMinimum.Value
        End If
        ' Same handling as the minimum: a stored maximum unchecks the box and is kept in
        ' m_SaveMaximum.
        If dtsGruppe.GetValue("GRU_MAXIMUM") IsNot DBNull.Value Then
            chkMaximum.Checked = False
            numMaximum.Value = dtsGruppe.GetInteger("GRU_MAXIMUM")
            m_SaveMaximum = numMaximum.Value
        End If
        numWarteliste.Value = dtsGruppe.GetInteger("GRU_WARTELISTE")

        dtsGruppePatient.Clear()
        dbcGruppePatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGruppePatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcGruppePatient.GetParameter("@gru_id").ValueObject = Me.IndexValue
        dbcGruppePatient.Fill(dtsGruppePatient.DataSet)
        If Not dbcGruppePatient.HasErrors Then
            ' The group id is set once before the loop; only @pat_id changes for each
            ' participant's count query.
            dbcCountTermine.GetParameter("@gru_id").ValueObject = Me.IndexValue
            For Each row As DataRow In dtsGruppePatient.Rows
                dbcCountTermine.GetParameter("@pat_id").ValueObject = row("GRP_PAT_ID")
                row("Termine") = DataConvert.ReadInteger(dbcCountTermine.ExecuteScalar)
            Next
            grdPatient.DataSource = dtsGruppePatient.DataSet
            grdPatient.SelectFirst()
        End If
        ' Services and appointments are loaded even if the participant load failed.
        FillLeistungen()
        FillTermine()
    End Sub

    ''' <summary>
    ''' The layout is looked up by the form's Name, so renaming the form changes which layout is
    ''' loaded.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function

    ''' <summary>
    ''' Moves the selected service by direction within the sequence; MoveValue returns the service's
    ''' new key, which is selected again after rebinding.
    ''' </summary>
    Private Sub MoveLeistung(ByVal direction As Int32)
        If grdLeistung.RowCount > 0 Then
            Dim index As Object = grdLeistung.SelectedIndex
            If index IsNot Nothing Then
                index = dtsGruppeLeistung.MoveValue(index, direction)
            End If
            ' Rebinding resets the grid's selection, so the saved or updated index is reapplied
            ' afterwards.
            grdLeistung.DataSource = dtsGruppeLeistung.DataSet
            grdLeistung.SelectedIndex = index
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected service from the local list unless appointments are already planned for
    ''' it.
    ''' </summary>
    Private Sub RemoveLeistung()
        If grdLeistung.RowCount > 0 Then
            Dim index As Object = grdLeistung.SelectedIndex
            If index IsNot Nothing Then
                dbcCheckGruppeLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcCheckGruppeLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcCheckGruppeLeistung.GetParameter("@gru_id").ValueObject = Me.IndexValue
                ' The check uses the service's reference id, while the removal below uses the
                ' GRL_FOLGE key held in index.
                dbcCheckGruppeLeistung.GetParameter("@lei_id").ValueObject = grdLeistung.GetValue("GRL_REF_ID")
                dbcCheckGruppeLeistung.Execute()
                ' The check reports planned appointments through HasErrors; in that case the
                ' service stays and only a message is shown.
                If dbcCheckGruppeLeistung.HasErrors Then
                    MessageBox.Show("Es sind bereits Termine für diese Leistung geplant, die Leistung kann daher nicht entfernt werden.", "Leistung " & grdLeistung.GetValue("GRL_REF_KURZ").ToString & " entfernen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Only the row with this sequence number is removed; the numbers of the remaining
                ' rows are left as they are, so gaps can occur.
                dtsGruppeLeistung.RemoveValue("GRL_FOLGE", index)
                grdLeistung.DataSource = dtsGruppeLeistung.DataSet
                grdLeistung.SelectFirst()
            End If
        End If
    End Sub

End Class
