' Holds the insert, load, row-editing and save logic of an order dialog. Insert writes the order
' through dbcInsert, saves its services with SaveLeistungen and then opens PatientTerminDialog. If
' that dialog is cancelled, the new order and its appointment links are undone in the database.
' When XmlInterface is active for "default" and the mode is not Express (or Schnittstelle is set),
' order numbers come from GetNextNummer and the order is also sent through the XML interface.
' LoadDialog sets m_CanEdit and fills m_Deleted, and RemoveLeistung relies on both to decide
' whether a service row may be removed and where a removed row is kept.
Imports Priderex.Common.DataConvert
Imports System.Text

Partial Public Class AuftragDialog

    Inherits Control.DialogBase

    ''' <summary>
    ''' Returns IndexValue, the key of the new order, on success. Returns Nothing when dbcInsert
    ''' reports errors, SaveLeistungen fails, the appointment dialog is not confirmed,
    ''' DbPatient.Update fails or InsertXml returns zero or less.
    ''' </summary>
    Public Overrides Function Insert() As Object

        ' True only when patient sync is on and no ST_PATIENT_MANDANT row links m_SavePatient to
        ' the chosen mandant. It is worked out before the insert but used only after the
        ' appointment dialog is confirmed.
        Dim updatePatient As Boolean

        If XmlInterface.Active("default") AndAlso XmlInterface.SyncPatient(Mandant) Then

            ' In Express mode the interface steps are skipped unless Schnittstelle is also set;
            ' every interface step in this file uses the same test.
            If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then

                ' prüfe Patient-Mandant Zuordnung
                updatePatient = ReadInteger(Common.DbCommand.ExecuteScalar("select count(1) from ST_PATIENT_MANDANT where PMA_MAN_ID = " & Write(cboMandant.Value) & " and PMA_PAT_ID = " & Write(m_SavePatient), True)) = 0

            End If

        End If

        ' Wraps the data set that dbcInsert.Execute returns, so that ResultId can be read from it.
        Dim result As New Common.DbDataSet

        ' Each insert is stamped with the user name and login time; @ik carries Mandant.
        dbcInsert.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        dbcInsert.GetParameter("@ik").Value = Mandant

        If XmlInterface.Active("default") AndAlso XmlInterface.SyncAuftrag(Mandant) Then
            If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                ' With order sync on, the typed number is replaced by the next number from
                ' GetNextNummer, and a card order gets a "K" prefix, e.g. 1234 becomes K1234.
                Dim nummer As Integer = GetNextNummer(Mandant, True)
                txtNummer.Text = nummer.ToString

                If chkKarte.Checked Then
                    txtNummer.Text = "K" & txtNummer.Text
                End If
            End If
        End If

        ' The number is passed as text, so a "K" prefix is stored as part of it.
        dbcInsert.GetParameter("@nummer").Value = txtNummer.Text
        ' A card order ignores cboTyp. Otherwise 2, 3 and 5 map to their own types, and every
        ' other value, including 1 and 4, is stored as KASSE.
        If chkKarte.Checked Then
            dbcInsert.GetParameter("@typ").ValueObject = Database.AuftragTyp.Karte
        Else
            If CInt(cboTyp.Value) = 2 Then
                dbcInsert.GetParameter("@typ").ValueObject = Database.AuftragTyp.PRIVAT
            ElseIf CInt(cboTyp.Value) = 3 Then
                dbcInsert.GetParameter("@typ").ValueObject = Database.AuftragTyp.BARVERKAUF
            ElseIf CInt(cboTyp.Value) = 5 Then
                dbcInsert.GetParameter("@typ").ValueObject = Database.AuftragTyp.BG
            Else
                dbcInsert.GetParameter("@typ").ValueObject = Database.AuftragTyp.KASSE
            End If
        End If
        dbcInsert.GetParameter("@pat_id").ValueObject = cboPatient.Value
        dbcInsert.GetParameter("@datum").ValueObject = calDatum.Value
        dbcInsert.GetParameter("@beginn").ValueObject = m_Beginn
        dbcInsert.GetParameter("@anzahl").ValueObject = numAnzahl.Value
        dbcInsert.GetParameter("@dringlich").ValueObject = chkDringlich.Checked
        dbcInsert.GetParameter("@entlass").ValueObject = chkEntlass.Checked
        dbcInsert.GetParameter("@extern").ValueObject = m_Extern
        ' The previous-count, frequency and travel-time parameters are set only when their control
        ' is visible or the house call is checked; otherwise they keep whatever value dbcInsert
        ' already holds.
        If numBisher.Visible() Then
            dbcInsert.GetParameter("@bisher").ValueObject = numBisher.Value
        End If
        If numFrequenzVon.Visible() Then
            dbcInsert.GetParameter("@frequenzvon").ValueObject = numFrequenzVon.Value
        End If
        If numFrequenzBis.Visible() Then
            dbcInsert.GetParameter("@frequenzbis").ValueObject = numFrequenzBis.Value
        End If
        dbcInsert.GetParameter("@hausbesuch").ValueObject = chkHausbesuch.Checked
        If chkHausbesuch.Checked Then
            dbcInsert.GetParameter("@wegezeit").ValueObject = numWegezeit.Value
        End If
        dbcInsert.GetParameter("@text").Value = txtText.Text
        dbcInsert.GetParameter("@tar_id").ValueObject = cboTarif.Value

        result.DataSet = dbcInsert.Execute

        If Not dbcInsert.HasErrors Then
            ' The ResultId from the insert becomes IndexValue, which the appointment dialog, the
            ' rollback batch and the XML data all use.
            IndexValue = result.GetInteger("ResultId")

            ' If SaveLeistungen returns False, Nothing is returned and the order row written above
            ' is left in place.
            If SaveLeistungen() Then

                ' The appointment dialog takes over this dialog's TopMost setting and opens at
                ' GetCenter.
                Dim Dialog As New PatientTerminDialog
                Dialog.TopMost = TopMost
                Dialog.Auftrag = IndexValue
                Dialog.StartPosition = FormStartPosition.Manual
                Dialog.Location = GetCenter()

                ' If planning is not confirmed, one batch undoes the new order. Type-2
                ' appointments tied to it go back to type 1 with order and sync columns cleared,
                ' and type-4 appointments linked through ST_TERMIN_GRUPPE get their sync columns
                ' reset. The group links are then cleared, and finally the services and the order
                ' row are deleted, in that order.
                If Dialog.ShowDialog() <> DialogResult.OK Then

                    ' alle neu geplanten Termine freigeben
                    Common.DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET " &
                                                     "TER_AUF_ID = NULL, " &
                                                     "TER_AUF_NUMMER = NULL, " &
                                                     "TER_AUF_ANZAHL = NULL, " &
                                                     "TER_AUF_COUNT = NULL, " &
                                                     "TER_MAN_ID = NULL, " &
                                                     "TER_TYP = 1, " &
                                                     "TER_NUMMER = NULL, " &
                                                     "TER_SYNC_STATUS = 0, " &
                                                     "TER_SYNC_SENT = NULL, " &
                                                     "TER_SYNC_RECEIVED = NULL , " &
                                                     "Modified = 2 " &
                                                     "WHERE TER_TYP = 2 AND TER_AUF_ID = " & CInt(IndexValue) & ";" &
                                                     "UPDATE ST_TERMIN SET " &
                                                     "TER_SYNC_STATUS = 0, " &
                                                     "TER_SYNC_SENT = NULL, " &
                                                     "TER_SYNC_RECEIVED = NULL, " &
                                                     "Modified = 2 " &
                                                     "FROM ST_TERMIN " &
                                                     "JOIN ST_TERMIN_GRUPPE ON ST_TERMIN_GRUPPE.TER_ID = ST_TERMIN.TER_ID " &
                                                     "WHERE ST_TERMIN.TER_TYP = 4 And ST_TERMIN_GRUPPE.TER_AUF_ID = " & CInt(IndexValue) & ";" &
                                                     "UPDATE ST_TERMIN_GRUPPE Set " &
                                                     "TER_AUF_ID = NULL, " &
                                                     "TER_AUF_NUMMER = NULL, " &
                                                     "TER_AUF_ANZAHL = NULL, " &
                                                     "TER_AUF_COUNT = NULL, " &
                                                     "TER_NUMMER = NULL " &
                                                     "WHERE TER_AUF_ID = " & CInt(IndexValue) & ";" &
                                                     "DELETE FROM ST_AUFTRAG_LEISTUNG WHERE ALE_AUF_ID = " & CInt(IndexValue) & ";" &
                                                     "DELETE FROM ST_AUFTRAG WHERE AUF_ID = " & CInt(IndexValue), True)

                    ' Nothing tells the caller that no order remains.
                    Return Nothing

                End If

                ' Reached only after the appointments are confirmed, so the patient update and the
                ' XML push happen only for an order that is kept.
                If XmlInterface.Active("default") Then

                    If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                        Try
                            ' Uses the mapping check made before the insert.
                            If updatePatient Then
                                If Not Database.DbPatient.Update(cboPatient.Value) Then
                                    Return Nothing
                                End If
                            End If

                            ' Card orders are never sent through the XML interface.
                            If Not chkKarte.Checked AndAlso XmlInterface.SyncAuftrag(Mandant) Then
                                ' Both the key and the data string are prefixed with an XML
                                ' declaration that names iso8859-1 as the encoding.
                                Dim AuftragKey As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlAuftrag.FormatKey(Mandant, txtNummer.Text)
                                ' cboTyp 2 maps to 1, 3 maps to 2 and anything else to 0;
                                ' FormatData receives both the raw cboTyp value and this mapped
                                ' value.
                                Dim tempTyp As Integer = 0

                                If CInt(cboTyp.Value) = 2 Then
                                    tempTyp = 1
                                ElseIf CInt(cboTyp.Value) = 3 Then
                                    tempTyp = 2
                                End If

                                Dim AuftragData As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlAuftrag.FormatData(IndexValue, Mandant, txtNummer.Text, calDatum.Value, m_Beginn, CInt(cboTyp.Value), tempTyp,
                                                                                           chkDringlich.Checked, chkEntlass.Checked, txtText.Text, cboTarif.Value, cboTarif.Text,
                                                                                           cboPatient.Value, numAnzahl.Value, chkHausbesuch.Checked, False)
                                ' A 1000-character buffer for the interface message; its capacity
                                ' is passed as the buffer size.
                                Dim Message As StringBuilder = New StringBuilder(1000)
                                ' A positive result returns IndexValue. Otherwise Nothing is
                                ' returned, while the order, its services and its appointments
                                ' stay saved.
                                If XmlInterface.XmlDll.InsertXml(AuftragKey, AuftragData, Message, Message.Capacity) > 0 Then
                                    Return IndexValue
                                Else
                                    Return Nothing
                                End If
                            End If
                        Catch ex As DllNotFoundException
                            'xml dll is not installed, ignore error
                        End Try
                    End If

                End If

                ' Reached when the interface is inactive, the order is a card, order sync is off,
                ' or the XML DLL is missing, because the DllNotFoundException is swallowed and the
                ' code falls through to here.
                Return IndexValue

            End If

        End If

        ' Reached when dbcInsert reported errors or SaveLeistungen returned False.
        Return Nothing

    End Function

    ''' <summary>
    ''' Loads the order whose key is IndexValue into the controls. It then locks what may no longer
    ''' change: the mandant, the patient, a saved tariff under the interface and, for synced orders
    ''' that already have services, the service list.
    ''' </summary>
    Public Overrides Sub LoadDialog()

        ' Clearing first ensures no rows from an earlier load remain before dbcLoad refills the
        ' set.
        dtsAuftrag.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue

        dbcLoad.Fill(dtsAuftrag.DataSet)

        cboMandant.Value = dtsAuftrag.GetInteger("AUF_MAN_ID")
        cboMandant.Required = False

        ' In Express mode, or when cboMandant has exactly two entries, the mandant panel is
        ' hidden; otherwise it stays visible but disabled.
        If Config.Config.Express OrElse cboMandant.Count = 2 Then
            panMandant.Visible = False
        Else
            cboMandant.Enabled = False
        End If

        txtNummer.Text = dtsAuftrag.GetString("AUF_NUMMER")
        calDatum.Value = dtsAuftrag.GetDateTime("AUF_DATUM")
        m_Beginn = dtsAuftrag.GetDateTime("AUF_BEGINN")
        cboPatient.Value = dtsAuftrag.GetInteger("AUF_PAT_ID")
        ' The minimum is dropped to 0 first so the stored count is always accepted; the real
        ' minimum is set further down, once AUF_OFFEN has been read.
        numAnzahl.Minimum = 0
        numAnzahl.Value = dtsAuftrag.GetInteger("AUF_ANZAHL")
        chkHausbesuch.Checked = dtsAuftrag.GetBoolean("AUF_HAUSBESUCH")
        txtText.Text = dtsAuftrag.GetString("AUF_TEXT")
        ' cboTyp is set from AUF_TYP read as a string, while the card check below compares the
        ' same column as an integer with AuftragTyp.Karte.
        cboTyp.Value = dtsAuftrag.GetString("AUF_TYP")
        cboTarif.Value = dtsAuftrag.GetInteger("AUF_TAR_ID")

        If chkHausbesuch.Checked Then
            numWegezeit.Value = dtsAuftrag.GetInteger("AUF_WEGEZEIT")
        End If

        ' Mirrors Insert, where the previous count is written only while numBisher is visible.
        If numBisher.Visible() Then
            numBisher.Value = dtsAuftrag.GetInteger("AUF_BISHER")
        End If
        chkDringlich.Checked = dtsAuftrag.GetBoolean("AUF_DRINGLICH")
        chkEntlass.Checked = dtsAuftrag.GetBoolean("AUF_ENTLASS")

        ' Columns without a control of their own are kept in members.
        m_Extern = dtsAuftrag.GetInteger("AUF_EXTERN")
        m_Frequenzart = dtsAuftrag.GetString("AUF_FREQUENZART")
        m_Voranschlag = dtsAuftrag.GetDecimal("AUF_VORANSCHLAG")
        m_Zuzahlung = dtsAuftrag.GetDecimal("AUF_ZUZAHLUNG")
        m_ZuzStatus = dtsAuftrag.GetInteger("AUF_ZUZ_STATUS")
        m_ZuzBetrag = dtsAuftrag.GetDecimal("AUF_ZUZ_BETRAG")
        m_Blanko = dtsAuftrag.GetBoolean("AUF_BLANKO")
        m_BlankoGelb = dtsAuftrag.GetInteger("AUF_BLANKO_GELB")
        m_BlankoRot = dtsAuftrag.GetInteger("AUF_BLANKO_ROT")
        m_BlankoExtern = dtsAuftrag.GetInteger("AUF_BLANKO_EXTERN")

        ' Runs the patient-change logic once for the loaded patient, with Nothing as the event
        ' arguments.
        PatientChangedHandler(cboPatient, Nothing)

        ' The card state is taken from AUF_TYP only when setKarte is on, and is then locked. A
        ' card order also has its tariff disabled and not required, matching Save, which asks for
        ' no tariff on cards.
        If setKarte.GetBoolean Then
            chkKarte.Checked = dtsAuftrag.GetInteger("AUF_TYP") = Database.AuftragTyp.Karte
            chkKarte.Enabled = False
            If chkKarte.Checked Then
                cboTarif.Enabled = False
                cboTarif.Required = False
            End If
        End If

        ' Runs after the type and card state are loaded, because both are set above.
        CheckTypDringlichEntlass()

        ' der Patient kann nicht mehr geändert werden
        cboPatient.Enabled = False
        cboPatient.Required = False
        btnPatientNeu.Visible = False
        btnPatientSuche.Visible = False
        ' statt dessen kann man den Patienten jetzt öffnen
        btnOpenPatient.Left = btnPatientNeu.Left
        btnOpenPatient.Visible = True

        ' bei Schnittstelle und gespeichertem Tarif kann der Tarif nicht mehr geändert werden
        If XmlInterface.Active("default") AndAlso XmlInterface.SyncAuftrag(Mandant) Then
            If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                ' A tariff counts as saved only when its value is neither Nothing nor DBNull, the
                ' same test that Save uses.
                If Not cboTarif.Value Is Nothing AndAlso Not cboTarif.Value Is DBNull.Value Then
                    cboTarif.Enabled = False
                    cboTarif.Required = False
                End If
            End If
        End If

        ' numAnzahl.Minimum becomes AUF_ANZAHL minus AUF_OFFEN, so the count cannot drop below the
        ' part that is no longer open; e.g. 10 with 4 open gives a minimum of 6.
        Dim offen As Integer = dtsAuftrag.GetInteger("AUF_OFFEN")
        Dim state As String = dtsAuftrag.GetString("AUF_STATUS")

        ' Only the status "V" checks the completeness box.
        chkVollstaendig.Checked = state = "V"
        chkVollstaendig.Enabled = True

        numFrequenzVon.Value = dtsAuftrag.GetInteger("AUF_FREQUENZVON")
        numFrequenzBis.Value = dtsAuftrag.GetInteger("AUF_FREQUENZBIS")

        numAnzahl.Minimum = dtsAuftrag.GetInteger("AUF_ANZAHL") - offen

        ' FillLeistungen must run before the grdLeistung.RowCount test below.
        FillLeistungen()

        ' prüfe, ob die Leistungen geändert werden dürfen
        If Not chkKarte.Checked AndAlso XmlInterface.Active("default") AndAlso XmlInterface.SyncAuftrag(Mandant) Then
            If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                ' A synced, non-card order that already has services gets m_CanEdit False. Its
                ' house-call, group, context-menu and count controls are locked, and its earlier
                ' removed service rows are loaded into m_Deleted so RemoveLeistung can add to
                ' them. Every other path sets m_CanEdit True.
                If grdLeistung.RowCount > 0 Then
                    m_CanEdit = False

                    chkHausbesuch.Enabled = False
                    btnAddLeistungsgruppe.Enabled = False
                    grdLeistung.ContextMenu = Nothing
                    numAnzahl.Enabled = False

                    Common.DbCommand.Fill(m_Deleted.DataSet, "Select * FROM ST_AUFTRAG_LEISTUNG_DELETED WHERE ALE_AUF_ID = " & IndexValue.ToString, True)
                Else
                    m_CanEdit = True
                End If
            Else
                m_CanEdit = True
            End If
        Else
            m_CanEdit = True
        End If

        FillTermine()

        ' Set only after all fields and grids are filled.
        m_CheckHausbesuch = True

        ' Blanko orders hide the add and remove buttons, including btnAddLeistungsgruppe, which
        ' may already have been disabled above.
        If m_Blanko Then
            btnAddLeistung.Visible = False
            btnAddLeistungsgruppe.Visible = False
            btnRemove.Visible = False
        End If

    End Sub

    Protected Overrides Function LoadLayout() As String

        ' The layout is looked up by the form's Name.
        Return Database.DbLayout.LoadLayout(Name)

    End Function

    ''' <summary>
    ''' Moves the selected service row by direction through MoveValue, rebinds the grid and
    ''' reselects the row at its new index. With no selection the grid is still rebound, and the
    ''' selection stays Nothing.
    ''' </summary>
    Private Sub MoveLeistung(ByVal direction As Integer)

        If grdLeistung.RowCount > 0 Then
            Dim index = grdLeistung.SelectedIndex
            If Not index Is Nothing Then
                index = dtsAuftragLeistung.MoveValue(index, direction)
            End If
            grdLeistung.DataSource = dtsAuftragLeistung.DataSet
            grdLeistung.SelectedIndex = index
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected service row. When m_CanEdit is False on a saved order, only
    ''' group-planned rows may go, and never the last one. Planned appointments can block the
    ''' removal, or turn it into marking the row as fully planned.
    ''' </summary>
    Private Sub RemoveLeistung()

        If grdLeistung.RowCount > 0 Then

            Dim index = grdLeistung.SelectedIndex

            If Not index Is Nothing Then

                ' SelectedIndex is treated as 1-based here: index 1 reads Rows(0).
                If Not m_CanEdit And Not InsertMode Then

                    ' Rows with ALE_LGR_ID 0 were not planned through a service group and cannot
                    ' be removed while editing is locked.
                    If ReadInteger(dtsAuftragLeistung.Rows(CInt(index) - 1).Item("ALE_LGR_ID")) = 0 Then
                        MessageBox.Show(
                            "Diese Leistung kann nicht entfernt werden, da sie nicht über " +
                            Config.Config.Leistungsgruppe.U4 & " " &
                            Config.Config.Leistungsgruppe.S1 +
                            " geplant wurde." & vbCrLf & vbCrLf &
                            "Die Leistungen für " & Config.Config.Auftrag.A4 & " " &
                            Config.Config.Auftrag.S4 +
                            " können daher nur in Starke Praxis geändert werden.",
                            "Schnittstelle",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information
                        )
                        Return
                    Else
                        ' The only remaining row cannot be removed while editing is locked.
                        If grdLeistung.RowCount = 1 Then
                            MessageBox.Show("Die Leistung kann nicht entfernt werden, da sie die einzige Leistung ist." & vbCrLf & vbCrLf &
                                            "Bitte ändern Sie die Leistungen für " & Config.Config.Auftrag.A4 & " " & Config.Config.Auftrag.S4 & " in Starke Praxis.",
                                            "Schnittstelle",
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Information)
                            Return
                        End If
                    End If
                End If

                ' When the row's open count is below numAnzahl, dbcCheckAuftragLeistung runs for
                ' this order and service; e.g. with numAnzahl 10, an open count of 7 triggers the
                ' check and 10 does not.
                If grdLeistung.GetValue("ALE_OFFEN") IsNot DBNull.Value Then
                    If ReadInteger(grdLeistung.GetValue("ALE_OFFEN")) < numAnzahl.Value Then

                        ' prüfen, ob durch Löschen Termine freigegeben werden
                        dbcCheckAuftragLeistung.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
                        dbcCheckAuftragLeistung.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
                        dbcCheckAuftragLeistung.GetParameter("@auf_id").ValueObject = IndexValue
                        dbcCheckAuftragLeistung.GetParameter("@lei_id").ValueObject = grdLeistung.GetValue("ALE_REF_ID")

                        dbcCheckAuftragLeistung.Execute()

                        ' An error from the check keeps the row. If it still has open units,
                        ' ALE_ANZAHL is cut by them and ALE_OFFEN is set to 0, e.g. 10 with 3 open
                        ' becomes 7 with 0 open.
                        If dbcCheckAuftragLeistung.HasErrors Then
                            With dtsAuftragLeistung.Rows(CInt(index) - 1)
                                If CInt(.Item("ALE_OFFEN")) > 0 Then
                                    MessageBox.Show("Es sind bereits Termine für diese Leistung geplant, die Leistung kann daher nicht entfernt werden. Die Leistung wird als vollständig geplant gekennzeichnet.", "Leistung " & grdLeistung.GetValue("ALE_REF_KURZ").ToString & " entfernen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    .Item("ALE_ANZAHL") = CInt(.Item("ALE_ANZAHL")) - CInt(.Item("ALE_OFFEN"))
                                    .Item("ALE_OFFEN") = 0
                                Else
                                    MessageBox.Show("Diese Leistung kann nicht gelöscht werden, weil sie bereits vollständig geplant wurde.", "Leistung entfernen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End With
                            Exit Sub
                        End If
                    End If
                ElseIf Not IndexValue Is Nothing AndAlso ReadInteger(Common.DbCommand.ExecuteScalar("select count(*) from ST_TERMIN where TER_AUF_ID = " & Write(IndexValue) & " and TER_DELETED <> 1", True)) > 0 Then
                    ' With ALE_OFFEN null, a saved order that has any appointment whose
                    ' TER_DELETED is not 1 blocks the removal.
                    MessageBox.Show("Es sind bereits Termine für " & Config.Config.Auftrag.A4 & " " & Config.Config.Auftrag.S4 & " geplant, die Leistung kann daher nicht entfernt werden.", "Leistung " & grdLeistung.GetValue("ALE_REF_KURZ").ToString & " entfernen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' Leistung in die Deleted Liste kopieren
                If Not InsertMode And Not m_CanEdit Then
                    ' For a locked saved order, the row is copied into m_Deleted, filled by
                    ' LoadDialog, before RemoveValue takes it out of dtsAuftragLeistung.
                    With dtsAuftragLeistung.Rows(CInt(index) - 1)

                        Dim deletedRow As DataRow = m_Deleted.NewRow
                        deletedRow.Item("ALE_AUF_ID") = IndexValue
                        deletedRow.Item("ALE_LEI_ID") = .Item("ALE_LEI_ID")
                        deletedRow.Item("ALE_LEI_KURZ") = .Item("ALE_LEI_KURZ")
                        deletedRow.Item("ALE_LGR_ID") = .Item("ALE_LGR_ID")
                        deletedRow.Item("ALE_LGR_KURZ") = .Item("ALE_LGR_KURZ")
                        deletedRow.Item("ALE_LEI_VORBEREITUNG") = .Item("ALE_LEI_VORBEREITUNG")
                        deletedRow.Item("ALE_LGR_VARIABEL") = .Item("ALE_LGR_VARIABEL")
                        deletedRow.Item("ALE_ANZAHL") = .Item("ALE_ANZAHL")
                        deletedRow.Item("ALE_OFFEN") = .Item("ALE_OFFEN")
                        deletedRow.Item("ALE_DAUER") = .Item("ALE_DAUER")
                        m_Deleted.Rows.Add(deletedRow)
                    End With
                End If

                ' RemoveValue gets the ALE_FOLGE column and the same index; the grid is then
                ' rebound and its first row selected.
                dtsAuftragLeistung.RemoveValue("ALE_FOLGE", index)
                grdLeistung.DataSource = dtsAuftragLeistung.DataSet
                grdLeistung.SelectFirst()

            End If

        End If

    End Sub

    ''' <summary>
    ''' When a non-card order has a required but empty tariff, asks the user to confirm saving
    ''' without one before the base save runs.
    ''' </summary>
    Protected Overrides Function Save() As Control.DialogBaseResult

        If Not chkKarte.Checked Then 'Karte verlangt keinen Tarif
            If cboTarif.Required Then
                If cboTarif.Value Is Nothing OrElse cboTarif.Value Is DBNull.Value Then
                    ' Required is cleared for the moment so that Validate(True) checks every other
                    ' field without failing on the tariff.
                    cboTarif.Required = False
                    If Not Validate(True) Then
                        cboTarif.Required = True
                        ' Returns -1 without calling MyBase.Save, after Required has been
                        ' restored.
                        Return -1
                    End If
                    ' The default button is No (Button2), so pressing Enter does not save an order
                    ' without a tariff.
                    If MessageBox.Show("Es ist kein Tarif angegeben." & vbCrLf &
                                   "Ohne Tarif kann " & Config.Config.Auftrag.A1 & " " & Config.Config.Auftrag.S1 & " in der Schnittstelle nicht zugeordnet werden." & vbCrLf &
                                   "Wollen Sie " & Config.Config.Auftrag.A1 & " " & Config.Config.Auftrag.S1 & " dennoch ohne Tarif speichern?",
                                   Text,
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        cboTarif.Required = True
                        Return -1
                    End If
                End If
            End If
        End If

        ' After a Yes, cboTarif.Required is still False when MyBase.Save runs.
        Return MyBase.Save

    End Function

End Class
