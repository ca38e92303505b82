' Handles the patient dialog's save path, its validation, and the live linking of its form fields.
' UpdateInterface writes the patient-to-mandant links and then pushes the patient record through
' the external XML interface. Validate adds SMS, birth-year and postcode checks in front of the
' base validation. A family of change handlers keeps the derived fields (address name, long and
' short salutation, town, categories and tariffs) in step with what the user types. The m_Save*
' fields hold the last seen value of each source field, and the handlers compare against them to
' tell whether a derived field is still automatic or was edited by hand.
Option Strict Off
Option Explicit On

Imports Priderex.Common

Partial Public Class PatientDialog
    Inherits Priderex.Control.DialogBase

    ''' <summary>
    ''' Returns True only when the mandant links were written and the external interface accepted
    ''' the patient update; every other path returns False.
    ''' </summary>
    Public Function UpdateInterface() As Boolean

        ' Each checked (FOUND) row of the mandant grid gets a link row with a fresh number from
        ' XmlDll. Any exception shows its message and aborts before the interface sync is
        ' attempted.
        Try
            If grdMandant.DataSource IsNot Nothing Then
                For Each row As DataRow In CType(grdMandant.DataSource, DataSet).Tables(0).Rows
                    If DataConvert.ReadBoolean(row("FOUND")) Then
                        Dim man_id As Integer = DataConvert.ReadInteger(row("MAN_ID"))
                        Dim ik As String = DataConvert.ReadString(row("MAN_IK"))

                        ' The number is requested for the mandant's IK before the existence test,
                        ' so it is fetched for every checked row, including ones already linked.
                        Dim number As Integer = XmlDll.NextXml("<patient mandant=""" & ik & """ />")

                        ' The IF NOT EXISTS guard makes repeated saves idempotent: an existing
                        ' pair of mandant and patient keeps its original number.
                        DbCommand.ExecuteNonQuery("IF NOT EXISTS(SELECT * FROM ST_PATIENT_MANDANT WHERE PMA_MAN_ID = " & man_id.ToString() & " AND PMA_PAT_ID = " & IdValue.ToString() & ") INSERT ST_PATIENT_MANDANT (PMA_MAN_ID, PMA_PAT_ID, PMA_NUMMER) SELECT " & man_id.ToString() & ", " & IdValue.ToString() & ", " & number.ToString(), True)
                    End If

                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ' The database update only happens when the default XML interface is active and the sync
        ' for the current Mandant succeeds.
        If XmlInterface.Active("default") Then

            If XmlInterface.SyncPatient(Mandant) Then
                ' In Express configuration without the Schnittstelle flag, the update is refused
                ' outright.
                If Config.Config.Express Then
                    If Config.Config.Schnittstelle = False Then
                        Return False
                    End If
                End If

                Try
                    ' All edited form fields go to DbPatient.Update together with m_SaveKey. A
                    ' missing native DLL is swallowed and falls through to the final Return False.
                    If Database.DbPatient.Update(IdValue, m_SaveKey, txtNachname.Text, txtVorname.Text, calGeburtsdatum.Value, cboGeschlecht.Value, cboTitel.Text, cboNamenszusatz.Text, txtTelefon.Text, _
                                                 cboKategorie.Value, cboTarif.Value, txtText.Text, cboAnredeKurz.Text, txtAnredeLang.Text, txtName.Text, txtZusatz.Text, txtStrasse.Text, txtLand.Text, cboPlz.Text, txtOrt.Text, txtMobil.Text, _
                                                 txtFirma.Text, txtFax.Text, txtEmail.Text, txtVersichertennummer.Text, txtVersichertenstatus.Text, txtKasseIK.Text, txtKasseName.Text) = True Then
                        Return True
                    End If
                Catch ex As DllNotFoundException
                End Try
            End If
        End If

        Return False
    End Function


    ''' <summary>
    ''' Prüft, ob Mobilfunknummer vorhanden ist, bevor die SMS-Option aktiviert wird
    ''' </summary>
    Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean

        ' SMS checks run only when SMS settings are active and at least one SMS option is ticked.
        ' The landline number stands in when no mobile number is entered.
        Dim objDb As New Database.DbShortMessageSettings
        If objDb.Aktiv Then
            If chkSmsEinzel.Checked OrElse chkSmsGruppe.Checked Then
                ' Fall: Patient hat noch keine Mobilfunknummer hinterlegt
                Dim rufnummer As String = txtMobil.Text
                If rufnummer = "" Then
                    rufnummer = txtTelefon.Text
                End If
                If Database.DbShortMessageSettings.IsValid(rufnummer) = False Then

                    ' Answering anything other than Yes cancels the save. Yes lets an invalid
                    ' number through.
                    If (MessageBox.Show("Sie haben die SMS-Erinnerung eingeschaltet, aber keine gültige Mobilfunknummer angegeben. Wollen Sie " & Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " dennoch speichern?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes) Then
                        Return False
                    End If
                End If
            End If
        End If

        ' A birth date in the current year needs explicit confirmation, and No is the default
        ' button. Without showMessage the check fails silently, so unattended validation never
        ' accepts such a date.
        If calGeburtsdatum.Value > Nothing AndAlso calGeburtsdatum.Value.Year = Today.Year Then
            If showMessage Then
                If MessageBox.Show("Sie haben " & Today.Year.ToString() & " als Geburtsjahr eingeben. Wollen Sie das Geburtsjahr so übernehmen?", "Geburtsdatum", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    calGeburtsdatum.Focus()
                    Return False
                End If

            Else
                Return False
            End If
        End If

        ' When postcode text has been typed, the Required flag is lifted for the base validation,
        ' so that check does not count the postcode as missing. The saved value is put back
        ' afterwards so later validations see the original setting.
        Dim saveRequired As Boolean = cboPlz.Required
        If cboPlz.Required AndAlso cboPlz.Text > "" Then cboPlz.Required = False

        Validate = MyBase.Validate(showMessage)

        cboPlz.Required = saveRequired

    End Function

    ''' <summary>
    ''' Je nach gültiger Rufnummer werden die SMS-Optionen enabled bzw. disabled
    ''' </summary>
    Private Sub EnableSMS()

        ' Uses the same mobile-then-landline fallback as Validate, so the enabled state matches
        ' what Validate would accept.
        Dim rufnummer As String = txtMobil.Text
        If rufnummer = "" Then
            rufnummer = txtTelefon.Text
        End If
        If Database.DbShortMessageSettings.IsValid(rufnummer) = False Then
            chkSmsEinzel.Enabled = False
            chkSmsGruppe.Enabled = False
            ' Only new patients (no IdValue) have their SMS options unticked. Existing patients
            ' keep their stored ticks but cannot change them while the number is invalid.
            If Me.IdValue Is Nothing Then
                chkSmsEinzel.Checked = False
                chkSmsGruppe.Checked = False
            End If
        Else
            chkSmsEinzel.Enabled = True
            chkSmsGruppe.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Runs the dbcCheckJoinPatienten scalar for the patient pair. Zero means the duplicate merge
    ''' may proceed. Any other count shows the mandant-mismatch notice and returns False.
    ''' </summary>
    Private Function CheckJoinPatienten(ByVal own_id As Object, ByVal join_id As Object) As Boolean

        dbcCheckJoinPatienten.GetParameter("@pat_id").ValueObject = own_id
        dbcCheckJoinPatienten.GetParameter("@dublette_id").ValueObject = join_id

        Dim i As Integer = DataConvert.ReadInteger(dbcCheckJoinPatienten.ExecuteScalar())

        If i = 0 Then
            Return True
        Else
            Dim caption As String = "Patienten Dubletten bereinigen"
            CheckJoinPatienten = False
            MessageBox.Show("Der ausgewählte Patient hat vom Ziel Patient verschiedene Mandanten. Die Mandanten müssen für die Dublettenbereinigung identisch sein. " & ControlChars.NewLine & _
                        "Bitte korrigieren Sie die Mandanten der Patienten und wiederholen Sie den Vorgang. ", caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Function

    ''' <summary>
    ''' Scans every row of dtsPatienten without stopping early and returns False as soon as any
    ''' PAT_ID matches; a null Rows collection counts as not contained.
    ''' </summary>
    Private Function IsNotIn(ByVal pat_id As Integer) As Boolean

        IsNotIn = True
        If dtsPatienten.Rows Is Nothing = False Then
            For Each row As DataRow In dtsPatienten.Rows
                If DataConvert.ReadInteger(row("PAT_ID")) = pat_id Then
                    IsNotIn = False
                End If
            Next
        End If

    End Function
    ''' <summary>
    ''' Alternative Shotcuts belegen
    ''' </summary>
    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean

        ' Only Alt combinations are intercepted, and each one is routed through the toolbar click
        ' handler as if its button had been pressed. All other characters go to the base class.
        If ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "a"c
                    CommandButtonClickHandler(Me, New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnDeactivate))
                    Return True
                    ' Deaktivieren
                Case "d"c
                    ' Alt+D triggers the deactivate button.
                    CommandButtonClickHandler(Me, New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnDeactivate))
                    Return True

                Case "e"c
                    ' Alt+E triggers the Erweitert button.
                    CommandButtonClickHandler(Me, New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnErweitert))
                    Return True
            End Select
        End If

        Return MyBase.ProcessDialogChar(charCode)

    End Function


    ''' <summary>
    ''' Dispatches on the button's ImageIndex rather than its identity. A non-button toolbar item
    ''' fails the cast, and the InvalidCastException is swallowed, so nothing happens.
    ''' </summary>
    Private Sub CommandButtonClickHandler(ByVal sender As Object, ByVal e As DotNetWidgets.DotNetToolbarItemClickEventArgs) Handles barCommand.ButtonClick

        Try
            With CType(e.Button, DotNetWidgets.DotNetToolbarButtonItem)

                Select Case .ImageIndex

                    Case 3 'Valnotia
                        ' Index 3 does nothing unless the setPatientValnotia setting is on.
                        If setPatientValnotia.GetBoolean = False Then
                            Exit Sub
                        End If
                        ' An unsaved patient must be validated and inserted first. Clearing
                        ' InsertMode and reloading puts the dialog into edit mode for the new
                        ' record, so IdValue is available for the booking dialog.
                        If Me.IndexValue Is Nothing Then
                            If MessageBox.Show(Config.Config.Patient.Full1 & " muss gespeichert werden, bevor Sie eine Geburtstagsbuchung erfassen können. Wollen Sie " & Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " jetzt speichern?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                If Not Validate(True) OrElse Insert() Is Nothing Then
                                    Exit Sub
                                End If
                                InsertMode = False
                                LoadDialog()
                            Else
                                Exit Sub
                            End If
                        End If

                        ' The booking dialog is shown modally with the same TopMost state, centred
                        ' on this dialog, for the current patient id.
                        With New PatientValnotiaDialog
                            .TopMost = MyBase.TopMost
                            .StartPosition = FormStartPosition.Manual
                            .Location = GetCenter()
                            .Patient = IdValue
                            .ShowDialog()
                        End With

                    Case 4, 5

                        ' Buttons 4 and 5 pass True to Deactivate when the patient's status is
                        ' "I". On success Dirty is cleared before Abort so closing does not prompt
                        ' about unsaved changes.
                        If Deactivate(dtsPatient.GetString("PAT_STATUS") = "I") Then
                            Dirty = False
                            Abort()

                        End If
                End Select
            End With
        Catch ex As InvalidCastException
        End Try

    End Sub

    ''' <summary>
    ''' Wechselt der Mandant, so wird auch die Kategorie dem Mandanten neu zugewiesen.
    ''' </summary>
    Private Sub MandantChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMandant.ValueChanged
        Dim kat_name As String
        ' Acts only on a real mandant change. The old category name and tariff short name are read
        ' before the lists are refilled for the new mandant's IK, because refilling replaces the
        ' selected entries.
        If cboMandant.Value.ToString <> m_SaveMandant.ToString Then

            kat_name = DataConvert.ReadString(cboKategorie.GetValue("KAT_NAME"))
            dbcKategorie.GetParameter("@ik").Value = DataConvert.ReadString(cboMandant.GetValue("MAN_IK"))
            cboKategorie.Fill()

            ' An existing patient takes the category stored in its link row for the new mandant. A
            ' new patient takes the new mandant's category with the same name. For example,
            ' "Privat" under mandant 1 selects mandant 2's "Privat".
            If IdValue IsNot Nothing Then
                cboKategorie.Value = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select PMA_KAT_ID from ST_PATIENT_MANDANT where PMA_PAT_ID = " & DataConvert.Write(IdValue) & " and PMA_MAN_ID = " & DataConvert.Write(cboMandant.GetValue("MAN_ID")), True))
            Else
                cboKategorie.Value = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select KAT_ID from ST_KATEGORIE where KAT_MAN_ID = " & DataConvert.Write(cboMandant.Value) & " and KAT_NAME = " & DataConvert.Write(kat_name), True))
            End If

            kat_name = DataConvert.ReadString(cboTarif.GetValue("TAR_KURZ"))

            ' The tariff list is only usable with a mandant selected; with DBNull the tariff is
            ' disabled and cleared. The otherwise branch mirrors the category logic, matching on
            ' TAR_KURZ.
            cboTarif.Enabled = cboMandant.Value Is DBNull.Value = False
            If cboTarif.Enabled Then
                dbcTarif.GetParameter("@ik").Value = DataConvert.ReadString(cboMandant.GetValue("MAN_IK"))
                cboTarif.Fill()
                If IdValue IsNot Nothing Then
                    cboTarif.Value = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select PMA_TAR_ID from ST_PATIENT_MANDANT where PMA_PAT_ID = " & DataConvert.Write(IdValue) & " and PMA_MAN_ID = " & DataConvert.Write(cboMandant.GetValue("MAN_ID")), True))
                Else
                    cboTarif.Value = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select TAR_ID from ST_TARIF where TAR_MAN_ID = " & DataConvert.Write(cboMandant.Value) & " and TAR_KURZ = " & DataConvert.Write(kat_name), True))
                End If

            Else
                cboTarif.Clear()
            End If
            ' Updating m_SaveMandant last prevents the refill-driven value changes from re-running
            ' this logic.
            m_SaveMandant = cboMandant.Value
        End If
    End Sub

    ''' <summary>
    ''' Also subscribed to first-name and birth-date events, but it only acts when the surname
    ''' itself differs from m_SaveNachname.
    ''' </summary>
    Private Sub NachnameChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNachname.TextChanged, txtVorname.TextChanged, calGeburtsdatum.ValueChanged
        If txtNachname.Text <> m_SaveNachname Then

            SetText()

            ' A derived field is regenerated only if it is empty or still equals what the saved
            ' values produce. For example, when "Meier" becomes "Maier", an automatic address name
            ' follows, while a hand-typed one stays.
            If txtName.Text = "" OrElse txtName.Text = Database.Format.Adressname(m_SaveNachname, m_SaveVorname, m_SaveTitel, m_SaveNamenszusatz) Then
                txtName.Text = Database.Format.Adressname(txtNachname.Text, m_SaveVorname, m_SaveTitel, m_SaveNamenszusatz)
            End If

            If txtAnredeLang.Text = "" OrElse txtAnredeLang.Text = Database.Format.AnredeLang(m_SaveNachname, m_SaveTitel, m_SaveAnredeKurz, m_SaveGeschlecht) Then
                txtAnredeLang.Text = Database.Format.AnredeLang(txtNachname.Text, m_SaveTitel, m_SaveAnredeKurz, m_SaveGeschlecht)
            End If
            m_SaveNachname = txtNachname.Text
        End If
    End Sub

    Private Sub VornameChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVorname.TextChanged
        If txtVorname.Text <> m_SaveVorname Then

            SetText()

            If txtName.Text = "" OrElse txtName.Text = Database.Format.Adressname(m_SaveNachname, m_SaveVorname, m_SaveTitel, m_SaveNamenszusatz) Then
                txtName.Text = Database.Format.Adressname(m_SaveNachname, txtVorname.Text, m_SaveTitel, m_SaveNamenszusatz)
            End If

            m_SaveVorname = txtVorname.Text
        End If
    End Sub

    ''' <summary>
    ''' The short salutation depends on gender and birth date. After setting it, the long-salutation
    ''' handler is called directly, so the long form follows even if setting Text raises no
    ''' ValueChanged; its own guard prevents double work if it does.
    ''' </summary>
    Private Sub GeburtsdatumChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles calGeburtsdatum.ValueChanged
        If calGeburtsdatum.Value <> m_SaveGeburtsdatum Then

            SetText()

            If cboAnredeKurz.Text = "" OrElse cboAnredeKurz.Text = Database.Format.AnredeKurz(m_SaveGeschlecht, m_SaveGeburtsdatum) Then
                cboAnredeKurz.Text = Database.Format.AnredeKurz(m_SaveGeschlecht, calGeburtsdatum.Value)
                AnredeKurzChangedHandler(cboAnredeKurz, Nothing)
            End If

            m_SaveGeburtsdatum = calGeburtsdatum.Value
        End If
    End Sub

    Private Sub GeschlechtChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGeschlecht.ValueChanged
        ' The new short salutation is built in a local first, because the long-salutation rules
        ' below compare old and new gender values.
        If cboGeschlecht.Value.ToString <> m_SaveGeschlecht Then

            Dim anredeKurz As String = cboAnredeKurz.Text

            If cboAnredeKurz.Text = "" OrElse cboAnredeKurz.Text = Database.Format.AnredeKurz(m_SaveGeschlecht, m_SaveGeburtsdatum) Then
                anredeKurz = Database.Format.AnredeKurz(cboGeschlecht.Value.ToString, m_SaveGeburtsdatum)
            End If

            ' Switching from "D" to no gender fills an empty long salutation. Switching from none
            ' to "D" clears the generic "Sehr geehrte Damen und Herren" text so it can be rebuilt.
            If cboGeschlecht.Value.ToString = "" AndAlso m_SaveGeschlecht = "D" Then
                If txtAnredeLang.Text = "" Then
                    txtAnredeLang.Text = Database.Format.AnredeLang(m_SaveNachname, m_SaveTitel, anredeKurz, "")
                End If
            ElseIf cboGeschlecht.Value.ToString = "D" AndAlso m_SaveGeschlecht = "" AndAlso txtAnredeLang.Text = "Sehr geehrte Damen und Herren" Then
                txtAnredeLang.Text = ""
            End If

            ' m_SaveGeschlecht still holds the previous gender here, so any handler reacting to
            ' this assignment compares against the old value.
            cboAnredeKurz.Text = anredeKurz

            m_SaveGeschlecht = cboGeschlecht.Value.ToString

        End If
    End Sub

    ''' <summary>
    ''' A title change can rebuild both the address name and the long salutation, each under the
    ''' same still-automatic rule.
    ''' </summary>
    Private Sub TitelChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTitel.TextChanged
        If cboTitel.Text <> m_SaveTitel Then
            If txtName.Text = "" OrElse txtName.Text = Database.Format.Adressname(m_SaveNachname, m_SaveVorname, m_SaveTitel, m_SaveNamenszusatz) Then
                txtName.Text = Database.Format.Adressname(m_SaveNachname, m_SaveVorname, cboTitel.Text, m_SaveNamenszusatz)
            End If

            If txtAnredeLang.Text = "" OrElse txtAnredeLang.Text = Database.Format.AnredeLang(m_SaveNachname, m_SaveTitel, m_SaveAnredeKurz, m_SaveGeschlecht) Then
                txtAnredeLang.Text = Database.Format.AnredeLang(m_SaveNachname, cboTitel.Text, m_SaveAnredeKurz, m_SaveGeschlecht)
            End If
            m_SaveTitel = cboTitel.Text
        End If
    End Sub

    Private Sub NamenszusatzChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNamenszusatz.ValueChanged
        If cboNamenszusatz.Text <> m_SaveNamenszusatz Then

            If txtName.Text = "" OrElse txtName.Text = Database.Format.Adressname(m_SaveNachname, m_SaveVorname, m_SaveTitel, m_SaveNamenszusatz) Then
                txtName.Text = Database.Format.Adressname(m_SaveNachname, m_SaveVorname, m_SaveTitel, cboNamenszusatz.Text)
            End If

            m_SaveNamenszusatz = cboNamenszusatz.Text
        End If
    End Sub

    ''' <summary>
    ''' The replacement long salutation uses the gender currently selected in the combo, while the
    ''' comparison uses the saved one.
    ''' </summary>
    Private Sub AnredeKurzChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAnredeKurz.ValueChanged
        If cboAnredeKurz.Text <> m_SaveAnredeKurz Then

            If txtAnredeLang.Text = "" OrElse txtAnredeLang.Text = Database.Format.AnredeLang(m_SaveNachname, m_SaveTitel, m_SaveAnredeKurz, m_SaveGeschlecht) Then
                txtAnredeLang.Text = Database.Format.AnredeLang(m_SaveNachname, m_SaveTitel, cboAnredeKurz.Text, cboGeschlecht.Value.ToString)
            End If
            m_SaveAnredeKurz = cboAnredeKurz.Text
        End If
    End Sub

    ''' <summary>
    ''' Runs on leaving the country field. The postcode list is refilled for the new country, and
    ''' the typed postcode text is put back afterwards because Fill would otherwise replace it.
    ''' </summary>
    Private Sub LandChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLand.Leave
        If txtLand.Text <> m_SaveLand Then
            Dim plz As String = cboPlz.Text
            dbcPlz.GetParameter("@land").Value = txtLand.Text
            cboPlz.Fill()
            cboPlz.Text = plz

            m_SaveLand = txtLand.Text
        End If
    End Sub

    ''' <summary>
    ''' Looks up the town for the country and postcode pair. An empty result leaves the current town
    ''' untouched, so a manually entered town survives unknown postcodes.
    ''' </summary>
    Private Sub PlzChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPlz.ValueChanged
        plzPatient.Land = txtLand.Text
        plzPatient.Plz = cboPlz.Text
        Dim ort As String = plzPatient.Read
        If ort > "" Then txtOrt.Text = ort
    End Sub

    ''' <summary>
    ''' Repeats the lookup on leaving the postcode field, so typed postcodes that raise no
    ''' ValueChanged still fill the town.
    ''' </summary>
    Private Sub PlzLeaveHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPlz.Leave
        plzPatient.Land = txtLand.Text
        plzPatient.Plz = cboPlz.Text
        Dim ort As String = plzPatient.Read
        If ort > "" Then txtOrt.Text = ort
    End Sub

    ''' <summary>
    ''' The status cell takes its style from m_AppointmentStyles keyed by TER_STATUS. When
    ''' TER_DELETED is 1, the whole row also gets the deleted style.
    ''' </summary>
    Private Sub GridTermineFormattingRowHandler(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdTermin.FormattingRow
        If e.Row.DataRow IsNot Nothing Then

            Dim status As String = CType(e.Row.DataRow, DataRowView)("TER_STATUS").ToString
            Dim bg As Color = AppointmentStati.GetColor(status)

            e.Row.Cells("StatusDisplay").FormatStyle = m_AppointmentStyles(status)
            If DataConvert.ReadInteger(CType(e.Row.DataRow, DataRowView)("TER_DELETED")) = 1 Then
                e.Row.RowStyle = m_DeletedStyle
            End If

        End If
    End Sub

    ''' <summary>
    ''' Waiting-list rows get only the status cell style; no deleted-row style is applied here.
    ''' </summary>
    Private Sub GridWartelisteFormattingRowHandler(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdWarteliste.FormattingRow
        If e.Row.DataRow IsNot Nothing Then

            Dim status As String = CType(e.Row.DataRow, DataRowView)("TER_STATUS").ToString
            Dim bg As Color = AppointmentStati.GetColor(status)

            e.Row.Cells("StatusDisplay").FormatStyle = m_AppointmentStyles(status)
        End If
    End Sub
End Class
