' Event handlers and validation for a dialog that edits an employee record: personal and address
' data, working-time plan settings, leave entitlements and leave dates, and job groups with their
' qualifications. Name and salutation handlers compare each new value with a saved copy in the
' matching m_Save field, derive text only while the user has not overridden it, then update that
' copy. Plan-related handlers set the shared m_Reinit and m_Refill flags before rebuilding the
' plan. Leave handlers open sub-dialogs or run SQL, then call RefreshUrlaubsGrids, and after
' changes to leave dates they recalculate the remaining leave first.
Imports Priderex.Common.DataConvert
Imports Priderex.TelteVex.Database.Format

Partial Public Class MitarbeiterDialog
  Inherits Priderex.Control.DialogBase

  ''' <summary>
  ''' Runs three soft checks around the base validation. Each one asks Yes/No with "No" as the
  ''' default button, and any answer other than Yes fails validation. With showMessage False, each
  ''' soft check fails at once without asking. The birth-year check runs before MyBase.Validate. A
  ''' value of Date.MinValue counts as "no date", so only a date set in the current year triggers
  ''' the question.
  ''' </summary>
  Public Overrides Function Validate(Optional showMessage As Boolean = True) As Boolean
    If calGeburtsdatum.Value > Date.MinValue AndAlso calGeburtsdatum.Value.Year = Today.Year Then
      If showMessage Then
        If MessageBox.Show("Sie haben " & Today.Year.ToString & " als Geburtsjahr eingeben. Wollen Sie das Geburtsjahr so übernehmen?", "Geburtsdatum", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
          calGeburtsdatum.Focus()
          Return False
        End If
      Else
        Return False
      End If
    End If
    If Not MyBase.Validate(showMessage) Then
      Return False
    End If
    ' The test is an exact text match: only the literal "00:00" counts as no working time entered,
    ' so other spellings of zero pass.
    If txtStunden.Text = "00:00" Then
      If showMessage Then
        If MessageBox.Show("Sie haben noch keine Arbeitszeiten für den Mitarbeiter eingegeben. Wollen Sie den Mitarbeiter dennoch speichern?", "Arbeitszeit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
          Control.ControlBase.ActivateTabPage(txtStunden)
          Return False
        End If
      Else
        Return False
      End If
    End If
    ' Passes when the largest CheckMember value across the job-group rows reads as True. Ticking a
    ' single group is enough for that.
    If Not ReadBoolean(dtsBerufsgruppe.GetMaxValue("CheckMember")) Then
      If showMessage Then
        If MessageBox.Show("Sie haben noch keine Berufsgruppe für den Mitarbeiter angegeben. Wollen Sie den Mitarbeiter dennoch speichern?", "Berufsgruppe", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
          grdBerufsgruppe.Focus()
          Return False
        End If
      Else
        Return False
      End If
    End If
    Return True
  End Function

  ''' <summary>
  ''' Dispatches toolbar clicks by the button's image index rather than by the button itself. Index
  ''' 3 opens the shift-change dialog. ProcessDialogChar also calls this handler for Alt+W.
  ''' </summary>
  Private Sub CommandButtonClickHandler(sender As Object, e As DotNetWidgets.DotNetToolbarItemClickEventArgs) Handles barCommand.ButtonClick
    Try
      Select Case CType(e.Button, DotNetWidgets.DotNetToolbarButtonItem).ImageIndex
        Case 3 ' Schichtwechsel
          ' The sub-dialog is placed on this dialog's centre and inherits its TopMost setting, so
          ' it is not hidden behind it. It receives the current record key as Mitarbeiter.
          Using dstDlg As New PlanSchichtwechselDialog With {
            .TopMost = Me.TopMost
          }
          dstDlg.Text = Me.Text & " (Schichtwechsel)"
          dstDlg.StartPosition = FormStartPosition.Manual
          dstDlg.Location = Me.GetCenter()
          dstDlg.Mitarbeiter = Me.IndexValue
          If dstDlg.ShowDialog() = DialogResult.OK Then
            ' m_Reinit is set only for the duration of InitPlan and is cleared straight after, so
            ' it does not stay set for later plan loads.
            m_Reinit = True
            InitPlan()
            m_Reinit = False
          End If
          End Using
      End Select
    Catch ex As InvalidCastException

    End Try
  End Sub

  ''' <summary>
  ''' numTakt is toggled on every change, including during initialisation. The plan is only rebuilt
  ''' once m_Initialized is set and the state really differs from m_Save5in2.
  ''' </summary>
  Private Sub chk5In2ChangedHandler(sender As Object, e As EventArgs) Handles chk5in2.CheckedChanged
    numTakt.Enabled = Not chk5in2.Checked
    If m_Initialized AndAlso chk5in2.Checked <> m_Save5in2 Then
      m_Reinit = True
      m_Refill = True
      If grdPlan.HasChanges() Then
        If MessageBox.Show("Durch die Änderung des Taktes gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & "Wollen Sie den Takt dennoch ändern?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
          ' Restoring the old state raises CheckedChanged again. The restored value equals
          ' m_Save5in2, so that second call only re-sets numTakt.Enabled and returns.
          chk5in2.Checked = m_Save5in2
          Return
        End If
      End If
      m_Save5in2 = chk5in2.Checked
      LoadPlan(True)
    End If
  End Sub

  ''' <summary>
  ''' m_SaveKurzname is not updated here, so every further edit that still differs from it sets
  ''' m_Refill and calls SetText again.
  ''' </summary>
  Private Sub KurzChangedHandler(sender As Object, e As EventArgs) Handles txtKurzname.TextChanged
    If txtKurzname.Text <> m_SaveKurzname Then
      m_Refill = True
      SetText()
    End If
  End Sub

  ''' <summary>
  ''' Also bound to first-name and birth-date changes, but it only acts when the surname differs
  ''' from m_SaveNachname.
  ''' </summary>
  Private Sub NachnameChangedHandler(sender As Object, e As EventArgs) Handles txtNachname.TextChanged, txtVorname.TextChanged, calGeburtsdatum.ValueChanged
    If txtNachname.Text <> m_SaveNachname Then
      m_Refill = True
      SetText()
      ' The address name is regenerated only if it is empty or still equals the text generated
      ' from the saved values. Text the user typed by hand is kept. m_SaveNachname is updated last
      ' because both comparisons need the old surname.
      If txtName.Text = "" OrElse txtName.Text = Adressname(m_SaveNachname, m_SaveVorname, m_SaveTitel, m_SaveNamenszusatz) Then
        txtName.Text = Adressname(txtNachname.Text, m_SaveVorname, m_SaveTitel, m_SaveNamenszusatz)
      End If
      If txtAnredeLang.Text = "" OrElse txtAnredeLang.Text = AnredeLang(m_SaveNachname, m_SaveTitel, m_SaveAnredeKurz, m_SaveGeschlecht) Then
        txtAnredeLang.Text = AnredeLang(txtNachname.Text, m_SaveTitel, m_SaveAnredeKurz, m_SaveGeschlecht)
      End If
      m_SaveNachname = txtNachname.Text
    End If
  End Sub

  ''' <summary>
  ''' Same pattern as the surname handler, for the long salutation. The old text is rebuilt from the
  ''' saved short salutation and gender, and the new text from the current combo values.
  ''' </summary>
  Private Sub AnredeKurzChangedHandler(sender As Object, e As EventArgs) Handles cboAnredeKurz.ValueChanged
    If cboAnredeKurz.Text <> m_SaveAnredeKurz Then
      If txtAnredeLang.Text = "" OrElse txtAnredeLang.Text = AnredeLang(m_SaveNachname, m_SaveTitel, m_SaveAnredeKurz, m_SaveGeschlecht) Then
        txtAnredeLang.Text = AnredeLang(m_SaveNachname, m_SaveTitel, cboAnredeKurz.Text, cboGeschlecht.Value.ToString())
      End If
      m_SaveAnredeKurz = cboAnredeKurz.Text
    End If
  End Sub

  ''' <summary>
  ''' The short salutation is replaced with the default for the new gender only if it is empty or
  ''' still equals the default for the previous gender. For example, a hand-typed salutation
  ''' survives a gender change.
  ''' </summary>
  Private Sub GeschlechtChangedHandler(sender As Object, e As EventArgs) Handles cboGeschlecht.ValueChanged
    If cboGeschlecht.Value.ToString() <> m_SaveGeschlecht Then
      Dim anrede As String = cboAnredeKurz.Text
      If cboAnredeKurz.Text = "" OrElse cboAnredeKurz.Text = AnredeKurz(m_SaveGeschlecht, Date.MinValue) Then
        anrede = AnredeKurz(cboGeschlecht.Value.ToString(), Date.MinValue)
      End If
      ' Switching from "D" to no gender fills an empty long salutation. Switching from no gender
      ' to "D" clears it, but only if it still holds the exact text "Sehr geehrte Damen und
      ' Herren".
      If cboGeschlecht.Value.ToString() = "" AndAlso m_SaveGeschlecht = "D" Then
        If txtAnredeLang.Text = "" Then
          txtAnredeLang.Text = AnredeLang(m_SaveNachname, m_SaveTitel, anrede, "")
        End If
      ElseIf cboGeschlecht.Value.ToString() = "D" AndAlso m_SaveGeschlecht = "" AndAlso txtAnredeLang.Text = "Sehr geehrte Damen und Herren" Then
        txtAnredeLang.Text = ""
      End If
      cboAnredeKurz.Text = anrede
      m_SaveGeschlecht = cboGeschlecht.Value.ToString()
    End If
  End Sub

  ''' <summary>
  ''' Looks up the town for the country and postal code when the postal-code field is left. The town
  ''' is overwritten only when the lookup returns a non-empty string, so an unknown code keeps the
  ''' typed town. PlzChangedHandler repeats this on value changes.
  ''' </summary>
  Private Sub PlzLeaveHandler(sender As Object, e As EventArgs) Handles cboPlz.Leave
    plzMitarbeiter.Land = txtLand.Text
    plzMitarbeiter.Plz = cboPlz.Text
    Dim Ort As String = plzMitarbeiter.Read()
    If Ort > "" Then
      txtOrt.Text = Ort
    End If
  End Sub

  ''' <summary>
  ''' After the entitlement dialog confirms, remaining leave is recalculated for this employee
  ''' before the grids are refreshed, so they show the recalculated value.
  ''' </summary>
  Private Sub menUrlaubsdatenNew_Click(sender As Object, e As EventArgs) Handles menUrlaubsdatenNew.Click
    Dim dstId As Integer
    dstId = ReadInteger(IndexValue)
    Dim dstDlg As UrlaubsdatenDialog
    ' Dialog
    dstDlg = New UrlaubsdatenDialog()
    dstDlg.TopMost = Me.TopMost
    dstDlg.Id = dstId
    dstDlg.InsertMode = True
    If dstDlg.ShowDialog() = DialogResult.OK Then
      ' Resturlaub neu berechnen
      Dim dstUrl As New Database.DbUrlaub
      dstUrl.Id = dstId
      dstUrl.RecalcResturlaub()
      ' Datenbank Zugriff
      RefreshUrlaubsGrids()
    End If
  End Sub

  Private Sub menUrlaubsdatenEdit_Click(sender As Object, e As EventArgs) Handles menUrlaubsdatenEdit.Click
    Dim dstDlg As UrlaubsdatenDialog
    ' Does nothing when no entitlement row is selected.
    If Not grdUrlaubsdaten.SelectedIndex Is Nothing Then
      ' Dialog
      dstDlg = New UrlaubsdatenDialog()
      dstDlg.TopMost = Me.TopMost
      dstDlg.Id = ReadInteger(IndexValue)
      dstDlg.IdValue = grdUrlaubsdaten.SelectedIndex
      dstDlg.InsertMode = False
      If dstDlg.ShowDialog() = DialogResult.OK Then
        ' Datenbank Zugriff
        RefreshUrlaubsGrids()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Reads the year of the selected entitlement only to word the confirmation. If the query returns
  ''' no row, no question is asked and nothing is deleted. The delete uses the same selected key as
  ''' the lookup.
  ''' </summary>
  Private Sub menUrlaubsdatenDel_Click(sender As Object, e As EventArgs) Handles menUrlaubsdatenDel.Click
    ' Nachfragen
    Dim dstTbl As New Priderex.Common.DbDataSet
    dbcUrlaubsdaten.CommandText = "select MUR_JAHR from ST_MITARBEITER_URLAUB where MUR_ID = " & CStr(ReadInteger(grdUrlaubsdaten.SelectedIndex))
    dbcUrlaubsdaten.Fill(dstTbl.DataSet)
    Dim Jahr As Integer
    If dstTbl.Rows.Count > 0 Then
      Jahr = ReadInteger(dstTbl.Rows(0).Item("MUR_JAHR"))
      If MessageBox.Show("Wollen Sie den Urlaubsanspruch für das Jahr " & CStr(Jahr) & " löschen?", "Urlaubsanspruch " & CStr(Jahr), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
        ' Datenbank Zugriff
        dbcUrlaubsdaten.CommandText = "delete from ST_MITARBEITER_URLAUB where MUR_ID = " & CStr(ReadInteger(grdUrlaubsdaten.SelectedIndex))
        dbcUrlaubsdaten.ExecuteNonQuery()
        RefreshUrlaubsGrids()
      End If
    End If
  End Sub

  Private Sub menUrlaubstermineNew_Click(sender As Object, e As EventArgs) Handles menUrlaubstermineNew.Click
    Dim dstDlg As UrlaubsterminDialog
    ' Dialog
    dstDlg = New UrlaubsterminDialog()
    dstDlg.TopMost = Me.TopMost
    ' The new-date dialog takes its key from IdValue, while the edit and delete handlers use
    ' IndexValue.
    dstDlg.IdValue = ReadInteger(Me.IdValue)
    dstDlg.InsertMode = True
    If dstDlg.ShowDialog() = DialogResult.OK Then
      ' Datenbank Zugriff
      RefreshUrlaubsGrids()
    End If
  End Sub

  Private Sub menUrlaubstermineEdit_Click(sender As Object, e As EventArgs) Handles menUrlaubstermineEdit.Click
    Dim dstDlg As UrlaubsterminDialog
    dstDlg = New UrlaubsterminDialog()
    dstDlg.TopMost = Me.TopMost
    dstDlg.IdValue = ReadInteger(IndexValue)
    Dim dstRow As Janus.Windows.GridEX.GridEXRow
    ' The edit dialog is pre-filled from the selected row's start date, date type and text.
    ' Without a selected row the dialog is created but never shown.
    dstRow = grdUrlaubstermine.GetRow()
    If Not dstRow Is Nothing Then
      dstDlg.Von = ReadDateTime(dstRow.Cells("URT_VON").Value)
      dstDlg.TerminId = ReadInteger(dstRow.Cells("URT_TER_ID").Value)
      dstDlg.Beschreibung = ReadString(dstRow.Cells("URT_TEXT").Value)
      dstDlg.InsertMode = False
      If dstDlg.ShowDialog() = DialogResult.OK Then
        ' Resturlaub neu berechnen
        Dim dstUrl As New Database.DbUrlaub
        dstUrl.Id = ReadInteger(IndexValue)
        dstUrl.RecalcResturlaub()
        ' Datenbank Zugriff
        RefreshUrlaubsGrids()
      End If
    End If
  End Sub

  Private Sub menUrlaubstermineDel_Click(sender As Object, e As EventArgs) Handles menUrlaubstermineDel.Click
    Dim dstRow As Janus.Windows.GridEX.GridEXRow
    dstRow = grdUrlaubstermine.GetRow()
    Dim dstUrl As Database.DbUrlaub
    Dim von As Date
    Dim bis As Date
    Dim terId As Integer
    Dim text As String
    If Not dstRow Is Nothing Then
      von = ReadDateTime(dstRow.Cells("URT_VON").Value)
      bis = ReadDateTime(dstRow.Cells("URT_BIS").Value)
      terId = ReadInteger(dstRow.Cells("URT_TER_ID").Value)
      text = "Wollen Sie den Urlaub vom " & von.ToShortDateString
      ' An end date of Date.MinValue counts as "none", so the question then names only the start
      ' date.
      If bis <> Date.MinValue Then
        text &= " bis " & bis.ToShortDateString
      End If
      text &= " löschen?"
      If MessageBox.Show(text, "Urlaub löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
        ' Urlaub löschen
        dstUrl = New Database.DbUrlaub()
        dstUrl.Id = ReadInteger(IndexValue)
        ' The dates are deleted first and the remaining leave is recalculated afterwards, so the
        ' recalculation already sees the deleted days.
        dstUrl.DeleteUrlaub(terId, von, bis)
        ' Resturlaub neu berechnen
        dstUrl.RecalcResturlaub()
        ' Datenbank Zugriff
        RefreshUrlaubsGrids()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Provides the form the room button opens, via the ByRef parameter, with Raumgruppe set to 0.
  ''' </summary>
  Private Sub btnRaum_GetForm(ByRef form As Control.FormBase) Handles btnRaum.GetForm
    form = New RaumGrid
    CType(form, RaumGrid).Raumgruppe = 0
  End Sub

  ''' <summary>
  ''' The leave buttons below forward to the matching context-menu handlers, so each button and its
  ''' menu item run the same code.
  ''' </summary>
  Private Sub btnUrlaubstermineNeu_Click(sender As Object, e As EventArgs) Handles btnUrlaubstermineNeu.Click
    menUrlaubstermineNew_Click(sender, e)
  End Sub

  Private Sub btnUrlaubstermineBearbeiten_Click(sender As Object, e As EventArgs) Handles btnUrlaubstermineBearbeiten.Click
    menUrlaubstermineEdit_Click(sender, e)
  End Sub

  Private Sub btnUrlaubstermineLoeschen_Click(sender As Object, e As EventArgs) Handles btnUrlaubstermineLoeschen.Click
    menUrlaubstermineDel_Click(sender, e)
  End Sub

  Private Sub btnUrlaubsdatenNeu_Click(sender As Object, e As EventArgs) Handles btnUrlaubsdatenNeu.Click
    menUrlaubsdatenNew_Click(sender, e)
  End Sub

  Private Sub btnUrlaubsdatenBearbeiten_Click(sender As Object, e As EventArgs) Handles btnUrlaubsdatenBearbeiten.Click
    menUrlaubsdatenEdit_Click(sender, e)
  End Sub

  Private Sub btnUrlaubsdatenLoeschen_Click(sender As Object, e As EventArgs) Handles btnUrlaubsdatenLoeschen.Click
    menUrlaubsdatenDel_Click(sender, e)
  End Sub

  ''' <summary>
  ''' Refills the leave-date grid for the year typed in the year combo. It fires both when the radio
  ''' button is checked and when it is unchecked. Any exception from reading the year or filling the
  ''' grid is caught here and not passed on.
  ''' </summary>
  Private Sub BuchungsJahrCheckedChanged(sender As Object, e As EventArgs) Handles radBuchungsjahr.CheckedChanged
    Try
      Dim text As String = cboUrlaubsJahr.Text
      Dim Jahr As Integer = 0
      Jahr = ReadInteger(text)
      FillUrlaubstermine(Jahr)
    Catch ex As Exception

    End Try
  End Sub

  Private Sub LandChangedHandler(sender As Object, e As EventArgs) Handles txtLand.Leave
    If txtLand.Text <> m_SaveLand Then
      Dim oldPlz As String = cboPlz.Text
      dbcPlz.GetParameter("@land").Value = txtLand.Text
      cboPlz.Fill()
      cboPlz.Text = oldPlz
      m_SaveLand = txtLand.Text
    End If
  End Sub

  Private Sub PlzChangedHandler(sender As Object, e As EventArgs) Handles cboPlz.ValueChanged
    plzMitarbeiter.Land = txtLand.Text
    plzMitarbeiter.Plz = cboPlz.Text
    Dim Ort As String
    Ort = plzMitarbeiter.Read()
    If Ort > "" Then
      txtOrt.Text = Ort
    End If
  End Sub

  ''' <summary>
  ''' Birth-date changes also reach NachnameChangedHandler, so both handlers run for one change.
  ''' </summary>
  Private Sub GeburtsdatumChangedHandler(sender As Object, e As EventArgs) Handles calGeburtsdatum.ValueChanged
    SetText()
  End Sub

  ''' <summary>
  ''' Same override-preserving pattern as the surname handler, applied to the name suffix in the
  ''' address name.
  ''' </summary>
  Private Sub NamenszusatzChangedHandler(sender As Object, e As EventArgs) Handles cboNamenszusatz.ValueChanged
    If cboNamenszusatz.Text <> m_SaveNamenszusatz Then
      If txtName.Text = "" OrElse txtName.Text = Adressname(m_SaveNachname, m_SaveVorname, m_SaveTitel, m_SaveNamenszusatz) Then
        txtName.Text = Adressname(m_SaveNachname, m_SaveVorname, m_SaveTitel, cboNamenszusatz.Text)
      End If
      m_SaveNamenszusatz = cboNamenszusatz.Text
    End If
  End Sub

  ''' <summary>
  ''' Handled on Leave rather than on value change, so the check runs once per edit. Resetting
  ''' calBeginn.Value on "No" does not raise Leave, so there is no re-entry.
  ''' </summary>
  Private Sub BeginnChangedHandler(sender As Object, e As EventArgs) Handles calBeginn.Leave
    If calBeginn.Value <> m_SaveBeginn Then
      m_Reinit = True
      m_Refill = True
      If grdPlan.HasChanges() Then
        If MessageBox.Show("Durch die Änderung des Beginns gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & "Wollen Sie den Beginn dennoch ändern?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
          calBeginn.Value = m_SaveBeginn
          Return
        End If
      End If
      m_SaveBeginn = calBeginn.Value
      LoadPlan(True)
    End If
  End Sub

  ''' <summary>
  ''' The four colour buttons share one pattern. The colour dialog opens just below the clicked
  ''' button. On OK the form is marked dirty, the button takes the colour, and the plan grid gets
  ''' the new colour and radio label for that status. m_Refill is then set.
  ''' </summary>
  Private Sub btnBereitschaft_Click(sender As Object, e As EventArgs) Handles btnBereitschaft.Click
    Dim dstDlg As New Control.ColorDialog
    dstDlg.TopMost = Me.TopMost
    dstDlg.SelectedColor = btnBereitschaft.BackColor
    dstDlg.StartPosition = FormStartPosition.Manual
    dstDlg.Location = grpSettings.PointToScreen(New Point(btnBereitschaft.Left, btnBereitschaft.Bottom))
    If dstDlg.ShowDialog() = DialogResult.OK Then
      Dirty = True
      btnBereitschaft.BackColor = dstDlg.SelectedColor
      grdPlan.SetValue(Database.MitarbeiterPlanStatus.BEREITSCHAFT, btnBereitschaft.BackColor, radBereitschaft.Text)
      m_Refill = True
    End If
  End Sub

  Private Sub btnPause_Click(sender As Object, e As EventArgs) Handles btnPause.Click
    Dim dstDlg As New Control.ColorDialog
    dstDlg.TopMost = Me.TopMost
    dstDlg.SelectedColor = btnPause.BackColor
    dstDlg.StartPosition = FormStartPosition.Manual
    dstDlg.Location = grpSettings.PointToScreen(New Point(btnPause.Left, btnPause.Bottom))
    If dstDlg.ShowDialog() = DialogResult.OK Then
      Dirty = True
      btnPause.BackColor = dstDlg.SelectedColor
      grdPlan.SetValue(Database.MitarbeiterPlanStatus.PAUSE, btnPause.BackColor, radPause.Text)
      m_Refill = True
    End If
  End Sub

  Private Sub btnArbeitszeit_Click(sender As Object, e As EventArgs) Handles btnArbeitszeit.Click
    Dim dstDlg As New Control.ColorDialog
    dstDlg.TopMost = Me.TopMost
    dstDlg.SelectedColor = btnArbeitszeit.BackColor
    dstDlg.StartPosition = FormStartPosition.Manual
    dstDlg.Location = grpSettings.PointToScreen(New Point(btnArbeitszeit.Left, btnArbeitszeit.Bottom))
    If dstDlg.ShowDialog() = DialogResult.OK Then
      Dirty = True
      btnArbeitszeit.BackColor = dstDlg.SelectedColor
      grdPlan.SetValue(Database.MitarbeiterPlanStatus.ARBEITSZEIT, btnArbeitszeit.BackColor, radArbeitszeit.Text)
      m_Refill = True
    End If
  End Sub

  Private Sub btnAbwesend_Click(sender As Object, e As EventArgs) Handles btnAbwesend.Click
    Dim dstDlg As New Control.ColorDialog
    dstDlg.TopMost = Me.TopMost
    dstDlg.SelectedColor = btnAbwesend.BackColor
    dstDlg.StartPosition = FormStartPosition.Manual
    dstDlg.Location = grpSettings.PointToScreen(New Point(btnAbwesend.Left, btnAbwesend.Bottom))
    If dstDlg.ShowDialog() = DialogResult.OK Then
      Dirty = True
      btnAbwesend.BackColor = dstDlg.SelectedColor
      grdPlan.SetValue(Database.MitarbeiterPlanStatus.ABWESEND, btnAbwesend.BackColor, radAbwesend.Text)
      m_Refill = True
    End If
  End Sub

  ''' <summary>
  ''' Unticking a job group also unticks every qualification whose QUA_BER_ID matches the group's
  ''' key, compared as strings. This keeps the rule that no qualification stays ticked without its
  ''' group. The qualification grid is refreshed because its rows were changed in the data set
  ''' directly.
  ''' </summary>
  Private Sub BerufsgruppeCellChangedHandler(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdBerufsgruppe.CellValueChanged
    If e.Column.Key = "CheckMember" Then
      Dim checked As Boolean = ReadBoolean(grdBerufsgruppe.GetValue("CheckMember"))
      ' Gruppe
      dtsBerufsgruppe.IndexValue = grdBerufsgruppe.GetValue("BER_ID")
      dtsBerufsgruppe.SetValue("CheckMember", checked)
      ' Qualifikationen
      If checked = False Then
        Dim dstRow As DataRow
        For Each dstRow In dtsQualifikation.Rows
          If dstRow("QUA_BER_ID").ToString = dtsBerufsgruppe.IndexValue.ToString Then
            dstRow("CheckMember") = False
          End If
        Next
        grdQualifikation.Refresh()
      End If
    End If
  End Sub

  ''' <summary>
  ''' The counterpart of the job-group rule: ticking a qualification also ticks its parent group.
  ''' Unticking a qualification leaves the group unchanged.
  ''' </summary>
  Private Sub QualifikationCellChangedHandler(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdQualifikation.CellValueChanged
    If e.Column.Key = "CheckMember" Then
      Dim checked As Boolean = ReadBoolean(grdQualifikation.GetValue("CheckMember"))
      dtsQualifikation.IndexValue = grdQualifikation.GetValue("QUA_ID")
      dtsQualifikation.SetValue("CheckMember", checked)
      If checked = True Then
        dtsBerufsgruppe.IndexValue = grdQualifikation.GetValue("QUA_BER_ID")
        dtsBerufsgruppe.SetValue("CheckMember", True)
        grdBerufsgruppe.Refresh()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Sets the status painted into the plan grid. It runs on both check and uncheck, so the value
  ''' also depends on the order in which the radio events fire.
  ''' </summary>
  Private Sub radAbwesend_CheckedChanged(sender As Object, e As EventArgs) Handles radAbwesend.CheckedChanged
    grdPlan.NewValue = Database.MitarbeiterPlanStatus.ABWESEND
  End Sub

  Private Sub radArbeitszeit_CheckedChanged(sender As Object, e As EventArgs) Handles radArbeitszeit.CheckedChanged
    grdPlan.NewValue = Database.MitarbeiterPlanStatus.ARBEITSZEIT
  End Sub

  ''' <summary>
  ''' Alt+W triggers a shift change only when Alt is the sole modifier, the setting allows it, and
  ''' the button is enabled. The handler acts only if btnSchichtwechsel carries image index 3. Other
  ''' keys and failed conditions go to the base class.
  ''' </summary>
  Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
    If ModifierKeys = Keys.Alt Then
      Select Case charCode
        Case "w"c
          If Not (setSchichtwechsel.GetBoolean() AndAlso btnSchichtwechsel.Enabled) Then Exit Select
          Dim e As New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnSchichtwechsel)
          CommandButtonClickHandler(Me, e)
          Return True
      End Select
    End If
    Return MyBase.ProcessDialogChar(charCode)
  End Function

  ''' <summary>
  ''' Any plan edit recalculates the plan time and makes the timestamp field enabled and mandatory,
  ''' so the change has to be dated before saving.
  ''' </summary>
  Private Sub PlanChangedHandler() Handles grdPlan.ValuesChanged
    SetPlanZeit()
    calTimestamp.Enabled = True
    calTimestamp.Required = True
  End Sub
End Class
