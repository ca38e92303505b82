' Handles the editing side of the group dialog: taking patients out of the group, writing the
' group record with its participant limits, checking those limits, and mapping buttons, menus and
' grid events to actions. Update writes the group row, optionally copies changed limits to the
' group's appointments, then wraps SavePatienten and SaveLeistungen in a transaction on dbcUpdate
' that is committed only if both succeed. RemovePatient sets m_HasChanges, which SavePatienten
' later reads to decide whether to refresh the main calendar. Update compares the entered limits
' with m_SaveMinimum and m_SaveMaximum to decide whether to ask about the appointments.
Imports Priderex.Common
Imports Priderex.Control

Partial Public Class GruppeDialog
  Inherits DialogBase


  Private Sub RemovePatient()
    'Ausgewählten Patienten aus der Liste entfernen, wird später aus der Datenbank gelöscht
    If grdPatient.RowCount > 0 Then
      ' Holds the key of the selected grid row; the same key later identifies the row to drop from
      ' dtsGruppePatient.
      Dim GRU_PAT_ID As Object
      GRU_PAT_ID = grdPatient.SelectedIndex
      If Not GRU_PAT_ID Is Nothing Then
        ' Rows without a patient id are left in place, and the appointment check and removal are
        ' skipped.
        If Not grdPatient.GetValue("GRP_PAT_ID") Is DBNull.Value Then
          dbcCheckGruppeTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
          dbcCheckGruppeTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
          dbcCheckGruppeTermin.GetParameter("@gru_id").ValueObject = IndexValue
          dbcCheckGruppeTermin.GetParameter("@pat_id").ValueObject = grdPatient.GetValue("GRP_PAT_ID")
          ' HasErrors after this check is read as the signal that group appointments are already
          ' planned for the patient, which is what prompts the question.
          dbcCheckGruppeTermin.Execute()
          If dbcCheckGruppeTermin.HasErrors Then
            ' No is the default button; answering No still removes the patient from the list, but
            ' keeps the existing appointments.
            If MessageBox.Show("Es sind bereits Gruppentermine für " & Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " geplant. Wollen Sie " & _
                                Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " aus allen zukünftigen Terminen entfernen?", Config.Config.Patient.S1 & " aus Gruppe entfernen", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
              dbcDeleteTerminPatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
              dbcDeleteTerminPatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
              dbcDeleteTerminPatient.GetParameter("@gru_id").ValueObject = IndexValue
              dbcDeleteTerminPatient.GetParameter("@pat_id").ValueObject = grdPatient.GetValue("GRP_PAT_ID")
              dbcDeleteTerminPatient.Execute()
              ' If deleting the appointments fails, the method returns before the patient is
              ' removed from the list.
              If dbcDeleteTerminPatient.HasErrors Then
                Return
              End If
            End If
          End If
          dtsGruppePatient.RemoveValue("GRP_PAT_ID", GRU_PAT_ID)
          ' The grid is rebound so that it shows the dataset without the removed row.
          grdPatient.DataSource = dtsGruppePatient.DataSet
          grdPatient.SelectFirst()
          ' The flag is only set for a group that already has an id; SavePatienten uses it to
          ' refresh the calendar.
          If Not IndexValue Is Nothing Then
            m_HasChanges = True
          End If
        End If
      End If
    End If
  End Sub

  Protected Overrides Sub SaveLayout(ByVal xml As String)
    ' The layout is stored under the dialog's Name, so each dialog keeps its own layout.
    Database.DbLayout.SaveLayout(Name, xml)
  End Sub

  Private Function SaveLeistungen() As Boolean
    ' Parameters shared by all rows are set once before the loop; only the per-row values change
    ' inside it.
    dbcInsertLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcInsertLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcInsertLeistung.GetParameter("@gru_id").ValueObject = IndexValue
    ' An empty service table inserts nothing and returns True.
    For Each Row As DataRow In dtsGruppeLeistung.Rows
      dbcInsertLeistung.GetParameter("@typ").ValueObject = 1
      ' The duration is passed as text, not as a typed value.
      dbcInsertLeistung.GetParameter("@dauer").Value = Row("GRL_DAUER").ToString
      dbcInsertLeistung.GetParameter("@ref_id").ValueObject = Row("GRL_REF_ID")
      dbcInsertLeistung.GetParameter("@folge").ValueObject = Row("GRL_FOLGE")
      dbcInsertLeistung.GetParameter("@lgr_id").ValueObject = Row("GRL_LGR_ID")
      dbcInsertLeistung.Execute()
      ' Stops at the first failing row; rows inserted before it are undone only by the caller's
      ' rollback.
      If dbcInsertLeistung.HasErrors Then
        Return False
      End If
    Next
    Return True
  End Function

  Private Function SavePatienten() As Boolean
    Dim dtsTermin As New DbDataSet
    ' IndexValue is read as an integer group id; a value of 0 skips all patient inserts and counts
    ' as success.
    Dim Count As Integer = DataConvert.ReadInteger(IndexValue)
    If Count = 0 Then
      Return True
    End If

    ' Every patient still in the list is inserted again with its begin, end, count and IK values.
    For Each drwPatient As DataRow In Me.dtsGruppePatient.Rows
      dtsTermin.Clear()

      dbcInsertPatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
      dbcInsertPatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
      dbcInsertPatient.GetParameter("@gru_id").ValueObject = IndexValue
      dbcInsertPatient.GetParameter("@pat_id").ValueObject = drwPatient("GRP_PAT_ID")
      dbcInsertPatient.GetParameter("@beginn").ValueObject = drwPatient("GRP_BEGINN")
      dbcInsertPatient.GetParameter("@ende").ValueObject = drwPatient("GRP_ENDE")
      dbcInsertPatient.GetParameter("@anzahl").ValueObject = drwPatient("GRP_ANZAHL")
      dbcInsertPatient.GetParameter("@ik").ValueObject = drwPatient("MAN_IK")
      dtsTermin.DataSet = dbcInsertPatient.Execute
      If dbcInsertPatient.HasErrors Then
        Return False
      End If
    Next
    ' The calendar is refreshed only after all inserts succeeded and a patient was removed from an
    ' existing group.
    If m_HasChanges Then
      MainModule.MainWindow.RefreshKalender()
    End If
    Return True
  End Function

  Public Overrides Function Update() As Boolean
    ' Limits stay 0 when their field is disabled, and the parameter is then sent as an empty
    ' string.
    Dim Maximum As Integer = 0
    Dim Minimum As Integer = 0
    Dim Warteliste As Integer = 0

    dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcUpdate.GetParameter("@id").ValueObject = IndexValue
    dbcUpdate.GetParameter("@name").Value = txtName.Text

    If numMinimum.Enabled Then
      Minimum = numMinimum.Value
      dbcUpdate.GetParameter("@minimum").ValueObject = Minimum
    Else
      dbcUpdate.GetParameter("@minimum").Value = ""
    End If
    If numMaximum.Enabled Then
      Maximum = numMaximum.Value
      dbcUpdate.GetParameter("@maximum").ValueObject = Maximum
    Else
      dbcUpdate.GetParameter("@maximum").Value = ""
    End If

    If numWarteliste.Enabled Then
      Warteliste = numWarteliste.Value
      dbcUpdate.GetParameter("@warteliste").ValueObject = Warteliste
    Else
      dbcUpdate.GetParameter("@warteliste").Value = ""
    End If

    dbcUpdate.GetParameter("@text").Value = txtText.Text
    dbcUpdate.Execute()
    If Not dbcUpdate.HasErrors Then

      If grdTermin.RecordCount > 0 Then
        ' A disabled limit counts as 0 here, so disabling a saved maximum of 10 compares 0 with 10
        ' and prompts the user.
        If Minimum <> m_SaveMinimum OrElse Maximum <> m_SaveMaximum Then
          'Neuen Minimal- bzw. Maximalwert bei Termin in die DB übernehmen
          If MessageBox.Show("Sie haben die minimale bzw. maximale Anzahl von Teilnehmern geändert. Wollen Sie diese Änderung auf alle zukünftigen Termine der Gruppe " & _
              "anwenden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

            dbcUpdateGruppeTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcUpdateGruppeTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcUpdateGruppeTermin.GetParameter("@id").ValueObject = IndexValue
            dbcUpdateGruppeTermin.Execute()


            ' The saved limits are updated only when the user agrees, so declining asks again on
            ' the next save.
            m_SaveMinimum = Minimum
            m_SaveMaximum = Maximum
          End If
        End If
      End If

      ' The transaction starts after the group row has been written and covers the patient and
      ' service inserts.
      dbcUpdate.BeginTransaction()
      Clear()
      ' AndAlso means services are saved only if all patients were saved first.
      If SavePatienten() AndAlso SaveLeistungen() Then
        dbcUpdate.Commit()
        MainModule.MainWindow.RefreshTreeview("Gruppen", Nothing, False)
        MainModule.MainWindow.RefreshGruppeTask()
        Return True
      Else
        dbcUpdate.Rollback()
      End If
    End If
    Return False
  End Function

  Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
    If MyBase.Validate(showMessage) Then
      ' The order check runs only when both limits are enabled; equal values such as 5 and 5 pass.
      If numMinimum.Enabled AndAlso numMaximum.Enabled AndAlso Me.numMinimum.Value > Me.numMaximum.Value Then
        If showMessage Then
          MessageBox.Show("Die maximale Teilnehmerzahl muss größer als die minimale Teilnehmerzahl sein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
          numMinimum.Focus()
        End If
        Return False
      ElseIf numMaximum.Enabled AndAlso grdPatient.RowCount > numMaximum.Value Then
        If showMessage Then
          MessageBox.Show("Die Anzahl der " & Config.Config.Patient.P1 & " übersteigt das Maximum für diese Gruppe. Erhöhen sie das Maximum oder entfernen sie " & Config.Config.Patient.P1 & ".", _
              "Teilnehmermaximum überschritten", MessageBoxButtons.OK, MessageBoxIcon.Information)
          numMaximum.Focus()
        End If
        Return False
      End If
      Return True
    Else
      Return False
    End If
  End Function

  Private Sub MaximumCheckedHandler(sender As Object, e As System.EventArgs) Handles chkMaximum.CheckedChanged
    CheckCheckboxes()
  End Sub

  Private Sub MinimumCheckedHandler(sender As Object, e As System.EventArgs) Handles chkMinimum.CheckedChanged
    CheckCheckboxes()
  End Sub
  Private Sub WartelisteCheckedHandler(sender As Object, e As System.EventArgs)
    CheckCheckboxes()
  End Sub

  Private Sub AddPatientHandler(sender As Object, e As System.EventArgs) Handles btnAddPatient.Click, menAddPatient.Click
    AddPatient()
  End Sub

  Private Sub RemovePatientHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemovePatient.Click, menRemovePatient.Click
    RemovePatient()
  End Sub
  Private Sub AddLeistungHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menAddLeistung.Click, btnAddLeistung.Click
    AddLeistung()
  End Sub
  Private Sub AddLeistungsgruppeHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menAddLeistungsgruppe.Click, btnAddLeistungsgruppe.Click
    AddLeistungsgruppe()
  End Sub

  Private Sub RemoveLeistungHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menRemoveLeistung.Click, btnRemoveLeistung.Click
    RemoveLeistung()
  End Sub

  Private Sub MoveUpLeistungHandler(sender As Object, e As System.EventArgs) Handles btnUp.Click
    ' -1 moves the selected service up, 1 moves it down.
    MoveLeistung(-1)
  End Sub

  Private Sub MoveDownLeistungHandler(sender As Object, e As System.EventArgs) Handles btnDown.Click
    MoveLeistung(1)
  End Sub
  Private Sub GridFormattingRowHandler(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdTermin.FormattingRow
    If Not e.Row.DataRow Is Nothing Then
      ' Rows whose TER_DELETED is 1 get the deleted style; other rows keep the default style.
      If DataConvert.ReadInteger(DirectCast(e.Row.DataRow, DataRowView)("TER_DELETED")) = 1 Then
        e.Row.RowStyle = m_DeletedStyle
      End If
    End If
  End Sub


  Private Sub PatientChangeHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdPatient.DoubleClick
    If grdPatient.SelectedIndex IsNot Nothing Then
      Dim dialog As New PatientDialog
      ' The patient dialog gets a two-part key made of the selected row's key and its MAN_IK
      ' value.
      dialog.IndexValue = New Object() {grdPatient.SelectedIndex, grdPatient.GetValue("MAN_IK")}
      dialog.StartPosition = FormStartPosition.Manual
      ' The dialog is placed at the point from GetCenter and then shown modally.
      dialog.Location = GetCenter()

      dialog.ShowDialog()
    End If
  End Sub

End Class
