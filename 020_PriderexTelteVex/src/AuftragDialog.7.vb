' Event handlers for the order dialog's service grid and appointment grid. The prior-count field
' spreads its value over service-group rows. The add, remove and move buttons and menu items call
' worker methods. Grid cell editing is blocked or restyled depending on the dialog's mode.
' Appointment rows are styled by status and deletion, and the patient, appointment and series
' dialogs are opened from here, with the appointment list reloaded after changes. The handlers
' rely on shared form state such as m_SaveBisher, m_Blanko, m_CanEdit and InsertMode.
Imports Priderex.Common
Imports Priderex.Control
Imports Janus.Windows.GridEX

Partial Public Class AuftragDialog
    Inherits DialogBase

    ''' <summary>
    ''' Recomputes each group row's count from the stored group definition, not from its current
    ''' count, so lowering the value restores counts. The entered number is used up in row order:
    ''' with a value of 5 and group counts 3 and 4, the first row becomes 0 (5-3 leaves 2) and the
    ''' second becomes 4-2 = 2.
    ''' </summary>
    Private Sub BisherChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles numBisher.ValueChanged
        ' Comparing with the remembered value skips the per-row database lookups when the value
        ' has not actually changed.
        If numBisher.Value <> m_SaveBisher Then
            If Not dtsAuftragLeistung.Rows Is Nothing Then
                Dim toAdd As Integer = numBisher.Value
                For Each aRow As DataRow In dtsAuftragLeistung.Rows
                    Dim lgr_id As Integer = DataConvert.ReadInteger(aRow("ALE_LGR_ID"))
                    ' Rows with no group id keep their count untouched.
                    If lgr_id > 0 Then
                        Dim ale_folge As Integer = DataConvert.ReadInteger(aRow("ALE_FOLGE"))
                        Dim ale_lei_id As Integer = DataConvert.ReadInteger(aRow("ALE_REF_ID"))
                        ' One scalar query per group row, keyed by group id, service id and
                        ' sequence number.
                        Dim lgl_anzahl As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT LGL_ANZAHL FROM ST_LEISTUNGSGRUPPE_LEISTUNG WHERE LGL_LGR_ID = " & lgr_id.ToString & " AND LGL_LEI_ID = " & ale_lei_id.ToString & " AND LGL_FOLGE = " & ale_folge.ToString, False))
                        ' If the group definition gives no positive count, the row is left as it
                        ' is.
                        If lgl_anzahl > 0 Then
                            If toAdd > 0 Then
                                ' A strictly greater count keeps a remainder; an equal count uses
                                ' up the whole row, setting it to 0 and toAdd to 0.
                                If lgl_anzahl > toAdd Then
                                    lgl_anzahl = lgl_anzahl - toAdd
                                    toAdd = 0
                                Else
                                    toAdd = toAdd - lgl_anzahl
                                    lgl_anzahl = 0
                                End If
                            End If
                            ' Once toAdd has reached 0, later rows get their full group count
                            ' back.
                            aRow("ALE_ANZAHL") = lgl_anzahl
                        End If
                    End If
                Next
                grdLeistung.Refresh()
            End If
            ' The value is remembered even when there are no rows, so the next change is compared
            ' against it.
            m_SaveBisher = numBisher.Value
        End If
    End Sub
    Private Sub AddLeistungHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddLeistung.Click, menAddLeistung.Click
        ' AndAlso means CopyAuftrag runs only after the quantity validates, and the service is
        ' added only when CopyAuftrag returns False.
        If numAnzahl.Validate(True) AndAlso Not CopyAuftrag() Then
            AddLeistung()
        End If
    End Sub
    Private Sub AddLeistungsgruppeHandler(ByVal sender As Object, ByVal e As EventArgs) Handles menAddLeistungsgruppe.Click, btnAddLeistungsgruppe.Click
        If numAnzahl.Validate(True) AndAlso Not CopyAuftrag() Then
            AddLeistungsgruppe()
        End If
    End Sub
    Private Sub ExpandLeistungsgruppeHandler(ByVal sender As Object, ByVal e As EventArgs) Handles menExpandLeistungsgruppe.Click
        ExpandLeistungsgruppe()
    End Sub
    Private Sub RemoveLeistungHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click, menRemove.Click
        RemoveLeistung()
    End Sub
    Private Sub MoveUpLeistungHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnUp.Click
        ' -1 moves the selected row up; MoveDownLeistungHandler passes +1 to move it down.
        MoveLeistung(-1)
    End Sub
    Private Sub MoveDownLeistungHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnDown.Click
        MoveLeistung(1)
    End Sub

    Private Sub GridEditingCellHandler(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles grdLeistung.EditingCell
        ' Editing is cancelled entirely in m_Blanko mode. Duration cells showing "variabel" are
        ' locked. Otherwise the focus cell switches to edit colours, which GridCellEditedHandler
        ' swaps back.
        If e.Column.EditType <> EditType.NoEdit Then
            If m_Blanko Then
                e.Cancel = True
            Else
                If e.Column.DataMember = "ALE_DAUER" AndAlso grdLeistung.GetValue(e.Column.Index).ToString = "variabel" Then
                    e.Cancel = True
                Else
                    grdLeistung.FocusCellFormatStyle.BackColor = SystemColors.HighlightText
                    grdLeistung.FocusCellFormatStyle.ForeColor = SystemColors.WindowText
                End If
            End If
        End If
    End Sub
    Private Sub GridCellValueChangedHandler(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdLeistung.CellValueChanged
        If e.Column.EditType <> EditType.NoEdit Then
            ' For this column the value is committed to the data source as soon as it changes,
            ' rather than waiting for the edit to end.
            If e.Column.DataMember = "ALE_VORRANGIG" Then grdLeistung.UpdateData()
        End If
    End Sub
    Private Sub GridCellEditedHandler(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdLeistung.CellEdited
        grdLeistung.FocusCellFormatStyle.BackColor = SystemColors.Highlight
        grdLeistung.FocusCellFormatStyle.ForeColor = SystemColors.HighlightText
        grdLeistung.UpdateData()
    End Sub
    Private Sub GridFormattingRowHandler(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdTermin.FormattingRow
        ' The status style comes from m_AppointmentStyles by status text. Rows whose TER_DELETED
        ' is 1 additionally get the deleted row style.
        If Not e.Row.DataRow Is Nothing Then
            Dim status As String = CType(e.Row.DataRow, DataRowView)("TER_STATUS").ToString
            Dim statusColor As Color = AppointmentStati.GetColor(status)
            e.Row.Cells("StatusDisplay").FormatStyle = CType(m_AppointmentStyles(status), GridEXFormatStyle)
            Dim deleted As Integer = DataConvert.ReadInteger(CType(e.Row.DataRow, DataRowView)("TER_DELETED"))
            If deleted = 1 Then
                e.Row.RowStyle = m_DeletedStyle
            End If
        End If
    End Sub
    Private Sub OpenPatientDialog(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenPatient.Click
        ' Any exception, for example from converting an empty patient value, is swallowed and no
        ' dialog appears.
        If CheckRights("P", True) Then
            Try
                If CInt(cboPatient.Value) > 0 Then
                    Dim frmPatient As New PatientDialog
                    frmPatient.TopMost = TopMost
                    frmPatient.StartPosition = FormStartPosition.Manual
                    frmPatient.Location = GetCenter()
                    ' With the mandant panel visible, the patient is opened by patient id plus the
                    ' mandant's MAN_IK; otherwise by id alone.
                    If panMandant.Visible Then
                        frmPatient.IndexValue = New Object() {CInt(cboPatient.Value), cboMandant.GetValue("MAN_IK")}
                    Else
                        frmPatient.IdValue = CInt(cboPatient.Value)
                    End If
                    frmPatient.ShowDialog()
                End If
            Catch
            End Try
        End If
    End Sub
    Private Sub TerminChangeHandler(ByVal sender As Object, ByVal e As EventArgs) Handles grdTermin.DoubleClick, btnTerminChange.Click, menTerminChange.Click
        If Not grdTermin.SelectedIndex Is Nothing AndAlso CheckTerminRights(grdTermin.SelectedIndex, True) Then
            Using dialog As New TerminDialog
            dialog.TopMost = TopMost
            dialog.StartPosition = FormStartPosition.Manual
            dialog.Location = GetCenter()
            dialog.IndexValue = grdTermin.SelectedIndex
            If dialog.ShowDialog = DialogResult.OK Then
                ' An appointment that belongs to a series also needs its series dialog confirmed.
                ' Cancelling that leaves the list unrefreshed.
                If dialog.Serie Is DBNull.Value OrElse ShowSerieDialog(dialog.Serie) Then
                    FillTermine()
                    ' FillTermine reloads the grid, so the edited appointment is selected again
                    ' afterwards.
                    grdTermin.SelectedIndex = dialog.IndexValue
                End If
            End If
            End Using
        End If
    End Sub
    Private Function ShowSerieDialog(ByVal serie As Object) As Boolean
        Using serieDialog As New SerieDialog
            serieDialog.IndexValue = serie
            Return serieDialog.ShowDialog = DialogResult.OK
        End Using
    End Function
    Private Sub TerminDeleteHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnTerminDelete.Click, menTerminDelete.Click
        If Not grdTermin.SelectedIndex Is Nothing AndAlso CheckTerminRights(grdTermin.SelectedIndex, True) Then
            Dim blnGroup As Boolean
            Dim done As Boolean = False
            ' Several selected rows need one confirmation. The loop stops at the first failed
            ' deletion, and the list is refreshed only if at least one deletion succeeded.
            If grdTermin.SelectedItems.Count > 1 Then
                If MessageBox.Show("Wollen Sie die ausgewählten Termine löschen bzw. " & Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " aus den Gruppenterminen entfernen?", "Termine löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    For i As Integer = 0 To grdTermin.SelectedItems.Count - 1
                        Dim item As Janus.Windows.GridEX.GridEXSelectedItem = grdTermin.SelectedItems(i)
                        ' Non-record rows, such as group rows, are skipped.
                        If item.RowType = RowType.Record Then
                            Dim id As Object = CType(item.GetRow.DataRow, DataRowView)("TER_ID")
                            ' A TER_TYP of 4 is passed to DeleteTermin as a group appointment.
                            blnGroup = DataConvert.ReadInteger(CType(item.GetRow.DataRow, DataRowView)("TER_TYP")) = 4
                            If Not DeleteTermin(False, blnGroup, id) Then Exit For
                            done = True
                        End If
                    Next
                Else
                    Exit Sub
                End If
            Else
                blnGroup = DataConvert.ReadInteger(grdTermin.GetValue("TER_TYP")) = 4
                ' When a single deletion fails, the method returns without refreshing.
                If Not DeleteTermin(True, blnGroup, grdTermin.SelectedIndex) Then Exit Sub
                done = True
            End If
            If done Then
                FillTermine()
            End If
        End If
    End Sub
    Private Sub grdLeistung_SelectionChanged(sender As Object, e As EventArgs) Handles grdLeistung.SelectionChanged
        ' Applies only when the user can neither edit nor insert. Then the count column is
        ' editable only for rows whose ALE_LGR_VARIABEL is True; null or False locks it.
        If Not m_CanEdit And Not InsertMode Then
            If grdLeistung.SelectedItems.Count > 0 Then
                Dim pos As Integer = CInt(grdLeistung.SelectedIndex)
                ' The pos - 1 conversion relies on SelectedIndex being one-based and on grid order
                ' matching the table's row order.
                Dim aRow As DataRow = dtsAuftragLeistung.Rows(pos - 1)
                If aRow("ALE_LGR_VARIABEL") Is DBNull.Value Then
                    grdLeistung.RootTable.Columns("ALE_ANZAHL").EditType = EditType.NoEdit
                Else
                    If CType(aRow("ALE_LGR_VARIABEL"), Boolean) Then
                        grdLeistung.RootTable.Columns("ALE_ANZAHL").EditType = EditType.IntegerUpDown
                    Else
                        grdLeistung.RootTable.Columns("ALE_ANZAHL").EditType = EditType.NoEdit
                    End If
                End If
            End If
        End If
    End Sub
End Class
