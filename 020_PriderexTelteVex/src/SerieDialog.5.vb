' A dialog for editing a recurring appointment series: it loads an existing series into its
' controls, lets the user edit patients, meeting participants, resources and free text, and writes
' the changes back. OnLoad fills dtsSerie through dbcLoad when IdValue is set, branches on the
' series type to fill the type-specific lists, and keeps the loaded pattern, start and home-visit
' flag in m_Save* fields as a baseline. SerieSpeichern compares the current state against that
' baseline. It then either rebuilds all future appointments (delete, insert, and restore on
' failure), updates only the resources, or saves only the text. Validate demands at least one
' resource, and the handlers route button and menu clicks into these methods.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports System.Drawing
Imports Janus.Windows.GridEX
Imports System.Windows.Forms

Partial Public Class SerieDialog
    Inherits Priderex.Control.FormBase

#Region "Form deklarieren"
#End Region

#Region "Private Functions"
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' The rights check runs before any data is loaded; returning right after Close keeps the
        ' rest of the loading from running on a form that is already closing.
        If CheckRights("S", True) = False Then
            Me.Close()
            Return
        End If

        ' Both Nothing and DBNull count as no id, which takes the Else branch that shrinks the
        ' form for a new series.
        If IdValue IsNot Nothing AndAlso IdValue IsNot DBNull.Value Then
            Dim dtsCurrent As DataRow

            ' Clearing before Fill keeps rows from an earlier load from mixing with the new
            ' result.
            dtsSerie.Clear()
            dbcLoad.GetParameter("@id").ValueObject = IdValue
            dbcLoad.Fill(dtsSerie.DataSet)

            If dbcLoad.HasErrors = False Then
                If dtsSerie.Rows.Count > 0 Then
                    ' Each loaded row gets SER_BETREFF replaced by the TER_TEXT of its earliest
                    ' appointment (top 1 ordered by TER_BEGINN for that SER_ID); only the
                    ' in-memory row changes here.
                    For Each dtsCurrent In dtsSerie.DataTable.Rows
                        Dim strText As String = DataConvert.ReadString(DbCommand.ExecuteScalar("select top 1 TER_TEXT from ST_TERMIN where TER_SER_ID = " & DataConvert.Write(dtsCurrent("SER_ID")) & " order by TER_BEGINN", True))
                        dtsCurrent("SER_BETREFF") = strText
                    Next
                End If
            End If

            ' Typ must be set before the Select below, which branches on it.
            Typ = dtsSerie.GetInteger("SER_TYP")
            cboMitarbeiter.Value = dtsSerie.GetInteger("SER_MIT_ID")
            cboRaum.Value = dtsSerie.GetInteger("SER_RAU_ID")
            cboGeraet.Value = dtsSerie.GetInteger("SER_GER_ID")
            Me.Farbe = dtsSerie.GetInteger("SER_LEI_FARBE")
            Me.txtSerie.Text = dtsSerie.GetString("SER_TEXT")
            ' The loaded home-visit flag becomes the baseline that SerieSpeichern and
            ' HausbesuchChangedHandler compare HausbesuchChecked against.
            m_SaveHausbesuch = dtsSerie.GetBoolean("SER_HAUSBESUCH")
            HausbesuchChecked = m_SaveHausbesuch

            m_Auftrag = dtsSerie.GetInteger("SER_AUF_ID")

            ' Besprechung loads participants, while Raum, Geraet and Mitarbeiter load nothing
            ' extra. Every other type loads services and switches to the resource tab; Gruppe also
            ' loads patients, and the remaining types put the patient name in the title.
            Select Case Typ
                Case TerminTyp.Besprechung
                    FillBesprechung()
                Case TerminTyp.Raum
                Case TerminTyp.Geraet
                Case TerminTyp.Mitarbeiter
                Case Else
                    If Typ = TerminTyp.Gruppe Then
                        FillPatienten()
                    Else
                        Dim strNachname As String = dtsSerie.GetString("SER_PAT_NACHNAME")
                        Dim strVorname As String = dtsSerie.GetString("SER_PAT_VORNAME")
                        Dim strGeb As String = dtsSerie.GetDateString("SER_PAT_GEBURTSDATUM")

                        ' The `> ""` test is true for any non-empty string. Nachname N, Vorname V
                        ' and birth date string D give "N, V (D)", and an empty Vorname leaves
                        ' just "N (D)".
                        If strVorname > "" Then strNachname &= ", " & strVorname
                        If strGeb > "" Then strNachname &= " (" & strGeb & ")"

                        Me.Text = "Terminserie für " & strNachname
                    End If

                    FillLeistungen()
                    tabBottom.SelectedTab = tabRessourcen
            End Select

            CheckButtons()
            ' SetValues loads the stored pattern into patSerie, records it in m_SaveValues and
            ' resets m_HasChanges. Anything flagged during the loading above is therefore not
            ' counted as a user edit.
            SetValues(dtsSerie.GetString("SER_MUSTER"), Offset, Post)

            ' The start is taken after the pattern has been applied, so BeginnChangedHandler
            ' measures later shifts from the loaded start.
            m_SaveBeginn = Me.Beginn

            Me.StartEnabled = False

            ' A SER_ABGESETZT other than MinValue marks the series as ended. The dialog then turns
            ' read-only by disabling the editors, removing the grid context menus and disabling
            ' OK, delete and force.
            Dim dteEndDate As DateTime = dtsSerie.GetDateTime("SER_ABGESETZT")
            If dteEndDate <> DateTime.MinValue Then
                MessageBox.Show("Die Serie ist zum " & dteEndDate.ToShortDateString & " beendet worden und kann daher nicht bearbeitet werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                patSerie.Enabled = False
                panRessourcenRight.Enabled = False
                grdPatient.ContextMenu = Nothing
                btnAddAuftrag.Enabled = False
                btnAddPatient.Enabled = False
                btnRemovePatient.Enabled = False
                grdBesprechung.ContextMenu = Nothing
                btnAddTeilnehmer.Enabled = False
                btnAddTeilnehmerAlle.Enabled = False
                btnRemoveTeilnehmer.Enabled = False
                btnOK.Enabled = False
                btnDelete.Enabled = False
                btnForce.Enabled = False

                Me.Text = "Terminserie beendet zum " & dteEndDate.ToShortDateString

            Else
                ' For a running series with DauerTyp 2, the user is offered to complete it when
                ' some, but not all, appointments are missing (0 < missing < total). For example,
                ' 3 missing of 10 asks, while 0 or 10 missing does not.
                Dim objSerie As New DbSerie

                objSerie.Id = DataConvert.ReadInteger(IdValue)

                If objSerie.HasData AndAlso objSerie.DauerTyp = 2 AndAlso
                        objSerie.AnzahlFehlendeTermine < objSerie.AnzahlTermine AndAlso objSerie.AnzahlFehlendeTermine > 0 AndAlso
                        MessageBox.Show(objSerie.Message, "Serie vervollständigen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    Dim frmSerieInfo As New SerieInfoDialog

                    frmSerieInfo.TopMost = Me.TopMost
                    frmSerieInfo.SerienDaten = objSerie.Complete
                    frmSerieInfo.ShowDialog()
                    Return
                End If

            End If
        Else
            ' A new series has no bookings to show, so the bottom panel, minimum height and form
            ' height shrink by 100 and only the text tab is left.
            Me.panBottom.Height -= 100
            Me.MinimumSize = New System.Drawing.Size(Me.MinimumSize.Width, Me.MinimumSize.Height - 100)
            Me.Height -= 100
            Me.tabBottom.TabPages.Clear()
            Me.tabBottom.TabPages.Add(Me.tabText)
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected patient from dtsGruppePatient only when the grid has rows, a selection
    ''' and a non-null GRP_PAT_ID. Rebinding DataSource refreshes the grid, and m_HasChanges makes
    ''' SerieSpeichern treat the removal as a definition change.
    ''' </summary>
    Private Sub RemovePatient()
        If grdPatient.RowCount > 0 Then
            Dim objIndex As Object = grdPatient.SelectedIndex

            If objIndex IsNot Nothing AndAlso grdPatient.GetValue("GRP_PAT_ID") IsNot DBNull.Value Then
                dtsGruppePatient.RemoveValue("GRP_PAT_ID", objIndex)
                grdPatient.DataSource = dtsGruppePatient.DataSet
                grdPatient.SelectFirst()
                m_HasChanges = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as RemovePatient, for meeting participants keyed by SER_ID in dtsBesprechung.
    ''' </summary>
    Private Sub RemoveTeilnehmer()
        If grdBesprechung.RowCount > 0 Then
            Dim objIndex As Object = grdBesprechung.SelectedIndex

            If objIndex IsNot Nothing AndAlso grdBesprechung.GetValue("SER_ID") IsNot DBNull.Value Then
                dtsBesprechung.RemoveValue("SER_ID", objIndex)
                grdBesprechung.DataSource = dtsBesprechung.DataSet
                grdBesprechung.SelectFirst()
                m_HasChanges = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs dbcRestore for the series with the current user name and login time. It returns True
    ''' only when the command reported no errors, and SerieSpeichern uses it to bring back the
    ''' series after a failed InsertSerie.
    ''' </summary>
    Private Function RestoreSerie() As Boolean
        dbcRestore.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcRestore.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcRestore.GetParameter("@id").ValueObject = IdValue
        dbcRestore.Execute()

        Return dbcRestore.HasErrors = False
    End Function

    ''' <summary>
    ''' Layout XML is stored under the form's Name, so each form type keeps its own layout.
    ''' </summary>
    Protected Overrides Sub SaveLayout(xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Besides loading the pattern, this makes values the new baseline that SerieSpeichern compares
    ''' GetValues() against, and clears the change flag.
    ''' </summary>
    Public Sub SetValues(values As String, Optional offset As Integer = 0, Optional post As Integer = 0)
        patSerie.SetValues(values, offset, post)
        btnDelete.Enabled = True
        m_SaveValues = values
        m_HasChanges = False
    End Sub
#End Region

    ''' <summary>
    ''' Reads the result of dbcInsertSerie, where table "Table" holds begin times that could not be
    ''' booked. It returns True only when the insert had errors, there are such rows, and the user
    ''' chooses to save anyway; every other path returns False.
    ''' </summary>
    Private Function ShowSerieResult(dtsResult As Common.DbDataSet) As Boolean
        If dtsResult.DataSet.Tables.Contains("Table") Then
            Dim strMessage As String = ""

            If dbcInsertSerie.HasErrors Then
                strMessage = dbcInsertSerie.GetLastError.Text & vbCrLf & vbCrLf & "Die folgenden Zeitpunkte konnten nicht gebucht werden"
            Else
                strMessage = "Die Serie wurde erfolgreich angelegt." & vbCrLf & vbCrLf & "Die folgenden Zeitpunkte wurden nicht gebucht"
            End If

            Dim tblResult As DataTable = dtsResult.DataSet.Tables("Table")

            ' At most 10 times are listed; with 14 unbooked rows, the loop stops after the 10th
            ' line. A "Table" with no rows shows no message at all.
            If tblResult.Rows.Count > 0 Then
                strMessage &= ", da eine Ressource nicht zur Verfügung steht: " & vbCrLf & vbCrLf
                Dim intCount As Integer = 0

                For Each dtrCurrent As DataRow In tblResult.Rows
                    Dim dteBeginn As DateTime = DataConvert.ReadDateTime(dtrCurrent("BEGINN"))

                    strMessage &= dteBeginn.ToString("dd.MM.yyyy HH:mm") & vbCrLf

                    intCount += 1

                    If intCount >= 10 Then
                        Exit For
                    End If
                Next

                If dbcInsertSerie.HasErrors Then
                    strMessage &= vbCrLf & "Wollen Sie die Serie dennoch speichen?"
                    Return MessageBox.Show(strMessage, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes
                Else
                    MessageBox.Show(strMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        ElseIf dbcInsertSerie.HasErrors Then
            dbcInsertSerie.ShowError(True)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Writes only the free text, stamped with user name and login time; for a new series (no
    ''' IdValue) it does nothing.
    ''' </summary>
    Private Sub SaveText()
        If IdValue IsNot Nothing Then
            dbcUpdateSerieText.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcUpdateSerieText.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcUpdateSerieText.GetParameter("@id").ValueObject = IdValue
            dbcUpdateSerieText.GetParameter("@text").ValueObject = txtSerie.Text
            dbcUpdateSerieText.ExecuteNonQuery()
        End If
    End Sub

    Private Sub SaveRessource(serMitId As Integer, serRauId As Integer, serGerId As Integer)
        If IdValue IsNot Nothing Then
            ' The cut-off is tomorrow at Beginn's time of day. For example, with a start time of
            ' 09:30 the parameter is tomorrow 09:30, the same tomorrow cut-off SerieSpeichern uses
            ' when rebuilding.
            Dim dteTomorrow As DateTime = Today.AddDays(1)
            Dim dteStart As DateTime = dteTomorrow.Add(Beginn.TimeOfDay)

            dbcUpdateSerieRessource.GetParameter("@serId").ValueObject = IdValue
            dbcUpdateSerieRessource.GetParameter("@beginn").ValueObject = dteStart
            dbcUpdateSerieRessource.GetParameter("@serMitId").ValueObject = serMitId
            dbcUpdateSerieRessource.GetParameter("@serRauId").ValueObject = serRauId
            dbcUpdateSerieRessource.GetParameter("@serGerId").ValueObject = serGerId
            dbcUpdateSerieRessource.ExecuteNonQuery()
        End If
    End Sub

    Private Sub SerieSpeichern(force As Boolean)
        ' Nothing is saved and the dialog stays open when validation fails.
        If Validate(True) Then
            ' Change detection runs only when IndexValue converts to a positive number; otherwise
            ' the flow goes straight to the text save and closes with OK.
            If CInt(IndexValue) > 0 Then
                ' A definition change means a flagged edit, a pattern that differs from
                ' m_SaveValues, a changed home-visit flag, or force; without any of these, only
                ' resources are compared.
                If HasChanges OrElse GetValues() <> m_SaveValues OrElse HausbesuchChecked <> m_SaveHausbesuch OrElse force Then
                    m_HasChanges = False

                    ' A change to the duration alone is handed to DurationChange instead of
                    ' rebuilding. If that returns False, the dialog stays open; otherwise it
                    ' closes with OK.
                    If CheckDurationOnlyChange() AndAlso force = False Then
                        If DurationChange() = False Then Return

                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                        Return
                    End If

                    Dim strMessage As String = ""

                    If force Then
                        strMessage = "Wollen Sie die Termine der Serie neu berechnen? " & vbCrLf & "Achtung: Es werden alle zukünftigen Termine dieser Serie entfernt und neu erstellt."
                    Else
                        strMessage = "Sie haben die Seriendefinition geändert. Wollen Sie die Serie aktualisieren? Achtung: Es werden alle zukünftigen Termine dieser Serie entfernt und nach der neuen Definition erstellt."
                    End If

                    ' Yes rebuilds the series. No skips the rebuild but still falls through to the
                    ' text save and closes with OK. Cancel returns and leaves the dialog open.
                    Select Case MessageBox.Show(strMessage, Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        Case DialogResult.Yes
                            ' With a fixed count, appointments booked before tomorrow are counted
                            ' against it. EndCount 20 with 5 past ones offers to shorten it to 15.
                            ' EndCount 20 with 20 or more past ones asks whether to book 20 new
                            ' ones, and No aborts.
                            If patSerie.EndCount > 0 Then
                                Dim intCount As Integer = DbSerie.GetPastAppointmentCount(IdValue, Today.AddDays(1))

                                If intCount > 0 Then
                                    If patSerie.EndCount - intCount > 0 Then
                                        If MessageBox.Show("Es sind bereits " & intCount & " Termine in der Vergangenheit gebucht. Wollen Sie die Serie um diese Anzahl verkürzen?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                            patSerie.EndCount -= intCount
                                        End If
                                    ElseIf MessageBox.Show("Es sind bereits " & intCount & " in der " & "Vergangenheit gebucht. Wollen sie " & patSerie.EndCount & " neue Termine buchen?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                        Return
                                    End If
                                End If
                            End If

                            ' Future appointments are removed from tomorrow on; if that fails, the
                            ' dialog stays open unchanged. The new start keeps Beginn's time of
                            ' day but moves to tomorrow, so no new appointment lands before the
                            ' deleted range.
                            If DeleteSerie(Today.AddDays(1)) Then
                                Dim dteSaveBeginn As DateTime

                                dteSaveBeginn = Today.AddDays(1)
                                dteSaveBeginn = dteSaveBeginn.Add(Me.Beginn.TimeOfDay)
                                Me.Beginn = dteSaveBeginn

                                m_HasChanges = True

                                ' If no appointments could be inserted, the deleted ones are
                                ' restored via RestoreSerie, and the dialog closes with Cancel
                                ' whether or not the restore worked.
                                If Not InsertSerie() Then
                                    MessageBox.Show("Es wurden keine Termine für die neue Seriendefinition angelegt, daher wird jetzt die ursprüngliche Serie wiederhergestellt.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

                                    If Not RestoreSerie() Then
                                        MessageBox.Show("Die Serie konnte nicht wiederhergestellt werden. Bitte legen Sie die Serie daher neu an.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If

                                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                                    Me.Close()
                                    Return
                                End If
                            Else
                                Return
                            End If

                        Case DialogResult.Cancel
                            Return
                    End Select
                Else
                    ' No definition change: the combo values are compared with the loaded row, and
                    ' only a difference in any of the three resources leads to a question;
                    ' answering No keeps the dialog open.
                    Dim intCurrentMit As Integer = DataConvert.ReadInteger(cboMitarbeiter.Value)
                    Dim intCurrentRau As Integer = DataConvert.ReadInteger(cboRaum.Value)
                    Dim intCurrentGer As Integer = DataConvert.ReadInteger(cboGeraet.Value)
                    Dim intSaveMit As Integer = dtsSerie.GetInteger("SER_MIT_ID")
                    Dim intSaveRau As Integer = dtsSerie.GetInteger("SER_RAU_ID")
                    Dim intSaveGer As Integer = dtsSerie.GetInteger("SER_GER_ID")

                    If intCurrentMit <> intSaveMit OrElse intCurrentRau <> intSaveRau OrElse intCurrentGer <> intSaveGer Then
                        If MessageBox.Show("Sie haben Ressourcen für die Serie verändert." & vbCrLf & "Wollen Sie diese Änderung für alle zukünftigen Termine der Serie vornehmen?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Return
                        End If

                        SaveRessource(intCurrentMit, intCurrentRau, intCurrentGer)
                    End If
                End If
            End If

            ' The text is saved on every path that gets here: after a rebuild, after No, after a
            ' resource update or when nothing changed.
            If m_TextChanged Then SaveText()

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' When any resource combo is required, all three Required flags are cleared for the base
    ''' validation, so it does not demand each one. Instead at least one must be chosen: with
    ''' Mitarbeiter required and only Raum chosen, validation passes. The flags are restored on both
    ''' return paths.
    ''' </summary>
    Public Overrides Function Validate(Optional showMessage As Boolean = True) As Boolean
        If cboMitarbeiter.Required = False AndAlso cboRaum.Required = False AndAlso cboGeraet.Required = False Then
            Return MyBase.Validate(showMessage)
        Else
            Dim blnMitarbeiter As Boolean = cboMitarbeiter.Required
            Dim blnRaum As Boolean = cboRaum.Required
            Dim blnGeraet As Boolean = cboGeraet.Required

            cboMitarbeiter.Required = False
            cboRaum.Required = False
            cboGeraet.Required = False

            If cboMitarbeiter.Value Is DBNull.Value AndAlso cboRaum.Value Is DBNull.Value AndAlso cboGeraet.Value Is DBNull.Value Then
                If showMessage Then
                    MessageBox.Show("Bitte wählen Sie mindestens eine Ressource aus.", "Ressourcen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cboMitarbeiter.Focus()
                End If
                cboMitarbeiter.Required = blnMitarbeiter
                cboRaum.Required = blnRaum
                cboGeraet.Required = blnGeraet

                Return False
            Else
                Dim result As Boolean = MyBase.Validate(showMessage)

                cboMitarbeiter.Required = blnMitarbeiter
                cboRaum.Required = blnRaum
                cboGeraet.Required = blnGeraet

                Return result
            End If
        End If
    End Function

#Region "Handler"
    Private Sub BeginnChangedHandler(value As DateTime) Handles patSerie.StartTimeChanged
        ' Every service start in dtsLeistung is shifted by the difference between the new and old
        ' series start. For example, moving from 08:00 to 09:15 adds 1:15 to each. Updating
        ' m_SaveBeginn afterwards makes the next change shift only by its own delta.
        If Me.Beginn <> m_SaveBeginn Then
            If dtsLeistung.Rows IsNot Nothing Then
                For Each dtrCurrent As DataRow In dtsLeistung.Rows
                    dtrCurrent("SER_BEGINN") = DataConvert.ReadDateTime(dtrCurrent("SER_BEGINN")).Add(Me.Beginn.Subtract(m_SaveBeginn))
                Next
            End If

            m_SaveBeginn = Me.Beginn
        End If
    End Sub

    ''' <summary>
    ''' Supplies the picker form for the button, preset with the dialog's Berufsgruppe and
    ''' Qualifikation as filters.
    ''' </summary>
    Private Sub GetMitarbeiterGridHandler(ByRef form As Control.FormBase) Handles btnMitarbeiter.GetForm
        form = New MitarbeiterGrid
        CType(form, MitarbeiterGrid).Berufsgruppe = Me.Berufsgruppe
        CType(form, MitarbeiterGrid).Qualifikation = Me.Qualifikation
    End Sub

    ''' <summary>
    ''' Supplies the room picker, filtered by the dialog's Raumgruppe.
    ''' </summary>
    Private Sub GetRaumGridHandler(ByRef form As Control.FormBase) Handles btnRaum.GetForm
        form = New RaumGrid
        CType(form, RaumGrid).Raumgruppe = Me.Raumgruppe
    End Sub

    ''' <summary>
    ''' Supplies the device picker, filtered by the dialog's Geraetegruppe.
    ''' </summary>
    Private Sub GetGeraetGridHandler(ByRef form As Control.FormBase) Handles btnGeraet.GetForm
        form = New GeraetGrid
        CType(form, GeraetGrid).Geraetegruppe = Me.Geraetegruppe
    End Sub

    Private Sub AddAuftragHandler(sender As Object, e As EventArgs) Handles btnAddAuftrag.Click, menAddAuftrag.Click
        AddAuftrag()
    End Sub

    Private Sub AddPatientHandler(sender As Object, e As EventArgs) Handles btnAddPatient.Click, menAddPatient.Click
        AddPatient()
    End Sub

    Private Sub RemovePatientHandler(sender As Object, e As EventArgs) Handles btnRemovePatient.Click, menRemovePatient.Click
        RemovePatient()
    End Sub

    ''' <summary>
    ''' Participant rows whose SER_STATUS is "GELOESCHT" get m_DeletedStyle; rows without a data row
    ''' are skipped.
    ''' </summary>
    Private Sub GridFormattingRowHandler(sender As Object, e As RowLoadEventArgs) Handles grdBesprechung.FormattingRow
        If e.Row.DataRow IsNot Nothing Then
            Dim strStatus As String = DataConvert.ReadString(CType(e.Row.DataRow, DataRowView)("SER_STATUS"))

            If strStatus = "GELOESCHT" Then e.Row.RowStyle = m_DeletedStyle
        End If
    End Sub

    Private Sub AddTeilnehmerHandler(sender As Object, e As EventArgs) Handles btnAddTeilnehmer.Click, menAddTeilnehmer.Click
        AddTeilnehmer()
    End Sub

    Private Sub AddTeilnehmerAlleHandler(sender As Object, e As EventArgs) Handles btnAddTeilnehmerAlle.Click, menAddTeilnehmerAlle.Click
        AddTeilnehmerAlle()
    End Sub

    Private Sub RemoveTeilnehmerHandler(sender As Object, e As EventArgs) Handles btnRemoveTeilnehmer.Click, menRemoveTeilnehmer.Click
        RemoveTeilnehmer()
    End Sub

    ''' <summary>
    ''' Forcing asks about rebuilding even when nothing changed, and bypasses the duration-only
    ''' shortcut.
    ''' </summary>
    Private Sub btnForce_Click(sender As System.Object, e As System.EventArgs) Handles btnForce.Click
        SerieSpeichern(True)
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        SerieSpeichern(False)
    End Sub

    ''' <summary>
    ''' Only a successful Delete closes the dialog, with Abort as the result, which sets it apart
    ''' from the OK and Cancel outcomes of saving.
    ''' </summary>
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        If Delete() Then
            btnDelete.Enabled = False
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
        End If
    End Sub

    Private Sub HausbesuchChangedHandler(value As Boolean) Handles patSerie.HausbesuchChanged
        ' CheckHausbesuch runs only on a real change, and the baseline is moved to the new value
        ' afterwards.
        If HausbesuchChecked <> m_SaveHausbesuch Then
            CheckHausbesuch()
            m_SaveHausbesuch = HausbesuchChecked
        End If
    End Sub

    ''' <summary>
    ''' The flag is set on any text change, including the assignment in OnLoad when it changes the
    ''' box, and makes SerieSpeichern call SaveText.
    ''' </summary>
    Private Sub txtSerie_TextChanged(sender As Object, e As EventArgs) Handles txtSerie.TextChanged
        m_TextChanged = True
    End Sub
#End Region
End Class
