' Code-behind for the patient dialog: it sets up the client choice and the tabs, and it
' deactivates, reactivates and deletes the patient. It also loads and removes the patient's
' appointments, waiting-list entries and groups. Each database step puts the current user name,
' the login time and IdValue into a prepared command before running it, and checks HasErrors
' before going on. Deactivation, reactivation and deletion pass the change to DbPatient only when
' XmlInterface is active, syncs the selected client, and the config is not Express or
' Schnittstelle is set. Delete first reloads the patient row into dtsPatient, and Deactivate does
' the same, so both work on fresh data.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Partial Public Class PatientDialog
  Inherits DialogBase

  Public Property GroupByBoxVisible As Boolean = True

  Public ReadOnly Property Mandant() As String
    Get
      ' Returns the MAN_IK column of the entry selected in cboMandant, as a string.
      Return DataConvert.ReadString(cboMandant.GetValue("MAN_IK"))
    End Get
  End Property

  Public Overrides Sub Create()
    ' In Express mode, or when the combo holds exactly two entries, the second entry is selected
    ' and the field is no longer required, so hiding its panel cannot block saving.
    If Config.Config.Express OrElse cboMandant.Count = 2 Then
      cboMandant.SelectSecond()
      cboMandant.Required = False
      panMandant.Visible = False
    End If
    '' Dubletten
    tabData.TabPages.Remove(tabDubletten)
    '' Wartelisten SMS
    EnableSMS()
  End Sub
  ''' <summary>
  ''' A user with the "T" right may change any appointment. A user with only "E" and a numeric alias
  ''' above zero may change only appointments whose TER_MIT_ID equals that alias. Every other case
  ''' is refused.
  ''' </summary>
  Private Function CheckTerminRights(indexValue As Object, Optional showMessage As Boolean = True) As Boolean
    If Not CheckRights("T") Then
      If CheckRights("E") AndAlso CInt(DbConnection.UserAlias) > 0 Then
        Dim terId As Object
        ' The grid index can be a key array. The appointment id is then its first element.
        If TypeOf indexValue Is Object() Then
          terId = DirectCast(indexValue, Object())(0)
        Else
          terId = indexValue
        End If
        ' One scalar lookup of the owner of this appointment. If no row matches, the value read is
        ' compared against the alias as it stands.
        If DataConvert.ReadInteger(New DbCommand("select TER_MIT_ID from ST_TERMIN where TER_ID = " & DataConvert.Write(terId)).ExecuteScalar()) <> CInt(DbConnection.UserAlias) Then
          ' Runs the "T" check again with its second argument True, only to report the refusal.
          ' The result stays False either way.
          If showMessage Then CheckRights("T", True)
          Return False
        End If
      Else
        If showMessage Then CheckRights("T", True)
        Return False
      End If
    End If
    Return True
  End Function

  Protected Overrides Sub Customize()
    MyBase.Customize()
    '' Versicherungsdaten abschneiden
    If panVersicherung.Hidden AndAlso tabData.TabPages.Contains(tabVersicherung) Then
      tabData.TabPages.Remove(tabVersicherung)
    End If
  End Sub
  ''' <summary>
  ''' Serves both directions: activate=False deactivates through PRC_DELETE, and activate=True
  ''' reactivates through PRC_UNDELETE. It returns True without changes when the patient is already
  ''' in the target state.
  ''' </summary>
  Public Overrides Function Deactivate(Optional activate As Boolean = False) As Boolean
    dbcLoad.GetParameter("@id").ValueObject = IdValue
    dbcLoad.Fill(dtsPatient.DataSet)
    If dbcLoad.HasErrors OrElse dtsPatient.Rows.Count = 0 Then Return False

    ' "A" counts as active. Both "I" and "D" count as already inactive, so a deleted patient is
    ' never deactivated again.
    Dim status As String = dtsPatient.GetString("PAT_STATUS")
    If activate Then
      If status = "A" Then Return True
    Else
      If status = "I" OrElse status = "D" Then Return True
    End If

    Dim tmpNachname As String = dtsPatient.GetString("PAT_NACHNAME")
    Dim tmpVorname As String = dtsPatient.GetString("PAT_VORNAME")
    Dim tmpGeburtsdatum As Date = dtsPatient.GetDateTime("PAT_GEBURTSDATUM")
    ' The display name is built as "Nachname, Vorname (short date)". The first name part is added
    ' only when it is not empty, and the date only when it is set. With an empty first name and no
    ' date it is just the last name.
    Dim tmpName As String = tmpNachname
    If tmpVorname > "" Then tmpName &= ", " & tmpVorname
    If tmpGeburtsdatum > Date.MinValue Then
      tmpName &= " (" & tmpGeburtsdatum.ToShortDateString & ")"
    End If

    dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcDelete.GetParameter("@id").ValueObject = IdValue

    If Not activate Then
      dbcDelete.CommandText = "PRC_DELETE"
      Dim dts As New DbDataSet
      dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
      dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
      dbcCheck.GetParameter("@id").ValueObject = IdValue
      ' The check procedure reports dependent data as an error. Its ResultText column names where
      ' the patient is still used, and that text goes into the message below.
      dbcCheck.Fill(dts.DataSet)

      If dbcCheck.HasErrors Then
        MessageBox.Show(Config.Config.Patient.Full1 & " """ & tmpName & """ wird noch in " & _
        dts.GetString("ResultText") & " verwendet und kann daher nicht deaktiviert werden.", _
         Config.Config.Patient.S1 & " " & dtsPatient.GetString("PAT_NUMMER") & " deaktivieren", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Return False
      End If

      ' The default button is No, so pressing Enter cancels.
      If MessageBox.Show("Wollen Sie " & Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " """ & tmpName & """ deaktivieren?", _
       Config.Config.Patient.S1 & " " & dtsPatient.GetString("PAT_NUMMER") & " deaktivieren", _
       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return False

      dbcDelete.Execute()

      If dbcDelete.HasErrors Then
        Return False
      End If

      ' If the DbPatient library is missing, the DllNotFoundException is swallowed and the local
      ' deactivation still counts as success.
      If XmlInterface.Active AndAlso XmlInterface.SyncPatient(Mandant) Then
        If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
          Try
            '' DbPatient.DigaBase Löschung Patient melden
            DbPatient.Delete(IdValue, tmpNachname, tmpVorname, tmpGeburtsdatum, False)
            Return True
          Catch dllEx As System.DllNotFoundException
          End Try
        End If
      End If
      Return True
    Else
      dbcDelete.CommandText = "PRC_UNDELETE"
      ' The first run uses whatever @tablename and @prefix the command already holds. They are set
      ' for the address table only afterwards.
      dbcDelete.Execute()

      If dbcDelete.HasErrors Then Return False

      ' A second PRC_UNDELETE run reactivates the address row. These parameter values stay on
      ' dbcDelete for any later execution.
      dbcDelete.GetParameter("@tablename").Value = "ST_ADRESSE"
      dbcDelete.GetParameter("@prefix").Value = "ADR"
      dbcDelete.Execute()
      ' A failed address reactivation skips the external notice but still returns True, because
      ' the patient itself was reactivated.
      If Not dbcDelete.HasErrors Then
        If XmlInterface.Active AndAlso XmlInterface.SyncPatient(Mandant) Then
          If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
            '' DbPatient.DigaBase Reaktivierung Patient melden
            DbPatient.Activate(IdValue)
          End If
        End If
      End If
      Return True
    End If
  End Function

#Region "Delete"

  Public Overrides Function [Delete]() As Boolean
    Dim patient As Patient = GetPatient()
    If patient Is Nothing Then
      Return False
    End If

    ' A patient who is already deleted and anonymized needs no further work and counts as deleted.
    If patient.Status = "D" AndAlso patient.Anonym = True Then
      Return True
    End If

    Return DeletePatient(patient)
  End Function

  ''' <summary>
  ''' Reloads the current row by IdValue into dtsPatient, which Deactivate also uses. It returns
  ''' Nothing on a database error or when no row matches.
  ''' </summary>
  Private Function GetPatient() As Patient
    dbcLoad.GetParameter("@id").ValueObject = IdValue
    dbcLoad.Fill(dtsPatient.DataSet)

    If dbcLoad.HasErrors OrElse dtsPatient.Rows.Count = 0 Then
      Return Nothing
    End If
    Return New Patient() With {
      .Id = dtsPatient.GetInteger("PAT_ID"),
      .Vorname = dtsPatient.GetString("PAT_VORNAME"),
      .Nachname = dtsPatient.GetString("PAT_NACHNAME"),
      .Geburtsdatum = dtsPatient.GetDateTime("PAT_GEBURTSDATUM"),
      .Status = dtsPatient.GetString("PAT_STATUS"),
      .Anonym = dtsPatient.GetBoolean("PAT_ANONYM")
    }
  End Function

  ''' <summary>
  ''' The external delete notice is sent first, with True as the last argument. If DbPatient reports
  ''' False, the local anonymization does not run. A missing DbPatient library is ignored, and
  ''' anonymization goes ahead.
  ''' </summary>
  Private Function SyncPatientDeletion(patient As Patient) As Boolean
    If XmlInterface.Active AndAlso XmlInterface.SyncPatient(Mandant) Then
      If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
        Try
          ' Diga Löschmeldung
          If DbPatient.Delete(IdValue, patient.Nachname, patient.Vorname, patient.Geburtsdatum, True) = False Then
            Return False
          End If
        Catch dllEx As System.DllNotFoundException
        End Try
      End If
    End If

    dbcAnonymize.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcAnonymize.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcAnonymize.GetParameter("@id").ValueObject = IdValue
    dbcAnonymize.Execute()
    ' The result reflects only the anonymize command.
    Return Not dbcAnonymize.HasErrors
  End Function

  ''' <summary>
  ''' Three confirmations come in order: a warning about future appointments, a Yes/No question,
  ''' then PatientDeleteDialog, which must return OK. If any step is declined, the function ends
  ''' without Return and yields the Boolean default, False.
  ''' </summary>
  Private Function DeletePatient(patient As Patient) As Boolean
    If HasAppointments(patient) Then
      If ShowHasAppointmentsInfo(patient) = DialogResult.No Then
        Return False
      End If
    End If

    If ShowDeleteDialog(patient) = DialogResult.Yes Then
      If ShowDeleteConfirmDialog(patient) = DialogResult.OK Then
        Return SyncPatientDeletion(patient)
      End If
    End If
  End Function

  Private Function ShowDeleteConfirmDialog(patient As Patient) As DialogResult
    Dim dialog As New PatientDeleteDialog(patient)
    Return dialog.ShowDialog()
  End Function

  Private Function ShowDeleteDialog(patient As Patient) As DialogResult
    ' The default button is No, because deletion cannot be undone.
    Return MessageBox.Show("" _
          & "Wenn Sie " & patient.DisplayName & "" & " löschen, gehen alle Daten (wie Termine, Verordnungen, usw.) dieses Patienten verloren." _
          & vbCrLf & vbCrLf _
          & "Das Löschen lässt sich nicht mehr rückgängig machen." _
          & vbCrLf & vbCrLf _
          & "Sind Sie sicher, dass " & patient.DisplayName & "" & " endgültig gelöscht werden soll?" _
      , "Patient löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
  End Function
  Private Function ShowHasAppointmentsInfo(patient As Patient) As DialogResult
    Return MessageBox.Show("" _
          & "Der Patient " & patient.DisplayName & "" & " hat noch Termine in der Zukunft." _
          & vbCrLf & vbCrLf _
          & "Sind Sie sicher, dass Sie den Patienten mit allen geplanten Terminen löschen wollen?" _
      , "Achtung", MessageBoxButtons.YesNo)
  End Function

  ''' <summary>
  ''' Looks for at most one row: an appointment that is not deleted, belongs to this patient and
  ''' begins after the server's current time. A single hit is enough.
  ''' </summary>
  Private Function HasAppointments(ByVal patient As Patient) As Boolean
    Dim cmd As String = ""
    cmd &= "Select top 1 ter_id from st_termin"
    cmd &= " where ter_deleted = 0 And"
    cmd &= " ter_beginn > GETDATE() And"
    ' Id is an Integer, so the concatenation yields a plain number in the SQL.
    cmd &= " ter_pat_id = " & patient.Id
    Dim dts As New DbDataSet
    DbCommand.Fill(dts.DataSet, cmd, False)
    Return dts.Rows.Count > 0
  End Function

#End Region

#Region "Termine"

  ''' <summary>
  ''' groups=True removes only this patient from a group appointment through dbcDeleteTerminGruppe.
  ''' Otherwise TerminDialog deletes the whole appointment. prompt decides whether the user is asked
  ''' first.
  ''' </summary>
  Private Function DeleteTermin(prompt As Boolean, groups As Boolean, [index] As Object) As Boolean
    If Not CheckTerminRights([index]) Then Return False

    Dim ok As Boolean
    Dim msg As String = String.Empty
    ' The order id is read before any dialog opens. It is used later to sync services.
    Dim aufId As Integer = DataConvert.ReadInteger(grdTermin.GetValue("TER_AUF_ID"))

    If prompt Then
      If groups Then
        msg = "Wollen Sie " & Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " aus dem "
        If DataConvert.ReadInteger(grdTermin.GetValue("TER_GRU_ID")) > 0 _
         Then msg &= "Termin für die Gruppe """ & DataConvert.ReadString(grdTermin.GetValue("TER_GRU_NAME")) & """" _
         Else msg &= "Gruppentermin"
        msg &= " entfernen?"
      End If
    End If

    If groups Then
      If prompt Then
        If MessageBox.Show(msg, "Teilnehmer entfernen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return False
      End If
      ' Read again after the question, from the row selected now.
      aufId = DataConvert.ReadInteger(grdTermin.GetValue("TER_AUF_ID"))
      ' Read once: a refill while a question is open takes the removed row away.
      Dim terId As Object = grdTermin.GetValue("TER_ID")

      dbcDeleteTerminGruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
      dbcDeleteTerminGruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
      dbcDeleteTerminGruppe.GetParameter("@ter_id").ValueObject = terId
      dbcDeleteTerminGruppe.GetParameter("@pat_id").ValueObject = IdValue
      dbcDeleteTerminGruppe.Execute()
      ok = Not dbcDeleteTerminGruppe.HasErrors

      ' The waiting-list offer runs only when setWartelisteSms is off. The service sync below is
      ' nested in the same branch, so it is skipped when that setting is on.
      If ok AndAlso Not setWartelisteSms.GetBoolean() Then
        '' Plätze freigeworden -> Warteliste prüfen
        Dim dts As New DbDataSet
        dbcFillWarteliste.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcFillWarteliste.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcFillWarteliste.GetParameter("@ter_id").ValueObject = terId
        dbcFillWarteliste.Fill(dts.DataSet)

        ' dbcFillWarteliste returns the first waiting-list candidate for the freed place. An empty
        ' result means there is nobody to offer.
        If Not dbcFillWarteliste.HasErrors AndAlso dts.Rows IsNot Nothing AndAlso dts.Rows.Count > 0 Then
          If MessageBox.Show("Wollen Sie den frei gewordenen Platz mit dem ersten Eintrag aus der Warteliste besetzen?", _
           "Gruppentermin", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            dbcCreateTerminWarteliste.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcCreateTerminWarteliste.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcCreateTerminWarteliste.GetParameter("@ter_id").ValueObject = terId
            dbcCreateTerminWarteliste.Execute()
            If Not dbcCreateTerminWarteliste.HasErrors Then
              ' The notice always shows the name. Phone and mobile lines are added only when they
              ' are not empty.
              Dim tmpMsg As String = Config.Config.Patient.Full1 & " " & dts.GetString("PAT_NAME") & vbCrLf
              If dts.GetString("ADR_TELEFON") > "" Then
                tmpMsg &= vbCrLf & "Telefon: " & dts.GetString("ADR_TELEFON")
              End If
              If dts.GetString("TER_MOBIL") > "" Then
                tmpMsg &= vbCrLf & "Mobil: " & dts.GetString("TER_MOBIL")
              End If
              tmpMsg &= vbCrLf & vbCrLf & "wurde in den Termin eingetragen."
              MessageBox.Show(tmpMsg, "Gruppentermin", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
          End If
        End If
        ' ok is already known to be True here. Only the order id decides whether the sync runs.
        If ok AndAlso aufId > 0 Then
          '' Leistung synchronisieren
          XmlAuftrag.SyncLeistung(aufId, "", True, Nothing, TopMost)
        End If
      End If

      Return ok
    End If

    Dim dlg As New TerminDialog()
    dlg.TopMost = TopMost
    dlg.PromptOnDelete = prompt
    dlg.IndexValue = [index]
    ok = dlg.Delete()

    ' After a prompted delete no sync happens here. Only the silent path syncs.
    If ok AndAlso aufId > 0 AndAlso Not prompt Then
      '' Leistung synchronisieren
      XmlAuftrag.SyncLeistung(aufId, "", True, Nothing, TopMost)
    End If

    Return ok
  End Function

  ''' <summary>
  ''' Reloads the appointment grid for IdValue. The buttons and menus stay disabled unless the load
  ''' succeeds and returns rows.
  ''' </summary>
  Private Sub FillTermine()
    '' Wenn die Liste sortiert werden kann, dann merken wir uns die
    '' Zeile der aktuellen Markierung, sonst springt das Zeug am
    '' Ende immer nach oben
    Dim oldRow As Integer
    ' A sort setting of -1 forces every sort key to descending. Errors from the grid while doing
    ' so are ignored.
    If setPatientTerminSort.GetInteger() = -1 Then
      Try
        Dim skey As Janus.Windows.GridEX.GridEXSortKey
        For Each skey In grdTermin.RootTable.SortKeys
          skey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
        Next
      Catch
      End Try
    End If

    oldRow = 0
    If grdTermin.Row >= 0 Then oldRow = grdTermin.Row

    btnTerminGoto.Enabled = False
    btnTerminChange.Enabled = False
    btnTerminDelete.Enabled = False
    menTerminGoto.Enabled = False
    menTerminChange.Enabled = False
    menTerminDelete.Enabled = False

    dtsTermin = New DbDataSet

    dbcTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

    If DbConnection.UserName > "" Then
      ' Show-deleted is stored per user. Without a user name, the setting keeps whatever name it
      ' already has.
      setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
    End If
    setShowDeleted.Read()
    dbcTermin.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean
    dbcTermin.GetParameter("@pat_id").ValueObject = IdValue
    dbcTermin.Fill(dtsTermin.DataSet)

    If Not dbcTermin.HasErrors Then
      grdTermin.DataSource = dtsTermin.DataSet

      If dtsTermin.Rows.Count > 0 Then
        btnTerminGoto.Enabled = True
        btnTerminChange.Enabled = True
        btnTerminDelete.Enabled = True
        menTerminGoto.Enabled = True
        menTerminChange.Enabled = True
        menTerminDelete.Enabled = True

        ' The old row index is used only as a bound. If it still exists, the cursor jumps to the
        ' first current appointment. Otherwise it goes to the last row. For example, an old row of
        ' 5 with 3 new rows selects row 2.
        If oldRow < grdTermin.RowCount Then
          LocateFirstTermin()
        Else
          grdTermin.Row = grdTermin.RowCount - 1
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Follows the same flow as FillTermine, for the waiting list. It uses the appointment sort
  ''' setting and enables only the change actions.
  ''' </summary>
  Private Sub FillWarteliste()
    '' Wenn die Liste sortiert werden kann, dann merken wir uns die
    '' Zeile der aktuellen Markierung, sonst springt das Zeug am
    '' Ende immer nach oben
    Dim oldRow As Integer
    If setPatientTerminSort.GetInteger() = -1 Then
      Try
        Dim skey As Janus.Windows.GridEX.GridEXSortKey
        For Each skey In grdWarteliste.RootTable.SortKeys
          skey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
        Next
      Catch
      End Try
    End If

    oldRow = 0
    If grdWarteliste.Row >= 0 Then oldRow = grdWarteliste.Row

    btnWartelisteChange.Enabled = False
    menWartelisteChange.Enabled = False

    dtsWarteliste = New DbDataSet

    dbcWarteliste.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcWarteliste.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcWarteliste.GetParameter("@pat_id").ValueObject = IdValue
    dbcWarteliste.Fill(dtsWarteliste.DataSet)

    If Not dbcWarteliste.HasErrors Then
      grdWarteliste.DataSource = dtsWarteliste.DataSet

      If dtsWarteliste.Rows.Count > 0 Then
        btnWartelisteChange.Enabled = True
        menWartelisteChange.Enabled = True

        If oldRow < grdWarteliste.RowCount Then
          LocateFirstWarteliste()
        Else
          grdWarteliste.Row = grdWarteliste.RowCount - 1
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Searches for the first row whose TER_DATUM is today or later. The last Find argument follows
  ''' the sort: -1 when the order is descending, 1 otherwise.
  ''' </summary>
  Private Sub LocateFirstTermin()
    '' bei Bedarf sowohl bei als auch nach dem ersten aktuellen Termin suchen
    Dim col As Janus.Windows.GridEX.GridEXColumn = grdTermin.RootTable.Columns("TER_DATUM")
    Dim condition As New Janus.Windows.GridEX.GridEXFilterCondition(col, Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo, Today.Date)

    If setPatientTerminSort.GetInteger() = -1 Then
      grdTermin.Find(condition, 0, -1)
    Else
      grdTermin.Find(condition, 0, 1)
    End If
  End Sub
  ''' <summary>
  ''' Follows the same search as LocateFirstTermin, on the waiting-list grid.
  ''' </summary>
  Private Sub LocateFirstWarteliste()
    '' bei Bedarf sowohl bei als auch nach dem ersten aktuellen Termin suchen
    Dim col As Janus.Windows.GridEX.GridEXColumn = grdWarteliste.RootTable.Columns("TER_DATUM")
    Dim condition As New Janus.Windows.GridEX.GridEXFilterCondition(col, Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo, Today.Date)

    If setPatientTerminSort.GetInteger() = -1 Then
      grdWarteliste.Find(condition, 0, -1)
    Else
      grdWarteliste.Find(condition, 0, 1)
    End If
  End Sub

#End Region

#Region "Gruppentermine"

  ''' <summary>
  ''' The dataset is cleared first. If the load fails, the grid keeps its old binding to the now
  ''' empty data.
  ''' </summary>
  Private Sub FillGruppen()
    dtsGruppePatient.Clear()

    dbcGruppePatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcGruppePatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcGruppePatient.GetParameter("@pat_id").ValueObject = IdValue
    ' A group id of 0 is passed so that the query covers the patient's groups instead of a single
    ' group.
    dbcGruppePatient.GetParameter("@gru_id").ValueObject = 0
    dbcGruppePatient.Fill(dtsGruppePatient.DataSet)

    If Not dbcGruppePatient.HasErrors Then
      grdGruppen.DataSource = dtsGruppePatient.DataSet

    End If
  End Sub

#End Region
End Class
