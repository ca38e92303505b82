' Manages an order dialog's appointments and service list. Removing an appointment goes one of two
' ways: a group member leaves the group appointment through dbcDeleteTerminGruppe, after which a
' waiting-list entry may be offered the freed place; a single appointment is removed through
' TerminDialog. Either way the order's services can then be synced with XmlAuftrag.SyncLeistung.
' FillLeistungen loads the order's service rows into dtsAuftragLeistung, which FillLeistungsgruppe
' extends and ExpandLeistungsgruppe reshapes, and grdLeistung is rebound after each change.
' FillTermine reloads the appointment grid, and GetNextNummer derives the next order number from
' the highest stored one.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Database
Imports Janus.Windows.GridEX

Partial Public Class AuftragDialog
	Inherits DialogBase

#Region "Fields"

#End Region

#Region "Private Methods"

	''' <summary>
	''' Returns True only when the removal went through. The prompt text is built only when both
	''' prompt and groups are set, so the other paths never read the grid's group columns.
	''' </summary>
	Private Function DeleteTermin(prompt As Boolean, groups As Boolean, index As Object) As Boolean
		Dim message As String = String.Empty

		If prompt Then
			If groups Then
				message = "Wollen Sie " & Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " aus dem "
				' A positive TER_GRU_ID selects wording that names the group; zero or an
				' unreadable value falls back to the generic group-appointment wording.
				If DataConvert.ReadInteger(grdTermin.GetValue("TER_GRU_ID")) > 0 Then
					message &= "Termin für die Gruppe """ & DataConvert.ReadString(grdTermin.GetValue("TER_GRU_NAME")) & """"
				Else
					message &= "Gruppentermin"
				End If
				message &= " entfernen?"
			End If
		End If

		' In the group branch, the question defaults to No (Button2), and declining returns False
		' before any database change.
		If groups Then

			' Terminen aus einer Gruppe löschen
			If prompt Then

				' Abfrage, ob Löschen gewünscht ist
				If MessageBox.Show(message, "Teilnehmer entfernen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Return False

			End If

			' Termin aus der Gruppe löschen
			dbcDeleteTerminGruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
			dbcDeleteTerminGruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
			' The group branch reads the appointment and patient from the grid's current row, not
			' from index, the appointment once: a refill while a question is open takes the row away.
			Dim terId As Object = grdTermin.GetValue("TER_ID")
			dbcDeleteTerminGruppe.GetParameter("@ter_id").ValueObject = terId
			dbcDeleteTerminGruppe.GetParameter("@pat_id").ValueObject = grdTermin.GetValue("TER_PAT_ID")
			dbcDeleteTerminGruppe.Execute()

			' A failed delete returns False before the waiting-list offer and before the service
			' sync.
			If dbcDeleteTerminGruppe.HasErrors Then Return False

			' When this setting is on, no waiting-list question is asked here and control goes
			' straight to the service sync.
			If Not setWartelisteSms.GetBoolean Then

				' Ersten auf der Warteliste holen
				Dim dsWarteliste As New DbDataSet

				dbcFillWarteliste.GetParameter("@ben_kurz").Value = DbConnection.UserName
				dbcFillWarteliste.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
				' The waiting-list query reuses terId, so it targets the same appointment that was
				' just freed even if the grid moved meanwhile.
				dbcFillWarteliste.GetParameter("@ter_id").ValueObject = terId

				dbcFillWarteliste.Fill(dsWarteliste.DataSet)
				' With a failed query or no rows, no offer is shown. The removal still counts as
				' done and the method returns True.
				If Not dbcFillWarteliste.HasErrors AndAlso dsWarteliste.Rows IsNot Nothing AndAlso dsWarteliste.Rows.Count > 0 Then

					' Platz freigeworden. Warteliste anbieten
					If MessageBox.Show("Wollen Sie den frei gewordenen Platz mit dem ersten Eintrag aus der Warteliste besetzen?", "Gruppentermin", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

						dbcCreateTerminWarteliste.GetParameter("@ben_kurz").Value = DbConnection.UserName
						dbcCreateTerminWarteliste.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
						dbcCreateTerminWarteliste.GetParameter("@ter_id").ValueObject = terId
						' The booking command gets only the appointment id, while the confirmation
						' text below is built from the rows loaded by dbcFillWarteliste.
						dbcCreateTerminWarteliste.Execute()
						If Not dbcCreateTerminWarteliste.HasErrors Then

							' Neuen Termin anlegen
							Dim message2 As String
							message2 = Config.Config.Patient.Full1 & " " & dsWarteliste.GetString("PAT_NAME") & vbNewLine
							' For VB strings, > "" is True only for non-empty text (Nothing
							' compares equal to ""), so a missing phone or mobile number adds no
							' line.
							If dsWarteliste.GetString("ADR_TELEFON") > "" Then
								message2 &= vbNewLine & "Telefon: " & dsWarteliste.GetString("ADR_TELEFON")
							End If
							If dsWarteliste.GetString("TER_MOBIL") > "" Then
								message2 &= vbNewLine & "Mobil: " & dsWarteliste.GetString("TER_MOBIL")
							End If
							message2 &= vbNewLine & vbNewLine & "wurde in den Termin eingetragen."

							MessageBox.Show(message2, "Gruppentermin", MessageBoxButtons.OK, MessageBoxIcon.Information)
						End If
					End If
				End If
			End If

			' The sync uses the order's IndexValue, not the appointment index, and runs whether or
			' not the waiting-list place was filled.
			XmlAuftrag.SyncLeistung(IndexValue, "", True, Date.MinValue, TopMost)
			Return True

		Else

			Return DeleteTermin(prompt, index)

		End If
	End Function

	''' <summary>
	''' The rights check comes before anything else and stops with False. TerminDialog.Delete does
	''' the actual removal and, when PromptOnDelete is set, its own confirmation.
	''' </summary>
	Private Function DeleteTermin(prompt As Boolean, index As Object) As Boolean
		Dim termin_dialog As TerminDialog
		Dim deleted As Boolean

		If Not CheckTerminRights(index, True) Then Return False

		termin_dialog = New TerminDialog
		termin_dialog.TopMost = TopMost
		termin_dialog.PromptOnDelete = prompt
		termin_dialog.IndexValue = index

		deleted = termin_dialog.Delete
		' The service sync runs here only for an unprompted delete. A prompted delete returns its
		' result without syncing.
		If deleted AndAlso Not prompt Then
			XmlAuftrag.SyncLeistung(IndexValue, "", True, Date.MinValue, TopMost)
		End If

		Return deleted
	End Function

	''' <summary>
	''' Replaces the selected unexpanded group row (ALE_REF_TYP 2, as written by
	''' FillLeistungsgruppe's No case) with the group's single services. The row's count and open
	''' values are passed on as fallbacks.
	''' </summary>
	Private Sub ExpandLeistungsgruppe()
		Dim index As Object

		If grdLeistung.RowCount <= 0 Then Return
		index = grdLeistung.SelectedIndex
		If index Is Nothing Then Return

		' Only type 2 rows can be expanded; single service rows (type 1) get an information box
		' and nothing changes.
		If DataConvert.ReadInteger(grdLeistung.GetValue("ALE_REF_TYP")) <> 2 Then
			MessageBox.Show("Der ausgewählte Eintrag ist k" & Config.Config.Leistungsgruppe.A1 & " " & Config.Config.Leistungsgruppe.S1 & ", " & Config.Config.Leistungsgruppe.A1 & " variabel ist.", Config.Config.Leistungsgruppe.S1 & " auflösen", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return
		End If

		Dim lgr_id As Object, anzahl As Integer, offen As Integer
		lgr_id = grdLeistung.GetValue("ALE_REF_ID")
		anzahl = DataConvert.ReadInteger(grdLeistung.GetValue("ALE_ANZAHL"))
		offen = DataConvert.ReadInteger(grdLeistung.GetValue("ALE_OFFEN"))
		' promptVariabel False sends FillLeistungsgruppe into its non-asking branch, where
		' services without their own count take anzahl and offen from this row.
		FillLeistungsgruppe(lgr_id, False, anzahl, offen)

		' The group row is removed only after its members were added, so their ALE_FOLGE numbers
		' continue past it. Example: rows 1, 2, 3 with the group at 2 and three members give new
		' rows 4, 5, 6, leaving 1, 3, 4, 5, 6.
		dtsAuftragLeistung.RemoveValue("ALE_FOLGE", index)
		grdLeistung.DataSource = dtsAuftragLeistung.DataSet
		' Selecting the first row overrides the selection of the last added row made by
		' FillLeistungsgruppe.
		grdLeistung.SelectFirst()
	End Sub

	''' <summary>
	''' On a load error the method returns before rebinding, so the grid keeps its old data source.
	''' </summary>
	Private Sub FillLeistungen()
		dtsAuftragLeistung.Clear()

		dbcAuftragLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcAuftragLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		dbcAuftragLeistung.GetParameter("@auf_id").ValueObject = IndexValue

		dbcAuftragLeistung.Fill(dtsAuftragLeistung.DataSet)
		If dbcAuftragLeistung.HasErrors Then Return

		' A snapshot is kept only when the XML interface is active and syncs orders for this
		' Mandant, and not in Express mode without Schnittstelle (the empty If branch).
		If XmlInterface.Active() AndAlso XmlInterface.SyncAuftrag(Mandant) Then
			' In der Liste gelöschte Einträge werden nicht synchronisiert
			If Config.Config.Express AndAlso Not Config.Config.Schnittstelle Then
			Else
				' DataTable.Copy takes structure and data, so later edits to the grid's table
				' leave this snapshot unchanged.
				m_SaveLeistungen = dtsAuftragLeistung.DataTable.Copy
			End If
		End If

		grdLeistung.DataSource = dtsAuftragLeistung.DataSet
	End Sub

	''' <summary>
	''' Appends the rows of service group id to dtsAuftragLeistung, either as one group row or
	''' expanded into single services, and selects the last row added.
	''' </summary>
	Private Sub FillLeistungsgruppe(id As Object, promptVariabel As Boolean, anzahl As Integer, offen As Integer)
		Dim add_row As DataRow = Nothing
		Dim leistung_anzahl As Integer = 0

		' When numBisher is shown, its value is deducted from the fixed counts of the services in
		' order. Example: numBisher 5 and counts 3 then 4 give 0 (5 becomes 2 left) and then 2 (4
		' - 2).
		If numBisher.Visible Then
			leistung_anzahl = numBisher.Value
		End If

		dtsLeistungsgruppe.Clear()

		dbcLeistungsgruppe.GetParameter("@id").ValueObject = id

		dbcLeistungsgruppe.Fill(dtsLeistungsgruppe.DataSet)
		If dbcLeistungsgruppe.HasErrors Then Return

		Dim lgr_kurz As String, lgr_name As String, isVariabel As Boolean, isUnzip As Boolean

		lgr_kurz = dtsLeistungsgruppe.GetString("LGR_KURZ")
		lgr_name = dtsLeistungsgruppe.GetString("LGR_NAME")
		isVariabel = dtsLeistungsgruppe.GetBoolean("LGR_VARIABEL")
		isUnzip = dtsLeistungsgruppe.GetBoolean("LGR_UNZIP")

		' numAnzahl is overwritten only by a positive LGR_ANZAHL. It is the default count for
		' services without their own count.
		m_AnzahlTermine = dtsLeistungsgruppe.GetInteger("LGR_ANZAHL")
		If m_AnzahlTermine > 0 Then
			numAnzahl.Value = m_AnzahlTermine
		End If

		' A variable group asks only when promptVariabel is set, and LGR_UNZIP forces Yes without
		' a question. Cancel adds nothing and leaves the grid unbound.
		If isVariabel AndAlso promptVariabel Then
			Dim rc As System.Windows.Forms.DialogResult

			If isUnzip Then
				rc = System.Windows.Forms.DialogResult.Yes
			Else
				rc = MessageBox.Show(Config.Config.Leistungsgruppe.Full1 & " " & lgr_name & " ist variabel." & vbNewLine & "Wollen Sie die Auswahl der Leistungen jetzt in " & Config.Config.Auftrag.A3 & " " & Config.Config.Auftrag.S3 & " vornehmen?", lgr_kurz & " hinzufügen", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

			End If

			Select Case rc

				Case System.Windows.Forms.DialogResult.Yes

					' Leistungsgruppen werden aufgelöst

					dtsLeistungsgruppeLeistung.Clear()

					dbcLeistungsgruppeLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
					dbcLeistungsgruppeLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
					dbcLeistungsgruppeLeistung.GetParameter("@lgr_id").ValueObject = id

					dbcLeistungsgruppeLeistung.Fill(dtsLeistungsgruppeLeistung.DataSet)

					' A failed load leaves the Select, so only the rebind below runs, with nothing
					' added.
					If dbcLeistungsgruppeLeistung.HasErrors Then Exit Select

					For Each row As DataRow In dtsLeistungsgruppeLeistung.Rows
						Dim ignore As Boolean = False

						' For a house-visit order, each service not allowed as a house visit is
						' asked about with No as the default. Declining skips only that service.
						If chkHausbesuch.Checked AndAlso Not DataConvert.ReadBoolean(row("LGL_LEI_HAUSBESUCH")) AndAlso MessageBox.Show(Config.Config.Auftrag.Full1 & " ist ein Hausbesuch, die Leistung """ & DataConvert.ReadString(row("LGL_LEI_KURZ")) & """ ist aber nicht als Hausbesuch möglich." & vbNewLine & "Wollen Sie die Leistung dennoch hinzufügen?", "Leistung hinzufügen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then ignore = True

						If Not ignore Then
							add_row = dtsAuftragLeistung.NewRow
							' The maximum is read again for every row, so the added rows get
							' consecutive ALE_FOLGE numbers.
							add_row("ALE_FOLGE") = CType(dtsAuftragLeistung.GetMaxValue("ALE_FOLGE"), Integer) + 1
							add_row("ALE_LGR_ID") = row("LGL_LGR_ID")
							add_row("ALE_LGR_KURZ") = row("LGL_LGR_KURZ")
							add_row("ALE_LEI_KURZ") = row("LGL_LEI_KURZ")
							add_row("ALE_LEI_HAUSBESUCH") = row("LGL_LEI_HAUSBESUCH")
							add_row("ALE_REF_TYP") = 1
							add_row("ALE_REF_ID") = row("LGL_LEI_ID")
							add_row("ALE_REF_KURZ") = row("LGL_LEI_KURZ")
							add_row("ALE_REF_NAME") = row("LGL_LEI_NAME")

							Dim anz As Integer
							anz = DataConvert.ReadInteger(row("LGL_ANZAHL"))
							' Count priority: a positive LGL_ANZAHL, reduced by numBisher; else a
							' positive LGL_LEI_EINMALIG; else numAnzahl.
							If anz > 0 Then
								If leistung_anzahl > 0 Then
									If anz > leistung_anzahl Then
										anz -= leistung_anzahl
										leistung_anzahl = 0
									Else
										leistung_anzahl -= anz
										anz = 0
									End If
								End If
								add_row("ALE_ANZAHL") = anz
							ElseIf DataConvert.ReadInteger(row("LGL_LEI_EINMALIG")) > 0 Then
								add_row("ALE_ANZAHL") = row("LGL_LEI_EINMALIG")
							Else
								add_row("ALE_ANZAHL") = numAnzahl.Value
							End If
							' Preparation and follow-up services keep ALE_OFFEN at the new row's
							' default instead of the count.
							If Not DataConvert.ReadBoolean(row("LGL_LEI_VORBEREITUNG")) AndAlso Not DataConvert.ReadBoolean(row("LGL_LEI_NACHBEREITUNG")) Then
								add_row("ALE_OFFEN") = add_row("ALE_ANZAHL")
							End If
							add_row("ALE_DAUER") = row("LGL_LEI_DAUER")

							dtsAuftragLeistung.Add(add_row)
						End If
					Next

				' No keeps the group as a single row of type 2 with duration "variabel", which
				' ExpandLeistungsgruppe can split later.
				Case System.Windows.Forms.DialogResult.No

					' Leistungsgruppe wird nicht aufgelöst
					add_row = dtsAuftragLeistung.NewRow
					add_row("ALE_FOLGE") = CType(dtsAuftragLeistung.GetMaxValue("ALE_FOLGE"), Integer) + 1
					add_row("ALE_LGR_ID") = id
					add_row("ALE_LGR_KURZ") = lgr_kurz
					add_row("ALE_REF_TYP") = 2
					add_row("ALE_REF_ID") = id
					add_row("ALE_REF_KURZ") = lgr_kurz
					add_row("ALE_REF_NAME") = lgr_name
					add_row("ALE_ANZAHL") = numAnzahl.Value
					add_row("ALE_OFFEN") = add_row("ALE_ANZAHL")
					add_row("ALE_DAUER") = "variabel"
					dtsAuftragLeistung.Add(add_row)

				Case Else
					Return

			End Select

		Else

			' Non-variable groups, and calls with promptVariabel False, always expand without
			' asking.
			dtsLeistungsgruppeLeistung.Clear()

			dbcLeistungsgruppeLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
			dbcLeistungsgruppeLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
			dbcLeistungsgruppeLeistung.GetParameter("@lgr_id").ValueObject = id

			dbcLeistungsgruppeLeistung.Fill(dtsLeistungsgruppeLeistung.DataSet)

			If Not dbcLeistungsgruppeLeistung.HasErrors Then

				For Each row As DataRow In dtsLeistungsgruppeLeistung.Rows
					Dim ignore As Boolean = False

					If chkHausbesuch.Checked AndAlso Not DataConvert.ReadBoolean(row("LGL_LEI_HAUSBESUCH")) AndAlso MessageBox.Show(Config.Config.Auftrag.Full1 & " ist ein Hausbesuch, die Leistung """ & DataConvert.ReadString(row("LGL_LEI_KURZ")) & """ ist aber nicht als Hausbesuch möglich." & vbNewLine & "Wollen Sie die Leistung dennoch hinzufügen?", "Leistung hinzufügen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then ignore = True

					If Not ignore Then
						add_row = dtsAuftragLeistung.NewRow
						add_row("ALE_FOLGE") = CType(dtsAuftragLeistung.GetMaxValue("ALE_FOLGE"), Integer) + 1
						add_row("ALE_LGR_ID") = row("LGL_LGR_ID")
						add_row("ALE_LGR_KURZ") = row("LGL_LGR_KURZ")
						add_row("ALE_LEI_KURZ") = row("LGL_LEI_KURZ")
						add_row("ALE_LEI_HAUSBESUCH") = row("LGL_LEI_HAUSBESUCH")
						add_row("ALE_REF_TYP") = 1
						add_row("ALE_REF_ID") = row("LGL_LEI_ID")
						add_row("ALE_REF_KURZ") = row("LGL_LEI_KURZ")
						add_row("ALE_REF_NAME") = row("LGL_LEI_NAME")

						Dim anz As Integer
						anz = DataConvert.ReadInteger(row("LGL_ANZAHL"))
						If anz > 0 Then
							If leistung_anzahl > 0 Then
								If anz > leistung_anzahl Then
									anz -= leistung_anzahl
									leistung_anzahl = 0
								Else
									leistung_anzahl -= anz
									anz = 0
								End If
							End If
							add_row("ALE_ANZAHL") = anz
						ElseIf DataConvert.ReadInteger(row("LGL_LEI_EINMALIG")) > 0 Then
							add_row("ALE_ANZAHL") = row("LGL_LEI_EINMALIG")
						ElseIf promptVariabel Then
							add_row("ALE_ANZAHL") = numAnzahl.Value
						Else
							add_row("ALE_ANZAHL") = anzahl
						End If
						If Not DataConvert.ReadBoolean(row("LGL_LEI_VORBEREITUNG")) AndAlso Not DataConvert.ReadBoolean(row("LGL_LEI_NACHBEREITUNG")) Then
							If promptVariabel Then
								add_row("ALE_OFFEN") = add_row("ALE_ANZAHL")
							Else
								add_row("ALE_OFFEN") = offen
							End If
						End If
						add_row("ALE_DAUER") = row("LGL_LEI_DAUER")

						dtsAuftragLeistung.Add(add_row)
					End If
				Next

			End If

		End If

		' add_row holds the last row added, so its ALE_FOLGE selects it. When nothing was added,
		' the selection is not set.
		grdLeistung.DataSource = dtsAuftragLeistung.DataSet
		If add_row IsNot Nothing Then
			grdLeistung.SelectedIndex = add_row("ALE_FOLGE")
		End If
	End Sub

	''' <summary>
	''' The current grid row is remembered so the position survives the reload.
	''' </summary>
	Private Sub FillTermine()
		Dim row As Integer = 0

		If grdTermin.Row >= 0 Then
			row = grdTermin.Row
		End If

		' The change and delete controls stay disabled if the load fails or returns no
		' appointments.
		btnTerminChange.Enabled = False
		btnTerminDelete.Enabled = False
		menTerminChange.Enabled = False
		menTerminDelete.Enabled = False

		dtsTermin = New DbDataSet

		dbcTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

		' The show-deleted setting is stored per user name. Without a user name the setting keeps
		' its existing SettingName.
		If DbConnection.UserName > "" Then
			setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
		End If
		setShowDeleted.Read()
		dbcTermin.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean

		dbcTermin.GetParameter("@auf_id").ValueObject = IndexValue

		dbcTermin.Fill(dtsTermin.DataSet)
		If dbcTermin.HasErrors Then Return

		grdTermin.DataSource = dtsTermin.DataSet

		If dtsTermin.Rows.Count > 0 Then
			btnTerminChange.Enabled = True
			btnTerminDelete.Enabled = True
			menTerminChange.Enabled = True
			menTerminDelete.Enabled = True

			' Row 0 needs no restore. A position past the new end is clamped to the last row: row
			' 7 with 5 rows becomes row 4.
			If row > 0 Then
				If row < grdTermin.RowCount Then
					grdTermin.Row = row
				Else
					grdTermin.Row = (grdTermin.RowCount - 1)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Computes the highest stored order number plus one. For card orders (chkKarte, AUF_TYP 4),
	''' the numeric part after the first character is used; non-numeric numbers count as 0.
	''' </summary>
	Private Function GetNextNummer(mandantName As String, save As Boolean) As Integer
		Dim cmd As New DbCommand
		Dim nummer As Integer

		If chkKarte.Checked Then
			cmd.CommandText = "select " & _
  "max(case when isnumeric(substring(AUF_NUMMER, 2, 20)) = 1 then convert(integer, substring(AUF_NUMMER, 2, 20)) else 0 end) " & _
"from ST_AUFTRAG where" & vbTab & "AUF_TYP = 4"
		Else
			cmd.CommandText = "select " & _
  "max(case when isnumeric(AUF_NUMMER) = 1 then convert(integer, isnull(AUF_NUMMER, 0)) else 0 end) " & _
"from ST_AUFTRAG"
		End If

		nummer = DataConvert.ReadInteger(cmd.ExecuteScalar) + 1
		' Only non-card numbers being saved consult the XML interface, which can raise the result
		' but never lower it. Example: database 121, XML 125 gives 125. A missing DLL keeps the
		' database value.
		If Not chkKarte.Checked Then
			If save Then
				Try
					Dim xml_nr As Integer = XmlInterface.XmlDll.NextXml("<auftrag mandant=""" & mandantName & """ />")
					If xml_nr > nummer Then
						nummer = xml_nr
					End If
				Catch ex As DllNotFoundException
					' Ohne XmlInterface gehts auch
				End Try
			End If
		End If

		Return nummer
	End Function

#End Region

End Class
