' Handles the patient dialog's actions on its Termin, Warteliste, Mandant and Dubletten grids, and
' on its SMS settings. Most edit handlers follow one path: they read the selected id from a grid,
' check it with CheckTerminRights, open a modal TerminDialog positioned over this dialog, and
' refill the grid only when that dialog returns OK. Duplicate handling shares dtsPatienten.
' AddPatienten imports rows into it and binds grdDubletten, RemovePatienten takes rows out, and
' JoinPatienten reads the grid rows to run dbcJoinPatient and Merge for each one. OnAfterUpdate
' syncs the SMS flags and phone number through DbSms.
Imports Priderex.Control
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Priderex.TelteVex.Database.DbPatient
Imports Priderex.TelteVex.Database.DbTermin
Imports Janus.Windows.GridEX

Partial Public Class PatientDialog
    Inherits DialogBase

    ''' <summary>
    ''' A plain holder for a patient's core fields, with a formatted label built from them.
    ''' </summary>
    Public Class Patient
        Public Property Id As Integer
        Public Property Nachname As String
        Public Property Vorname As String
        Public Property Geburtsdatum As Date
        Public Property Status As String
        Public Property Anonym As Boolean

        ''' <summary>
        ''' Adds each part only when it is present. For example, Nachname "Muster", Vorname "Anna"
        ''' and a set Geburtsdatum give "Muster, Anna (date)", with the date in the current
        ''' culture's short format. An empty Nachname still leaves the leading ", " before Vorname.
        ''' An unset Geburtsdatum (Date.MinValue) adds no bracket.
        ''' </summary>
        Public ReadOnly Property DisplayName As String
            Get
                Dim ret As String

                ret = ""
                If Not String.IsNullOrEmpty(Me.Nachname) Then
                    ret += Me.Nachname
                End If
                If Not String.IsNullOrEmpty(Me.Vorname) Then
                    ret += ", " + Me.Vorname
                End If
                If Me.Geburtsdatum > Date.MinValue Then
                    ret += " (" + Me.Geburtsdatum.ToShortDateString + ")"
                End If

                Return ret
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Opens TerminDialog for the selected Warteliste entry without the positioning or Serie
    ''' follow-up done by WartelisteChangeHandler. It refills the waiting list only on OK.
    ''' </summary>
    Private Sub GridWartelisteDoubleClickHandler(sender As Object, e As EventArgs)
        Dim frm As FormBase
        Dim id As Object

        ' The grid's SelectedIndex holds the record id, which is passed on as the dialog's
        ' IdValue.
        id = grdWarteliste.SelectedIndex
        If Not id Is Nothing AndAlso CheckTerminRights(id, True) Then
            frm = New TerminDialog()
            frm.IdValue = id
            If frm.ShowDialog() = DialogResult.OK Then
                FillWarteliste()
            End If
        End If
    End Sub

    Private Sub TerminChangeHandler(sender As Object, e As EventArgs) Handles grdTermin.DoubleClick,
             btnTerminChange.Click, menTerminChange.Click
        Dim frm As TerminDialog
        Dim iId As Object

        iId = grdTermin.SelectedIndex
        If Not iId Is Nothing AndAlso CheckTerminRights(iId, True) Then
            frm = New TerminDialog()
            ' Keeps the child on the same TopMost level and centres it on this dialog, so it does
            ' not open behind a topmost parent.
            frm.TopMost = Me.TopMost
            frm.StartPosition = FormStartPosition.Manual
            frm.Location = Me.GetCenter()

            frm.IdValue = iId
            If frm.ShowDialog() = DialogResult.OK Then
                ' OrElse short-circuits, so SerieDialog is shown only when the saved entry has a
                ' Serie value. In that case the grid is refilled only if SerieDialog also returns
                ' OK.
                If frm.Serie Is DBNull.Value OrElse
                        (New SerieDialog() With {.IndexValue = frm.Serie}).ShowDialog() = DialogResult.OK Then
                    FillTermine()
                    ' The refill rebinds the grid, so the edited entry is selected again by its id
                    ' afterwards.
                    grdTermin.SelectedIndex = frm.IdValue
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes either all selected Termin rows after one confirmation, or the single selected row.
    ''' The grid is refilled if at least one deletion succeeded.
    ''' </summary>
    Private Sub TerminDeleteHandler(sender As Object, e As EventArgs) Handles btnTerminDelete.Click, menTerminDelete.Click
        Dim iId As Object
        Dim fSerie As Boolean
        Dim fUpdate As Boolean

        iId = grdTermin.SelectedIndex
        If Not iId Is Nothing AndAlso CheckTerminRights(iId, True) Then
            fUpdate = False
            ' With several rows selected, DeleteTermin is called with False as its first argument.
            ' The single-row path passes True.
            If grdTermin.SelectedItems.Count > 1 Then
                If MessageBox.Show("Wollen Sie die ausgewählten Termine löschen bzw. " +
                                   Config.Config.Patient.A4 + " " + Config.Config.Patient.S4 + " aus den Gruppenterminen entfernen?", "Termine löschen",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    For Each selected As GridEXSelectedItem In grdTermin.SelectedItems
                        ' Only record rows are processed, so group or other non-record rows in the
                        ' selection are skipped.
                        If selected.RowType = RowType.Record Then
                            iId = CType(selected.GetRow.DataRow, DataRowView)("TER_ID")
                            fSerie = (DataConvert.ReadInteger(CType(selected.GetRow.DataRow, DataRowView)("TER_TYP")) =
                                TerminTyp.SERIENTERMIN)
                            ' Stops at the first failed deletion. Rows deleted before it still set
                            ' fUpdate, so the grid is still refilled.
                            If Not DeleteTermin(False, fSerie, iId) Then
                                Exit For
                            Else
                                fUpdate = True
                            End If
                        End If
                    Next
                End If
            Else
                fSerie = (DataConvert.ReadInteger(grdTermin.GetValue("TER_TYP")) = TerminTyp.SERIENTERMIN)
                If DeleteTermin(True, fSerie, grdTermin.SelectedIndex) Then
                    fUpdate = True
                Else
                    ' The single-row delete failed, so nothing changed and the grid is left as it
                    ' is.
                    Exit Sub
                End If
            End If
            If fUpdate Then
                FillTermine()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tries to show the selected Termin in ever broader calendar views. It uses the current
    ''' calendar at the Termin's start date, then ShowHeute, then ShowKalender for the row's
    ''' TER_MIT_ID, TER_RAU_ID and TER_GER_ID. It closes this dialog with OK at the first view where
    ''' SelectCell succeeds. If all three fail, the dialog stays open.
    ''' </summary>
    Private Sub TerminGotoHandler(sender As Object, e As EventArgs) Handles btnTerminGoto.Click, menTerminGoto.Click
        Dim iId As Object
        Dim iIdMit As Object
        Dim iIdRau As Object
        Dim iIdGer As Object
        Dim datum As Date
        Dim dr As DataRow
        Dim cal As CalendarForm

        iId = grdTermin.SelectedIndex
        If Not iId Is Nothing Then
            ' Only the first selected item is used, even when several are selected.
            Dim row As GridEXSelectedItem = grdTermin.SelectedItems(0)

            If row.RowType = RowType.Record Then
                dr = CType(row.GetRow.DataRow, DataRowView).Row

                iId = dr.Item("TER_ID")
                datum = DataConvert.ReadDateTime(dr.Item("TER_BEGINN"))
                ' MainWindow.Datum is set before the first attempt, so the current calendar can
                ' move to the Termin's date.
                MainWindow.Datum = datum
                cal = MainWindow.Calendar
                If cal IsNot Nothing AndAlso cal.SelectCell(iId) Then
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                    Exit Sub
                End If

                MainWindow.ShowHeute()
                cal = MainWindow.Calendar
                If cal IsNot Nothing AndAlso cal.SelectCell(iId) Then
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                    Exit Sub
                End If

                iIdMit = dr.Item("TER_MIT_ID")
                iIdRau = dr.Item("TER_RAU_ID")
                iIdGer = dr.Item("TER_GER_ID")
                MainWindow.ShowKalender(iIdMit, iIdRau, iIdGer)
                cal = MainWindow.Calendar
                If cal IsNot Nothing AndAlso cal.SelectCell(iId) Then
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors TerminChangeHandler for the Warteliste grid. It has the same Serie confirmation and
    ''' restores the selection after refilling.
    ''' </summary>
    Private Sub WartelisteChangeHandler(sender As Object, e As EventArgs) Handles grdWarteliste.DoubleClick,
             btnWartelisteChange.Click, menWartelisteChange.Click
        Dim frm As TerminDialog
        Dim iId As Object

        iId = grdWarteliste.SelectedIndex
        If Not iId Is Nothing AndAlso CheckTerminRights(iId, True) Then
            frm = New TerminDialog()
            frm.TopMost = Me.TopMost
            frm.StartPosition = FormStartPosition.Manual
            frm.Location = Me.GetCenter()

            frm.IdValue = iId
            If frm.ShowDialog() = DialogResult.OK Then
                If frm.Serie Is DBNull.Value OrElse
                        (New SerieDialog() With {.IndexValue = frm.Serie}).ShowDialog() = DialogResult.OK Then
                    FillWarteliste()
                    grdWarteliste.SelectedIndex = frm.IdValue
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Either phone field can supply the SMS number (see OnAfterUpdate), so the SMS controls are
    ''' re-evaluated when either one changes.
    ''' </summary>
    Private Sub txtMobil_TextChanged(sender As Object, e As EventArgs) Handles txtTelefon.TextChanged, txtMobil.TextChanged
        EnableSMS()
    End Sub

    ''' <summary>
    ''' Editing the FOUND cell toggles it between 0 and 1 (1 - current, so 1 becomes 0 and 0 becomes
    ''' 1). The new value is written into every data row with the selected MAN_ID.
    ''' </summary>
    Private Sub grdMandant_EditingCell(sender As Object, e As Janus.Windows.GridEX.EditingCellEventArgs) Handles grdMandant.EditingCell
        Dim iId As Integer
        Dim nFound As Integer
        Dim row As DataRow

        If e.Column.Key = "FOUND" Then
            iId = DataConvert.ReadInteger(grdMandant.SelectedIndex)
            nFound = 1 - DataConvert.ReadInteger(grdMandant.GetValue("FOUND"))
            ' Mandants that are not in m_PatientMandanten cannot be toggled at all.
            If Not m_PatientMandanten.ContainsKey(iId) Then
                e.Cancel = True
                Exit Sub
            End If

            ' A mandant whose m_PatientMandanten value is True can be set but not cleared. Turning
            ' it off (nFound = 0) is cancelled.
            If nFound = 0 And m_PatientMandanten(iId) Then
                e.Cancel = True
                Exit Sub
            End If

            For Each row In CType(grdMandant.DataSource, DataSet).Tables(0).Rows
                If DataConvert.ReadInteger(row("MAN_ID")) = iId Then
                    row("FOUND") = nFound
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Lets the user pick a patient in PatientGrid and adds that patient's rows to the duplicate
    ''' list. The pick is rejected if it is the current patient, if CheckJoinPatienten fails, or if
    ''' IsNotIn returns False.
    ''' </summary>
    Private Sub AddPatienten(sender As Object, e As EventArgs) Handles btnAddPatient.Click
        Dim dlg As PatientGrid
        Dim dr As DataRow
        Dim id As Integer
        Dim ds As DbDataSet

        dlg = New PatientGrid()
        dlg.TopMost = Me.TopMost
        dlg.Caller = Me
        dlg.StartPosition = FormStartPosition.Manual
        dlg.Location = Me.GetCenter()
        If dlg.ShowDialog() = DialogResult.OK Then
            id = DataConvert.ReadInteger(dlg.IdValue)
            If id = DataConvert.ReadInteger(Me.IdValue) OrElse Not CheckJoinPatienten(Me.IdValue, dlg.IdValue) OrElse Not IsNotIn(id) Then
                Exit Sub
            End If
            ds = New DbDataSet()
            dbcFillPatienten.GetParameter("@pat_id").ValueObject = id
            dbcFillPatienten.Fill(ds.DataSet)
            If Not ds.Rows Is Nothing Then
                For Each dr In ds.Rows
                    ' The first import gives dtsPatienten a schema-only clone of the loaded set,
                    ' so ImportRow has matching columns.
                    If dtsPatienten.Rows Is Nothing Then
                        dtsPatienten.DataSet = ds.DataSet.Clone
                    End If
                    dtsPatienten.DataTable.ImportRow(dr)
                    grdDubletten.DataSource = dtsPatienten.DataSet
                    ' Binds to the loaded DataMember if it is non-empty, otherwise to
                    ' "ST_PATIENT".
                    If dtsPatienten.DataMember > "" Then
                        grdDubletten.DataMember = dtsPatienten.DataMember
                    Else
                        grdDubletten.DataMember = "ST_PATIENT"
                    End If
                    grdDubletten.Refresh()
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, naming the current patient from the form fields. It then merges every
    ''' PAT_ID listed in grdDubletten into this patient through dbcJoinPatient and Merge.
    ''' </summary>
    Private Sub JoinPatienten(sender As Object, e As EventArgs) Handles btnJoin.Click
        Dim ret As DialogResult
        Dim key As String
        Dim strQuestion As String
        Dim id As Integer
        Dim idTemp As Integer

        key = "Dubletten bereinigen"
        strQuestion = "Wollen Sie die ausgewählten " +
                    Config.Config.Patient.P1 + " als Dubletten kennzeichnen?" + vbCrLf + vbCrLf +
                "Die " + Config.Config.Patient.P1 + " werden dabei deaktiviert, alle vorhandenen Einträge (Termine, " +
                    Config.Config.Auftrag.P1 + ", Gruppen) werden" + vbCrLf + vbCrLf +
                    txtNachname.Text
        If txtVorname.Text > "" Then
            strQuestion += ", " + txtVorname.Text
        End If
        If calGeburtsdatum.Value <> Date.MinValue Then
            strQuestion += " (" + calGeburtsdatum.Value.ToShortDateString + ")"
        End If
        strQuestion += vbCrLf + vbCrLf + "zugeordnet."
        ret = MessageBox.Show(strQuestion, key, MessageBoxButtons.YesNo,
                              MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If ret = DialogResult.Yes Then
            id = DataConvert.ReadInteger(Me.IdValue)
            ' The user, login time and target patient are the same for every duplicate, so they
            ' are set once before the loop.
            dbcJoinPatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcJoinPatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcJoinPatient.GetParameter("@pat_id").ValueObject = id
            If grdDubletten.GetRows.Length > 0 Then
                For Each row As GridEXRow In grdDubletten.GetRows
                    idTemp = 0
                    ' A PAT_ID cell that is empty or not convertible leaves idTemp at 0, and that
                    ' row is skipped.
                    Try
                        idTemp = CInt(row.Cells.Item("PAT_ID").Value)
                    Catch
                    End Try
                    If idTemp > 0 Then
                        dbcJoinPatient.GetParameter("@dublette_id").ValueObject = idTemp
                        dbcJoinPatient.Execute()
                        ' An error is only reported. Merge still runs for that duplicate and the
                        ' loop goes on.
                        If dbcJoinPatient.HasErrors Then
                            MessageBox.Show(Config.Config.Patient.Full1 + " " + CStr(id) + " konnte nicht als Dublette " + CStr(idTemp) + " bereinigt werden.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If

                        Merge(id, idTemp)
                    End If
                Next
            End If
            ' Closes with OK after a confirmed join, whether or not individual merges reported
            ' errors.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Removes the first selected duplicate from dtsPatienten by looking up its PAT_ID. It then
    ''' redraws the grid.
    ''' </summary>
    Private Sub RemovePatienten(sender As Object, e As EventArgs) Handles btnEntfernen.Click
        Dim iPatId As Integer
        Dim rows As DataRow()
        Dim row As DataRow

        If grdDubletten.GetRows.Length > 0 AndAlso grdDubletten.SelectedItems.Count > 0 AndAlso Not grdDubletten.SelectedItems(0) Is Nothing Then
            iPatId = CInt(grdDubletten.SelectedItems(0).GetRow.Cells.Item("PAT_ID").Value)
            rows = dtsPatienten.DataTable.Select("PAT_ID = " + iPatId.ToString)
            row = rows(0)
            dtsPatienten.Rows.Remove(row)
        End If
        grdDubletten.Refresh()
    End Sub

    ''' <summary>
    ''' Runs only when AzureFlag is 1. If either SMS option is checked, it sends the number from
    ''' txtMobil, or from txtTelefon when Mobil is empty. If both are unchecked, it deletes the
    ''' patient's SMS Termin data instead.
    ''' </summary>
    Protected Overridable Async Function OnAfterUpdate() As Task
        Dim mob As String

        If Database.Database.AzureFlag = 1 Then
            If chkSmsEinzel.Checked OrElse chkSmsGruppe.Checked Then
                mob = txtMobil.Text
                If mob = "" Then
                    mob = txtTelefon.Text
                End If
                ' The checkbox states are compared with the values held in dtsPatient. For
                ' example, if PAT_SMSEINZEL is False and chkSmsEinzel is now checked, the full
                ' preference update runs. If both flags are unchanged, only the number is updated.
                If chkSmsEinzel.Checked <> dtsPatient.GetBoolean("PAT_SMSEINZEL") OrElse
                        chkSmsGruppe.Checked <> dtsPatient.GetBoolean("PAT_SMSGRUPPE") Then
                    Await DbSms.UpdatePatientAsync(CInt(Me.IdValue), mob, chkSmsEinzel.Checked, chkSmsGruppe.Checked)
                Else
                    Await DbSms.UpdateMobilAsync(CInt(Me.IdValue), mob)
                End If
            Else
                Await DbSms.DeletePatientTermineAsync(CInt(Me.IdValue))
            End If
        End If
    End Function

End Class
