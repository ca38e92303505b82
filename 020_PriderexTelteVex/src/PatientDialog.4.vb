' Loads, inserts and updates a patient record together with its address row, client (Mandant)
' assignment, category and tariff, and handles the optional XML interface and HL7 export. Insert
' and Update copy the control values into command parameters and execute them; on success both
' write the address through UpdateAdresse. UpdateAdresse needs the ADR_ID held in dtsAdresse, so
' dtsAdresse must be filled first. LoadDialog fills the controls from dtsPatient and dtsAdresse
' and stores snapshot values such as m_SaveKategorie, which Update later compares against. The
' grid layout is saved and loaded per form name through DbLayout.
Imports System.Data.SqlClient
Imports Priderex.Common
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Database

Partial Public Class PatientDialog
  Inherits Priderex.Control.DialogBase

#Region " Insert "

  ''' <summary>
  ''' Returns IndexValue (the new id paired with the client IK) on success. Returns Nothing when the
  ''' patient insert fails, when the address update fails, or when the external InsertXml call
  ''' reports 0 or less. In that last case the database row has already been written.
  ''' </summary>
  Public Overrides Function Insert() As Object
    Dim dtsInsert As New DbDataSet

    dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    ' The number stays empty unless the XML interface is active for "default" and syncs this
    ' client. In that case the external library issues the next number; if the library is missing,
    ' DllNotFoundException is swallowed and the number stays empty.
    dbcInsert.GetParameter("@nummer").Value = ""
    If XmlInterface.Active("default") AndAlso XmlInterface.SyncPatient(Mandant) Then
      ' The test passes when Express is off, or when Schnittstelle is on. For example, Express on
      ' with Schnittstelle off skips both number generation and the later XML insert.
      If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
        'Patientennummer generieren
        Try
          ' The request is a one-element XML fragment whose mandant attribute carries the selected
          ' client's IK as text.
          Dim luInr As Integer = XmlDll.NextXml("<patient mandant="""  _
            & DataConvert.ReadString(cboMandant.GetValue("MAN_IK")) & """ />")
          dbcInsert.GetParameter("@nummer").Value = luInr.ToString
        Catch ex As DllNotFoundException
        End Try
      End If
    End If
    dbcInsert.GetParameter("@nachname").Value = txtNachname.Text
    dbcInsert.GetParameter("@vorname").Value = txtVorname.Text
    dbcInsert.GetParameter("@geburtsdatum").ValueObject = calGeburtsdatum.Value
    dbcInsert.GetParameter("@geschlecht").ValueObject = cboGeschlecht.Value
    dbcInsert.GetParameter("@titel").Value = cboTitel.Text
    dbcInsert.GetParameter("@namenszusatz").Value = cboNamenszusatz.Text
    dbcInsert.GetParameter("@telefon").Value = txtTelefon.Text
    dbcInsert.GetParameter("@kat_id").ValueObject = cboKategorie.Value
    dbcInsert.GetParameter("@tar_id").ValueObject = cboTarif.Value
    dbcInsert.GetParameter("@text").Value = txtText.Text
    dbcInsert.GetParameter("@ik").ValueObject = cboMandant.GetValue("MAN_IK")
    dbcInsert.GetParameter("@smseinzel").ValueObject = chkSmsEinzel.Checked
    dbcInsert.GetParameter("@smsgruppe").ValueObject = chkSmsGruppe.Checked
    dbcInsert.GetParameter("@vnummer").Value = txtVersichertennummer.Text
    dbcInsert.GetParameter("@vstatus").Value = txtVersichertenstatus.Text
    dbcInsert.GetParameter("@kas_name").Value = txtKasseName.Text
    dbcInsert.GetParameter("@kas_ik").Value = txtKasseIK.Text

    Dim id As Integer = 0
    ' The command's result DataSet is wrapped so that ResultId, the generated patient id, can be
    ' read from it.
    dtsInsert.DataSet = dbcInsert.Execute
    If Not dbcInsert.HasErrors Then
      id = dtsInsert.GetInteger("ResultId")
      ' IndexValue is set before the address lookup below, which is keyed by Me.IdValue.
      Me.IndexValue = New Object() {id, cboMandant.GetValue("MAN_IK")}

      'Patientenadresse einfügen
      dbcGetAdresse.GetParameter("@ben_kurz").Value = DbConnection.UserName
      dbcGetAdresse.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
      dbcGetAdresse.GetParameter("@pat_id").ValueObject = Me.IdValue
      ' Loading the address row here puts ADR_ID into dtsAdresse; UpdateAdresse reads that value
      ' as its @id parameter.
      dbcGetAdresse.Fill(dtsAdresse.DataSet)
      If Me.UpdateAdresse Then
        If XmlPatient.HL7Active Then
          XmlPatient.ExportHL7(Me.IdValue)
        End If

        ' This is the same gate used for number generation, so the XML insert runs only in the
        ' configurations that also requested a number.
        If XmlInterface.Active("default") AndAlso XmlInterface.SyncPatient(Mandant) Then
          If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
            Try
              Dim lsKey As String = _
                "<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbCrLf + _
                XmlPatient.FormatKey(DataConvert.ReadString(cboMandant.GetValue("MAN_IK")), _
                txtNachname.Text, _
                txtVorname.Text, _
                calGeburtsdatum.Value, False)
              Dim lsData As String = _
                 "<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbCrLf + _
                 XmlPatient.FormatData(DataConvert.ReadString(cboMandant.GetValue("MAN_IK")), _
                    txtNachname.Text, _
                    txtVorname.Text, _
                    calGeburtsdatum.Value, _
                    cboGeschlecht.Value, _
                    cboTitel.Text, _
                    cboNamenszusatz.Text, _
                    txtTelefon.Text, cboKategorie.GetValue("KAT_NAME"), _
                    cboTarif.GetValue("TAR_KURZ"), txtText.Text, _
                    cboAnredeKurz.Text, txtAnredeLang.Text, _
                    txtName.Text, txtZusatz.Text, _
                    txtStrasse.Text, txtLand.Text, _
                    cboPlz.Text, txtOrt.Text, txtMobil.Text, txtFirma.Text, _
                    txtFax.Text, txtEmail.Text, _
                    txtVersichertennummer.Text, txtVersichertenstatus.Text, _
                    txtKasseIK.Text, txtKasseName.Text)
              ' The buffer and its capacity are handed to the library as an output area of 1000
              ' characters; its contents are not read afterwards.
              Dim sbLuDll As New System.Text.StringBuilder(1000)
              Dim liRet As Integer = XmlInterface.XmlDll.InsertXml( _
                  lsKey, lsData, sbLuDll, sbLuDll.Capacity)
              If liRet > 0 Then
                Return Me.IndexValue
              Else
                Return Nothing
              End If
            Catch ex As DllNotFoundException
            End Try
          End If
        End If
        ' Reached after a successful address update when XML sync is off, is gated out, or the
        ' library could not be loaded.
        Return Me.IndexValue
      End If
    End If
    ' Reached when the patient insert reported errors or the address update failed.
    Return Nothing
  End Function

#End Region

#Region " LoadDialog "

  ''' <summary>
  ''' Fills every control from the stored patient, address and client data. Selecting the client
  ''' must happen before category and tariff are filled, because both lists and both per-client
  ''' lookups depend on it. The method ends by recording snapshot values and loading the dependent
  ''' lists.
  ''' </summary>
  Public Overrides Sub LoadDialog()
    Dim mandantKey As String

    dtsPatient.Clear()
    dbcLoad.GetParameter("@id").ValueObject = Me.IdValue
    dbcLoad.Fill(dtsPatient.DataSet)

    'Patientenmandant suchen
    ' Mandant nur, wenn es mehr als einen Eintrag in der Mandanten-Liste gibt

    cboMandant.Required = False
    ' Mandanten-IK sichern
    mandantKey = ""
    ' In Express mode, or when the client list has exactly two entries, the second entry is
    ' selected and the client panel is hidden. Otherwise the combo stays visible but disabled.
    If Config.Config.Express OrElse cboMandant.Count = 2 Then
      cboMandant.SelectSecond()
      mandantKey = DataConvert.ReadString(cboMandant.GetValue("MAN_IK"))
      ' Mandant ist nicht sichtbar
      panMandant.Visible = False
    Else
      cboMandant.Enabled = False
    End If

    If panMandant.Visible Then
      If GroupByBoxVisible Then
        ' When the group-by box is shown, the second index value is taken as the client IK.
        mandantKey = DataConvert.ReadString(Me.Id2Value)
      End If

      If mandantKey = "" Then
        ' Fallback: take the first client IK linked to this patient in ST_PATIENT_MANDANT. If no
        ' link exists, mandantKey stays empty.
        mandantKey = DataConvert.ReadString( _
          DbCommand.ExecuteScalar("SELECT TOP 1 MAN_IK FROM ST_PATIENT_MANDANT " & _
          "INNER JOIN ST_MANDANT ON PMA_MAN_ID = MAN_ID " & _
          "WHERE PMA_PAT_ID = " + Me.IdValue.ToString, True))
      End If

      ' A string comparison with "" is true for any non-empty key.
      If mandantKey > "" Then
        Dim pulDataSet As System.Data.DataSet = cboMandant.DataSource

        If Not pulDataSet Is Nothing Then
          Dim plcDataTable As DataTable = _
            pulDataSet.Tables(cboMandant.DataMember)
          If Not plcDataTable Is Nothing AndAlso _
            Not plcDataTable.Rows Is Nothing Then
            ' Searches the combo's bound table for the first row whose MAN_IK matches and selects
            ' its MAN_ID. If no row matches, the selection is left as it was.
            For Each plcRow As DataRow In plcDataTable.Rows
              If DataConvert.ReadString(plcRow("MAN_IK")) = mandantKey Then
                cboMandant.Value = plcRow("MAN_ID")
                Exit For
              End If
            Next
          End If
        End If
      End If
    End If
    If panMandant.Visible Then
      ' Rebuilds the patient's client map from MAN_ID to the FOUND flag and binds the grid to the
      ' same DataSet. If the query fails, or the panel is hidden, the client tab is removed
      ' instead.
      m_PatientMandanten.Clear()

      Dim lcDataSet As New DataSet

      dbcFillPatientMandant.GetParameter("@pat_id").ValueObject = Me.IdValue
      dbcFillPatientMandant.Fill(lcDataSet)
      If Not dbcFillPatientMandant.HasErrors Then
        For Each lcRow As DataRow In lcDataSet.Tables(0).Rows
          Dim liId As Integer = DataConvert.ReadInteger(lcRow("MAN_ID"))
          Dim llFound As Boolean = DataConvert.ReadBoolean(lcRow("FOUND"))
          m_PatientMandanten.Add(liId, llFound)
        Next
        grdMandant.DataSource = lcDataSet
      Else
        tabData.TabPages.Remove(tabMandanten)
      End If
    Else
      tabData.TabPages.Remove(tabMandanten)
    End If

    ' Category and tariff lists are filtered by the client IK; when no client was found, an empty
    ' key is passed.
    dbcKategorie.GetParameter("@ik").ValueObject = mandantKey
    cboKategorie.Fill()

    dbcTarif.GetParameter("@ik").ValueObject = mandantKey
    cboTarif.Fill()

    txtNummer.Text = dtsPatient.GetString("PAT_NUMMER")
    txtNachname.Text = dtsPatient.GetString("PAT_NACHNAME")
    txtVorname.Text = dtsPatient.GetString("PAT_VORNAME")
    calGeburtsdatum.Value = dtsPatient.GetDateTime("PAT_GEBURTSDATUM")
    cboGeschlecht.Value = dtsPatient.GetString("PAT_GESCHLECHT")
    cboTitel.Text = dtsPatient.GetString("PAT_TITEL")
    cboNamenszusatz.Text = dtsPatient.GetString("PAT_NAMENSZUSATZ")
    txtTelefon.Text = dtsPatient.GetString("PAT_TELEFON")
    ' The category comes from the patient-client link for the selected client, not from the
    ' patient row.
    cboKategorie.Value = _
      DataConvert.ReadInteger(DbCommand.ExecuteScalar( _
      "select PMA_KAT_ID from ST_PATIENT_MANDANT where PMA_PAT_ID = " + _
      DataConvert.Write(Me.IdValue) + " and PMA_MAN_ID = " + _
      DataConvert.Write(cboMandant.GetValue("MAN_ID")), True))
    ' The snapshot is compared in Update; 0 is treated there as "no category" when the
    ' confirmation text is built.
    m_SaveKategorie = DataConvert.ReadInteger(cboKategorie.Value)
    chkSmsEinzel.Checked = dtsPatient.GetBoolean("PAT_SMSEINZEL")
    chkSmsGruppe.Checked = dtsPatient.GetBoolean("PAT_SMSGRUPPE")

    cboTarif.Value = _
      DataConvert.ReadInteger(DbCommand.ExecuteScalar( _
      "select PMA_TAR_ID from ST_PATIENT_MANDANT where PMA_PAT_ID = " + _
      DataConvert.Write(Me.IdValue) + " and PMA_MAN_ID = " + _
      DataConvert.Write(cboMandant.GetValue("MAN_ID")), True))
    txtText.Text = dtsPatient.GetString("PAT_TEXT")

    dtsAdresse.Clear()
    dbcGetAdresse.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcGetAdresse.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcGetAdresse.GetParameter("@pat_id").ValueObject = Me.IdValue
    dbcGetAdresse.Fill(dtsAdresse.DataSet)

    cboAnredeKurz.Text = dtsAdresse.GetString("ADR_ANREDEKURZ")
    txtAnredeLang.Text = dtsAdresse.GetString("ADR_ANREDELANG")
    txtName.Text = dtsAdresse.GetString("ADR_NAME")
    txtZusatz.Text = dtsAdresse.GetString("ADR_ZUSATZ")
    txtStrasse.Text = dtsAdresse.GetString("ADR_STRASSE")
    txtLand.Text = dtsAdresse.GetString("ADR_LAND")
    ' An empty stored country falls back to the postal helper's current country.
    If txtLand.Text <= "" Then
      txtLand.Text = plzPatient.Land
    End If
    ' The country handler runs before PLZ and Ort are assigned, so the stored PLZ and Ort are
    ' written after whatever the handler changes.
    LandChangedHandler(txtLand, Nothing)
    cboPlz.Text = dtsAdresse.GetString("ADR_PLZ")
    txtOrt.Text = dtsAdresse.GetString("ADR_ORT")
    txtFirma.Text = dtsAdresse.GetString("ADR_FIRMA")
    txtMobil.Text = dtsAdresse.GetString("ADR_MOBIL")
    txtFax.Text = dtsAdresse.GetString("ADR_FAX")
    txtEmail.Text = dtsAdresse.GetString("ADR_EMAIL")
    txtWeb.Text = dtsAdresse.GetString("ADR_WEB")

    txtVersichertennummer.Text = dtsPatient.GetString("PAT_VNUMMER")
    txtVersichertenstatus.Text = dtsPatient.GetString("PAT_VSTATUS")
    txtKasseIK.Text = dtsPatient.GetString("PAT_KAS_IK")
    txtKasseName.Text = dtsPatient.GetString("PAT_KAS_NAME")

    SetText()
    ' The key snapshot is built with an empty client IK, unlike the key built in Insert.
    m_SaveKey = _
      "<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbCrLf + _
      XmlPatient.FormatKey("", _
      txtNachname.Text, _
      txtVorname.Text, _
      calGeburtsdatum.Value, False)
    m_SaveNachname = txtNachname.Text
    m_SaveVorname = txtVorname.Text
    m_SaveGeschlecht = cboGeschlecht.Text
    m_SaveTitel = cboTitel.Text
    m_SaveNamenszusatz = cboNamenszusatz.Text
    m_SaveAnredeKurz = cboAnredeKurz.Text

    FillTermine()
    FillWarteliste()
    FillGruppen()
    EnableSMS()

    ' Status "I" turns the deactivate button into an activate button with image 5.
    If dtsPatient.GetString("PAT_STATUS") = "I" Then
      btnDeactivate.Text = "&Aktivieren"
      btnDeactivate.ToolTipText = "Aktivieren"
      btnDeactivate.ImageIndex = 5
    End If
  End Sub

#End Region

#Region " LoadLayout "

  ''' <summary>
  ''' The layout is looked up by the form's Name, so forms that share a name share a layout.
  ''' </summary>
  Protected Overrides Function LoadLayout() As String
    Return DbLayout.LoadLayout(Me.Name)
  End Function

#End Region

#Region " OnLoad "

  Protected Overrides Sub OnLoad(e As System.EventArgs)
    'Anpassen der sichtbaren Controls
    If InsertMode Then
      ' Hidden before the base OnLoad runs, because a record that is being inserted has nothing to
      ' deactivate.
      btnDeactivate.Visible = False
    End If

    MyBase.OnLoad(e)
  End Sub

#End Region

#Region " SaveLayout "

  Protected Overrides Sub SaveLayout(xml As String)
    DbLayout.SaveLayout(Me.Name, xml)
  End Sub

#End Region

#Region " SetText "

  ''' <summary>
  ''' Builds the window caption. For example, Nachname "Muster", Vorname "Anna" and a birth date
  ''' give "Muster, Anna (date) - " followed by Patient.S1, with the date in the short date format
  ''' of the current culture. With no surname the caption is "Unbenannt - " plus S1.
  ''' </summary>
  Private Sub SetText()
    If txtNachname.Text > "" Then
      Dim ls As String = txtNachname.Text
      If txtVorname.Text > "" Then
        ls += ", " + txtVorname.Text
      End If
      ' Date.MinValue counts as "no birth date" and leaves the date part out.
      If calGeburtsdatum.Value > Date.MinValue Then
        ls += " (" + calGeburtsdatum.Value.ToShortDateString + ")"
      End If
      ls += " - " + Config.Config.Patient.S1
      Me.Text = ls
    Else
      Me.Text = "Unbenannt - " + Config.Config.Patient.S1
    End If
  End Sub

#End Region

#Region " Update "

  ''' <summary>
  ''' Writes the patient row, and the address row when the patient is not deleted. Returns False
  ''' when the user cancels the category question, when the update fails, or when the address update
  ''' fails.
  ''' </summary>
  Public Overrides Function Update() As Boolean
    dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcUpdate.GetParameter("@id").ValueObject = Me.IdValue
    dbcUpdate.GetParameter("@nachname").Value = txtNachname.Text
    dbcUpdate.GetParameter("@vorname").Value = txtVorname.Text
    dbcUpdate.GetParameter("@geburtsdatum").ValueObject = calGeburtsdatum.Value
    dbcUpdate.GetParameter("@geschlecht").ValueObject = cboGeschlecht.Value
    dbcUpdate.GetParameter("@titel").Value = cboTitel.Text
    dbcUpdate.GetParameter("@namenszusatz").Value = cboNamenszusatz.Text
    dbcUpdate.GetParameter("@telefon").Value = txtTelefon.Text
    dbcUpdate.GetParameter("@kat_id").ValueObject = cboKategorie.Value
    dbcUpdate.GetParameter("@tar_id").ValueObject = cboTarif.Value
    dbcUpdate.GetParameter("@text").Value = txtText.Text
    dbcUpdate.GetParameter("@ik").ValueObject = cboMandant.GetValue("MAN_IK")
    dbcUpdate.GetParameter("@smseinzel").ValueObject = chkSmsEinzel.Checked
    dbcUpdate.GetParameter("@smsgruppe").ValueObject = chkSmsGruppe.Checked

    ' Insurance parameters are only assigned for visible fields; for hidden fields the parameter
    ' keeps whatever value it already held.
    If txtVersichertennummer.Visible Then
      dbcUpdate.GetParameter("@vnummer").ValueObject = txtVersichertennummer.Text
    End If
    If txtVersichertenstatus.Visible Then
      dbcUpdate.GetParameter("@vstatus").ValueObject = txtVersichertenstatus.Text
    End If
    If txtKasseName.Visible Then
      dbcUpdate.GetParameter("@kas_name").ValueObject = txtKasseName.Text
    End If
    If txtKasseIK.Visible Then
      dbcUpdate.GetParameter("@kas_ik").ValueObject = txtKasseIK.Text
    End If

    ' The flag defaults to false and becomes true only if the user chooses Yes for carrying the
    ' category change over to future appointments.
    dbcUpdate.GetParameter("@kategorie").ValueObject = False
    Dim liKategorie As Integer = DataConvert.ReadInteger(cboKategorie.Value)
    ' Kategorie wurde geändert
    If liKategorie <> m_SaveKategorie Then
      dbcTermineZukunft.GetParameter("@pat_id").ValueObject = Me.IdValue
      ' Termine in der Zukunft vorhanden ?
      If DataConvert.ReadInteger(dbcTermineZukunft.ExecuteScalar()) > 0 Then
        Dim lsMessage As String = "Soll die Kategorie auch bei Terminen in der Zukunft "
        If liKategorie > 0 Then
          If m_SaveKategorie = 0 Then
            lsMessage += "eingetragen"
          Else
            lsMessage += "geändert"
          End If
        Else
          lsMessage += "entfernt"
        End If
        lsMessage += " werden?"
        Dim rc As DialogResult = MessageBox.Show(lsMessage, "Kategorie ändern", MessageBoxButtons.YesNoCancel, _
                                                 MessageBoxIcon.Question)
        Select Case rc
          Case Windows.Forms.DialogResult.Cancel
            Return False
          Case Windows.Forms.DialogResult.Yes
            dbcUpdate.GetParameter("@kategorie").ValueObject = True
        End Select
      End If
    End If

    dbcUpdate.Execute()
    If Not dbcUpdate.HasErrors Then
      Me.OnAfterUpdate()

      'Adresse updaten, nicht wenn der Status "D" = Gelöscht ist
      If dtsPatient.GetString("PAT_STATUS") <> "D" AndAlso Me.UpdateAdresse Then
        If XmlPatient.HL7Active Then
          XmlPatient.ExportHL7(Me.IdValue)
        End If
        Me.UpdateInterface()
        Return True
      Else
        Return dtsPatient.GetString("PAT_STATUS") = "D"
      End If
    End If
    Return False
  End Function

  ''' <summary>
  ''' Stores country, PLZ and Ort in the postal helper first, then updates the address row
  ''' identified by the ADR_ID loaded into dtsAdresse. The patient phone field also supplies the
  ''' address phone. Returns whether the command reported no errors.
  ''' </summary>
  Private Function UpdateAdresse() As Boolean
    'Patientenadresse updaten

    plzPatient.Land = txtLand.Text
    plzPatient.Plz = cboPlz.Text
    plzPatient.Ort = txtOrt.Text
    plzPatient.Write()

    dbcUpdateAdresse.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcUpdateAdresse.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcUpdateAdresse.GetParameter("@id").ValueObject = dtsAdresse.GetInteger("ADR_ID")

    dbcUpdateAdresse.GetParameter("@anredekurz").ValueObject = cboAnredeKurz.Text
    dbcUpdateAdresse.GetParameter("@anredelang").Value = txtAnredeLang.Text
    dbcUpdateAdresse.GetParameter("@name").Value = txtName.Text
    dbcUpdateAdresse.GetParameter("@zusatz").Value = txtZusatz.Text
    dbcUpdateAdresse.GetParameter("@strasse").Value = txtStrasse.Text
    dbcUpdateAdresse.GetParameter("@land").Value = txtLand.Text
    dbcUpdateAdresse.GetParameter("@plz").Value = cboPlz.Text
    dbcUpdateAdresse.GetParameter("@ort").Value = txtOrt.Text
    dbcUpdateAdresse.GetParameter("@telefon").Value = txtTelefon.Text
    dbcUpdateAdresse.GetParameter("@firma").Value = txtFirma.Text
    dbcUpdateAdresse.GetParameter("@mobil").Value = txtMobil.Text
    dbcUpdateAdresse.GetParameter("@fax").Value = txtFax.Text
    dbcUpdateAdresse.GetParameter("@email").Value = txtEmail.Text
    dbcUpdateAdresse.GetParameter("@web").Value = txtWeb.Text
    dbcUpdateAdresse.Execute()
    Return Not dbcUpdateAdresse.HasErrors
  End Function

#End Region

End Class
