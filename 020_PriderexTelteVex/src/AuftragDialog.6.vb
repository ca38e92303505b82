' Saves an order and its service rows to the database, can copy the saved order into an external
' inbox as two XML strings, and keeps the dialog's controls consistent while the user edits.
' Update rewrites the service rows through SaveLeistungen first and runs the main update command
' only if that succeeded. Most change handlers compare the control value with a saved copy
' (m_SaveMandant, m_SavePatient, m_SaveTarif, m_SaveAnzahl, m_SaveHausbesuch), so they act once
' per real change and must refresh that copy afterwards. A repeated condition gates numbering,
' field locking, the required tariff and the inbox export: XmlInterface.Active("default"),
' SyncAuftrag for the Mandant, and not Express unless Schnittstelle is set.
Imports System.Text
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX

Partial Public Class AuftragDialog
	Inherits DialogBase

#Region "Fields"

#End Region

	''' <summary>
	''' Replaces the order's service rows. Blank orders write nothing and report success. Otherwise
	''' ClearLeistungen runs first, then each row of dtsAuftragLeistung gets one insert. On the
	''' first insert error ClearLeistungen is called again and False is returned, so Update stops
	''' before the order itself is written.
	''' </summary>
	Private Function SaveLeistungen() As Boolean
		If m_Blanko Then
			Return True
		End If

		If Not ClearLeistungen() Then
			Return False
		End If

		' User, login time and order id are the same for every row, so they are set once before
		' the loop; only the row-specific parameters are reassigned per iteration.
		dbcInsertLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcInsertLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

		dbcInsertLeistung.GetParameter("@auf_id").ValueObject = IndexValue

		For Each _row As DataRow In dtsAuftragLeistung.Rows
			' The text "variabel" marks a variable duration, stored as typ 2 with an empty dauer.
			' Any other text, for example "30", is stored as typ 1 with dauer "30".
			If _row("ALE_DAUER").ToString = "variabel" Then
				dbcInsertLeistung.GetParameter("@typ").ValueObject = 2
				dbcInsertLeistung.GetParameter("@dauer").Value = ""
			Else
				dbcInsertLeistung.GetParameter("@typ").ValueObject = 1
				dbcInsertLeistung.GetParameter("@dauer").Value = _row("ALE_DAUER").ToString
			End If
			dbcInsertLeistung.GetParameter("@ref_id").ValueObject = _row("ALE_REF_ID")
			dbcInsertLeistung.GetParameter("@folge").ValueObject = _row("ALE_FOLGE")
			dbcInsertLeistung.GetParameter("@anzahl").ValueObject = _row("ALE_ANZAHL")
			dbcInsertLeistung.GetParameter("@offen").ValueObject = _row("ALE_OFFEN")
			dbcInsertLeistung.GetParameter("@lgr_id").ValueObject = _row("ALE_LGR_ID")
			dbcInsertLeistung.GetParameter("@vorrangig").ValueObject = _row("ALE_VORRANGIG")
			dbcInsertLeistung.Execute()
			If dbcInsertLeistung.HasErrors Then
				ClearLeistungen()
				Return False
			End If
		Next

		Return True
	End Function

	Protected Overrides Sub SaveLayout(ByVal xml As String)
		' The layout XML is stored under the form's Name, so each dialog class keeps its own
		' layout.
		DbLayout.SaveLayout(Name, xml)
	End Sub

	''' <summary>
	''' Formular als Modaldialog anzeigen.
	''' </summary>
	Public Overrides Function ShowDialog() As DialogResult
		' Preselects m_Patient in the patient combo before the modal dialog opens.
		cboPatient.Value = m_Patient
		Return MyBase.ShowDialog()
	End Function

	''' <summary>
	''' Änderung aller Daten. Gibt True zurück bei Erfolg, sonst False.
	''' </summary>
	Public Overrides Function Update() As Boolean
		' Service rows are written before the order; if they fail, the order record is left
		' unchanged and False is returned.
		If Not SaveLeistungen() Then
			Return False
		End If

		dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

		dbcUpdate.GetParameter("@id").ValueObject = IndexValue
		' The card checkbox overrides cboTyp. Combo values 2, 3 and 5 map to PRIVAT, BARVERKAUF and
		' BG, and every other value maps to KASSE.
		If chkKarte.Checked Then
			dbcUpdate.GetParameter("@typ").ValueObject = AuftragTyp.KARTE
		Else
			If CInt(cboTyp.Value) = 2 Then
				dbcUpdate.GetParameter("@typ").ValueObject = AuftragTyp.PRIVAT
			ElseIf CInt(cboTyp.Value) = 3 Then
				dbcUpdate.GetParameter("@typ").ValueObject = AuftragTyp.BARVERKAUF
			ElseIf CInt(cboTyp.Value) = 5 Then
				dbcUpdate.GetParameter("@typ").ValueObject = AuftragTyp.BG
			Else
				dbcUpdate.GetParameter("@typ").ValueObject = AuftragTyp.KASSE
			End If
		End If
		' Status is only assigned when the order is marked complete; otherwise the parameter keeps
		' whatever value it already holds.
		If chkVollstaendig.Checked Then
			dbcUpdate.GetParameter("@status").Value = "V"
		End If
		dbcUpdate.GetParameter("@pat_id").ValueObject = cboPatient.Value
		dbcUpdate.GetParameter("@datum").ValueObject = calDatum.Value
		dbcUpdate.GetParameter("@beginn").ValueObject = m_Beginn
		dbcUpdate.GetParameter("@anzahl").ValueObject = numAnzahl.Value
		dbcUpdate.GetParameter("@extern").ValueObject = m_Extern
		' Bisher, the frequency bounds and the travel time are only assigned when their control is
		' visible or home visit is checked; otherwise these parameters keep their previous values.
		If numBisher.Visible Then
			dbcUpdate.GetParameter("@bisher").ValueObject = numBisher.Value
		End If
		dbcUpdate.GetParameter("@dringlich").ValueObject = chkDringlich.Checked
		dbcUpdate.GetParameter("@entlass").ValueObject = chkEntlass.Checked
		dbcUpdate.GetParameter("@frequenzart").Value = m_Frequenzart
		If numFrequenzVon.Visible Then
			dbcUpdate.GetParameter("@frequenzvon").ValueObject = numFrequenzVon.Value
		End If
		If numFrequenzBis.Visible Then
			dbcUpdate.GetParameter("@frequenzbis").ValueObject = numFrequenzBis.Value
		End If
		dbcUpdate.GetParameter("@hausbesuch").ValueObject = chkHausbesuch.Checked
		If chkHausbesuch.Checked Then
			dbcUpdate.GetParameter("@wegezeit").ValueObject = numWegezeit.Value
		End If
		dbcUpdate.GetParameter("@text").Value = txtText.Text
		dbcUpdate.GetParameter("@tar_id").ValueObject = cboTarif.Value
		dbcUpdate.GetParameter("@voranschlag").ValueObject = m_Voranschlag
		dbcUpdate.GetParameter("@zuzahlung").ValueObject = m_Zuzahlung
		dbcUpdate.GetParameter("@zuz_status").ValueObject = m_ZuzStatus
		dbcUpdate.GetParameter("@zuz_betrag").ValueObject = m_ZuzBetrag
		dbcUpdate.GetParameter("@blanko").ValueObject = m_Blanko
		dbcUpdate.GetParameter("@blanko_gelb").ValueObject = m_BlankoGelb
		dbcUpdate.GetParameter("@blanko_rot").ValueObject = m_BlankoRot
		dbcUpdate.GetParameter("@blanko_extern").ValueObject = m_BlankoExtern

		dbcUpdate.Execute()
		' After a successful update, card orders skip the interface export. The export's result
		' does not change the return value.
		If Not dbcUpdate.HasErrors Then
			If Not chkKarte.Checked Then
				UpdateInterface()
			End If
			Return True
		End If

		Return False
	End Function

	''' <summary>
	''' Builds two XML strings, a key and a data record, each prefixed with an iso8859-1
	''' declaration, and hands them to Database.UpdateInbox. It returns True only when UpdateInbox
	''' returns a positive number. A DllNotFoundException is caught and yields False; other
	''' exceptions are not caught here.
	''' </summary>
	Public Function UpdateInterface() As Boolean
		If XmlInterface.Active("default") Then
			If XmlInterface.SyncAuftrag(Mandant) Then
				If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
					Try
						Dim key As String = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "iso8859-1" & Chr(34) & "?>" & vbCrLf
						key &= XmlAuftrag.FormatKey(Mandant, txtNummer.Text)

						' Interface type code: combo value 2 becomes 1, 3 becomes 2, anything else
						' 0. The raw combo value is passed as well.
						Dim typ As Integer = 0
						If CInt(cboTyp.Value) = 2 Then
							typ = 1
						ElseIf CInt(cboTyp.Value) = 3 Then
							typ = 2
						End If

						Dim data As String = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "iso8859-1" & Chr(34) & "?>" & vbCrLf
						data &= XmlAuftrag.FormatData(IndexValue, Mandant, txtNummer.Text, calDatum.Value, m_Beginn, CInt(cboTyp.Value), typ, chkDringlich.Checked, chkEntlass.Checked, txtText.Text, cboTarif.Value, cboTarif.Text, cboPatient.Value, numAnzahl.Value, chkHausbesuch.Checked, chkVollstaendig.Checked)

						' The buffer starts with the key and is passed together with its capacity
						' of 1000.
						Dim api As New StringBuilder(1000)
						api.Append(key)

						Return Database.Database.UpdateInbox(key, data, api, api.Capacity) > 0
					Catch dnfEx As DllNotFoundException
					End Try
				End If
			End If
		End If

		Return False
	End Function

	''' <summary>
	''' Runs the base validation first. It then checks the frequency range and, for exported orders,
	''' that the patient has a birth date.
	''' </summary>
	Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
		If MyBase.Validate(showMessage) Then
			If setCheckFrequenz.GetBoolean Then
				' An upper bound of 0 counts as unset and skips the check. Example: von 3, bis 2
				' is rejected; von 3, bis 0 is accepted.
				If numFrequenzBis.Value > 0 Then
					If numFrequenzBis.Value < numFrequenzVon.Value Then
						MessageBox.Show("Der Wert von ""Frequenz bis"" muss größer als der Wert von ""Frequenz von"" sein.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
						Return False
					End If
				End If
			End If

			' Only for exported non-card orders whose combo type is neither 2 nor 3: the patient's
			' display text must contain a parenthesised 10-character date.
			If XmlInterface.Active("default") AndAlso Not chkKarte.Checked AndAlso CInt(cboTyp.Value) <> 2 AndAlso CInt(cboTyp.Value) <> 3 Then   ' nicht Akut und Privat
				Dim bd As Boolean = False

				Dim s As String = cboPatient.Text
				Dim pos As Integer = s.IndexOf("(")
				' Walks through each "(...)" group. For text like "Abc, Def (Info) (01.02.1980)",
				' "Info" is skipped because its length is 4, and the second group is tested with
				' Date.Parse under the current culture. A "(" with no closing ")" ends the loop
				' with bd still False.
				While pos >= 0
					s = s.Substring(pos + 1)
					pos = s.IndexOf(")")
					If pos >= 0 Then
						Dim t As String = s.Substring(0, pos)
						If t.Length = 10 Then
							Try
								Date.Parse(t)
								bd = True
								Exit While
							Catch
							End Try
						End If

						s = s.Substring(pos + 1)
						pos = s.IndexOf("(")
					End If
				End While

				If Not bd Then
					If showMessage Then
						MessageBox.Show(Config.Config.Patient.Full1 & " hat kein Geburtsdatum.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
						cboPatient.Focus()
					End If

					Return False
				End If
			End If

			Return True
		End If

		Return False
	End Function

	''' <summary>
	''' With the export condition met, type, urgent and discharge are shown but locked. Otherwise
	''' card orders hide them, and non-card orders show and enable them before the type rule is
	''' reapplied.
	''' </summary>
	Private Sub CheckTypDringlichEntlass()
		If XmlInterface.Active("default") Then
			If XmlInterface.SyncAuftrag(Mandant) Then
				' Eingabe eines externen Auftrags
				If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
					cboTyp.Visible = True
					cboTyp.Enabled = False
					chkDringlich.Visible = True
					chkDringlich.Enabled = False
					chkEntlass.Visible = True
					chkEntlass.Enabled = False
					Return
				End If
			End If
		End If

		If chkKarte.Checked Then
			lblTyp.Visible = False
			cboTyp.Visible = False
			cboTyp.Enabled = False
			chkDringlich.Visible = False
			chkDringlich.Enabled = False
			chkEntlass.Visible = False
			chkEntlass.Enabled = False
		Else
			lblTyp.Visible = True
			cboTyp.Visible = True
			cboTyp.Enabled = True
			chkDringlich.Visible = True
			chkDringlich.Enabled = True
			chkEntlass.Visible = True
			chkEntlass.Enabled = True

			' Reapplies the type rule, so urgent and discharge stay visible only for KASSE after
			' being re-enabled above.
			TypChangedHandler(Me, Nothing)
		End If
	End Sub

	Private Sub MandantChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMandant.ValueChanged
		' Both sides are compared as strings, so DBNull and an empty saved value both give "" and
		' count as equal.
		If cboMandant.Value.ToString <> m_SaveMandant.ToString Then
			' Nummer hochzählen
			If InsertMode AndAlso XmlInterface.Active("default") AndAlso XmlInterface.SyncAuftrag(Mandant) Then
				If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
					' In insert mode the order gets the Mandant's next number, with a "K" prefix
					' for card orders. A non-positive result clears the number field.
					Dim nummer As Integer = GetNextNummer(Mandant, False)
					If nummer > 0 Then
						txtNummer.Text = nummer.ToString
						If chkKarte.Checked Then
							txtNummer.Text = "K" & txtNummer.Text
						End If
					Else
						txtNummer.Text = ""
					End If
				End If
			End If

			' Tarif updaten
			Dim tar As String = DataConvert.ReadString(cboTarif.GetValue("TAR_KURZ"))

			' The tariff can only be chosen when a Mandant is set. The list is refilled through
			' dbcTarif with Mandant as @ik.
			cboTarif.Enabled = (cboMandant.Value IsNot DBNull.Value)
			If cboTarif.Enabled Then
				dbcTarif.GetParameter("@ik").Value = Mandant

				cboTarif.Fill()

				If cboPatient.Value IsNot DBNull.Value Then
					cboTarif.Value = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select PMA_TAR_ID from ST_PATIENT_MANDANT where PMA_PAT_ID = " & DataConvert.Write(cboPatient.Value) & " and PMA_MAN_ID = " & DataConvert.Write(cboMandant.GetValue("MAN_ID")), True))
				End If

				' Fallback: the tariff of the new Mandant that has the same TAR_KURZ as the tariff
				' selected before the change.
				If cboTarif.Value Is DBNull.Value Then
					cboTarif.Value = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select TAR_ID from ST_TARIF where TAR_MAN_ID = " & DataConvert.Write(cboMandant.Value) & " and TAR_KURZ = " & DataConvert.Write(tar), True))
				End If
			Else
				cboTarif.Clear()
			End If

			m_SaveMandant = cboMandant.Value
		End If
	End Sub

	''' <summary>
	''' Requires right "P". Opens a PatientDialog prefilled from text typed in the combo without a
	''' selection, read as "surname, first name". Example: "aBC, dEF" becomes "Abc" and "Def". Any
	''' exception while parsing is swallowed, leaving the fields as far as they were filled.
	''' </summary>
	Private Sub GetPatientDialogHandler(ByRef form As FormBase) Handles btnPatientNeu.GetForm
		If CheckRights("P", True) Then
			m_NewPatient = True

			' Patientendatenbank öffnen
			form = New PatientDialog
			form.TopMost = TopMost

			' Suchtext auswerten
			Dim ln As String = String.Empty
			Dim fn As String = String.Empty
			Try
				If cboPatient.Text > "" AndAlso cboPatient.Value Is DBNull.Value Then
					Dim s As String = cboPatient.Text
					' A length of 13 or less short-circuits before Substring(0, 13), which would
					' otherwise throw. The "Bitte wählen " placeholder text is never used as a
					' search.
					If s.Length <= 13 OrElse s.Substring(0, 13) <> "Bitte wählen " Then
						Dim pos As Integer = s.IndexOf(","c)
						' pos > 0 treats a leading comma like no comma, so the whole text becomes
						' the surname.
						If pos > 0 Then
							ln = Trim(s.Substring(0, pos))
							fn = Trim(s.Substring(pos + 1))
						Else
							ln = Trim(s)
						End If

						ln = ln.ToLower
						ln = ln.ToUpper.Chars(0) & ln.Substring(1)
						CType(form, PatientDialog).txtNachname.Text = ln

						If fn > "" Then
							fn = fn.ToLower
							fn = fn.ToUpper.Chars(0) & fn.Substring(1)
							CType(form, PatientDialog).txtVorname.Text = fn
						End If
					End If
				End If
			Catch ex As Exception
			End Try

			' Attached for each opened dialog and detached in AfterClickPatientNeuHandler, so the
			' two must stay paired.
			AddHandler CType(form, PatientDialog).Accepting, AddressOf PatientNeuAcceptingHandler
		End If
	End Sub

	Private Sub PatientNeuAcceptingHandler(ByVal form As DialogBase, ByRef result As DialogBaseResult)
		' Accepting a new patient refreshes the main window's patient task.
		MainWindow.RefreshPatientTask()
	End Sub

	Private Sub AfterClickPatientNeuHandler() Handles btnPatientNeu.AfterClick
		' Resets m_NewPatient once the button's click has finished.
		m_NewPatient = False
		RemoveHandler CType(btnPatientNeu.Form, PatientDialog).Accepting, AddressOf PatientNeuAcceptingHandler
	End Sub

	''' <summary>
	''' Opens the patient search. A row inserted there sets m_NewPatient until
	''' AfterClickPatientSucheHandler resets it and detaches the handler.
	''' </summary>
	Private Sub GetPatientGridHandler(ByRef form As FormBase) Handles btnPatientSuche.GetForm
		' Patientensuche öffnen
		form = New PatientGrid
		form.TopMost = TopMost

		AddHandler CType(form, PatientGrid).RowInserted, AddressOf PatientSucheRowInsertedHandler
	End Sub

	Private Sub PatientSucheRowInsertedHandler()
		m_NewPatient = True
	End Sub

	Private Sub AfterClickPatientSucheHandler() Handles btnPatientSuche.AfterClick
		m_NewPatient = False
		RemoveHandler CType(btnPatientSuche.Form, PatientGrid).RowInserted, AddressOf PatientSucheRowInsertedHandler
	End Sub

	Private Sub PatientChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPatient.ValueChanged
		' Rebuilds the title as "<Nummer> -" or "Neu"+E1, then S1, then " für " plus the patient
		' text. The open-patient button is shown only when a patient is selected. It then takes
		' the patient's tariff for the current Mandant; a result of 0 or less clears the tariff.
		If cboPatient.Value.ToString <> m_SavePatient.ToString Then
			' Fenstertitel anpassen
			If txtNummer.Text > "" Then
				Text = txtNummer.Text & " -"
			Else
				Text = "Neu" & Config.Config.Auftrag.E1
			End If
			Text &= " " & Config.Config.Auftrag.S1
			If cboPatient.Value IsNot Nothing AndAlso cboPatient.Value IsNot DBNull.Value Then
				Text &= " für " & cboPatient.Text
				btnOpenPatient.Visible = True
			Else
				btnOpenPatient.Visible = False
			End If

			m_SavePatient = cboPatient.Value

			' Tarif übernehmen
			Dim man_id As Integer = DataConvert.ReadInteger(cboMandant.Value)
			Dim tar_id As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select PMA_TAR_ID from ST_PATIENT_MANDANT where PMA_PAT_ID = " & DataConvert.Write(cboPatient.Value) & " and PMA_MAN_ID = " & DataConvert.Write(man_id), True))
			If tar_id > 0 Then
				cboTarif.Value = tar_id
			Else
				cboTarif.Value = DBNull.Value
			End If
		End If
	End Sub

	Private Sub KarteChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKarte.CheckedChanged
		' Card orders never require a tariff. Non-card orders require one only when the export
		' condition holds; otherwise Required keeps its current value.
		If chkKarte.Checked Then
			cboTarif.Required = False
		Else
			If XmlInterface.Active("default") Then
				If XmlInterface.SyncAuftrag(Mandant) Then
					If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
						cboTarif.Required = True
					End If
				End If
			End If
		End If

		' Renumbers in insert mode so the "K" prefix follows the checkbox. Unlike the Mandant
		' handler, a non-positive number leaves the text unchanged.
		If InsertMode AndAlso XmlInterface.Active("default") AndAlso XmlInterface.SyncAuftrag(Mandant) Then
			If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
				Dim nummer As Integer = GetNextNummer(Mandant, False)
				If nummer > 0 Then
					txtNummer.Text = nummer.ToString
					If chkKarte.Checked Then
						txtNummer.Text = "K" & txtNummer.Text
					End If
				End If
			End If
		End If
	End Sub

	Private Sub AnzahlChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numAnzahl.ValueChanged
		' Termingenerator hat keine Anzahl_Offen, wird in Datenbank gesetzt
		If m_AnzahlTermine > 0 Then
			Return
		End If

		' Redistributes a changed total count to the service rows. Rows whose ALE_ANZAHL equalled
		' the old total also shift ALE_OFFEN by the difference. Example: old 10, new 12, a row
		' with count 10 and open 4 gets open 6.
		If numAnzahl.Value = m_SaveAnzahl Then
			Return
		End If

		' A total of zero or less only records the value and leaves the rows untouched.
		If numAnzahl.Value <= 0 Then
			m_SaveAnzahl = numAnzahl.Value
			Return
		End If

		If dtsAuftragLeistung.Rows Is Nothing Then
			m_SaveAnzahl = numAnzahl.Value
			Return
		End If

		' ALE_ANZAHL und ALE_OFFEN anpassen
		For Each row As DataRow In dtsAuftragLeistung.Rows
			Dim anzahl As Integer = DataConvert.ReadInteger(row("ALE_ANZAHL"))
			row("ALE_ANZAHL") = numAnzahl.Value

			If anzahl = m_SaveAnzahl Then
				' Offen muss angepasst werden
				Dim diff As Integer = numAnzahl.Value - m_SaveAnzahl
				If row("ALE_OFFEN") IsNot DBNull.Value Then
					Dim v As Integer = DataConvert.ReadInteger(row("ALE_OFFEN"))
					' Example: old 10, new 5 and open 2 would give -3, so the method returns at
					' once and m_SaveAnzahl keeps the old value.
					If v + diff < 0 Then
						' das geht nicht
						Return
					End If
					row("ALE_OFFEN") = v + diff
				End If
				row("ALE_ANZAHL") = numAnzahl.Value
			End If
		Next
		grdLeistung.Refresh()

		m_SaveAnzahl = numAnzahl.Value
	End Sub

	Private Sub HausbesuchChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHausbesuch.CheckedChanged
		' The saved copy is updated before CheckLeistungen. If unchecking the box raises this
		' handler again, it therefore runs once more for the unchecked state.
		If chkHausbesuch.Checked <> m_SaveHausbesuch Then
			CheckHausbesuch()
			m_SaveHausbesuch = chkHausbesuch.Checked
			If Not CheckLeistungen() Then
				chkHausbesuch.Checked = False
			End If
		End If
	End Sub

	Private Sub TarifChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTarif.ValueChanged
		' A private tariff switches the type to PRIVAT unless the order is a card order or the
		' combo type is 3.
		If cboTarif.Value.ToString <> m_SaveTarif.ToString Then
			' Typ anpassen, wenn Privat-Tarif
			If Not chkKarte.Checked AndAlso CInt(cboTyp.Value) <> 3 AndAlso DataConvert.ReadBoolean(cboTarif.GetValue("TAR_PRIVAT")) Then
				cboTyp.Value = CStr(AuftragTyp.PRIVAT)
			End If

			m_SaveTarif = cboTarif.Value
		End If
	End Sub

	Private Sub TypChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTyp.ValueChanged
		' Urgent and discharge apply only to the KASSE type, so they are hidden and disabled for
		' every other type.
		Dim bolEnable As Boolean = (CInt(cboTyp.Value) = AuftragTyp.KASSE)
		chkDringlich.Visible = bolEnable
		chkDringlich.Enabled = bolEnable
		chkEntlass.Visible = bolEnable
		chkEntlass.Enabled = bolEnable
	End Sub

End Class
