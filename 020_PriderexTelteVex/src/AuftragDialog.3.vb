' Handles the service rows of an Auftrag record and its deletion. Service rows sit in
' dtsAuftragLeistung and can be added one at a time, added as a group, cleared, or copied from the
' patient's last Auftrag. Deleting checks for linked data first. If appointments are linked, it
' may detach them, then runs PRC_DELETE and, when XML sync is on, reverts with PRC_UNDELETE if the
' external delete is refused. Three stored-procedure commands are built lazily and kept in Shared
' fields, so every dialog instance reuses them and each caller sets all parameters before running
' one.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Priderex.Control
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Priderex.TelteVex.Config
Imports StarkePraxis

Partial Public Class AuftragDialog
    Inherits DialogBase

    Private Shared ReadOnly Property FillTerminAuftragCommand As DbCommand
        Get
            If m_FillTerminAuftragCommand Is Nothing Then
                m_FillTerminAuftragCommand = New DbCommand(CommandType.StoredProcedure, "PRC_FILL_TERMIN_AUFTRAG")
                m_FillTerminAuftragCommand.HasResult = False
                m_FillTerminAuftragCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_FillTerminAuftragCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
                m_FillTerminAuftragCommand.Parameters.Add(New DbParameter("@deleted", False))
                m_FillTerminAuftragCommand.Parameters.Add(New DbParameter("@auf_id", GetType(Integer)))
                m_FillTerminAuftragCommand.Parameters.Add(New DbParameter("@status", GetType(String)))
            End If
            Return m_FillTerminAuftragCommand
        End Get
    End Property

    ''' <summary>
    ''' Reads MAN_IK from the entry selected in cboMandant; Create passes it to the XML interface to
    ''' decide on sync and the next number.
    ''' </summary>
    Public ReadOnly Property Mandant() As String
        Get
            Return DataConvert.ReadString(cboMandant.GetValue("MAN_IK"))
        End Get
    End Property

    Public Property Patient() As Object
        Get
            Return m_Patient
        End Get
        Set(ByVal Value As Object)
            m_Patient = Value
        End Set
    End Property

    ''' <summary>
    ''' ShowErrors is off, so a failing recalc shows no message; Delete does not check HasErrors
    ''' after running it.
    ''' </summary>
    Private Shared ReadOnly Property RecalcAuftragCommand As DbCommand
        Get
            If m_RecalcAuftragCommand Is Nothing Then
                m_RecalcAuftragCommand = New DbCommand(CommandType.StoredProcedure, "PRC_RECALC_AUFTRAG")
                m_RecalcAuftragCommand.HasResult = False
                m_RecalcAuftragCommand.ShowErrors = False
                m_RecalcAuftragCommand.Parameters.Add(New DbParameter("@anm_id", GetType(Integer)))
                m_RecalcAuftragCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
            End If
            Return m_RecalcAuftragCommand
        End Get
    End Property

    Private Shared ReadOnly Property UpdateTerminAuftragCommand As DbCommand
        Get
            If m_UpdateTerminAuftragCommand Is Nothing Then
                m_UpdateTerminAuftragCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_TERMIN_AUFTRAG")
                m_UpdateTerminAuftragCommand.HasResult = False
                m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
                m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
                m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@auf_id", GetType(Integer)))
                m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Integer)))
                m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@changeStatus", GetType(Boolean)))
            End If
            Return m_UpdateTerminAuftragCommand
        End Get
    End Property

    ''' <summary>
    ''' Content serialization makes the designer save the items of the collection rather than
    ''' replace the property, which is read-only.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Editor(GetType(System.ComponentModel.Design.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property AppointmentStati() As AppointmentStatusCollection
        Get
            Return m_AppointmentStati
        End Get
    End Property

    Public Overrides Sub Activate()
        ' The tariff picker is hidden when the default XML interface is off, or in Express mode
        ' without Schnittstelle. Required is cleared so the hidden combo cannot block validation,
        ' and chkHausbesuch moves into the freed space. The lblTarif.Visible guard makes the
        ' layout change happen only once.
        If (Not XmlInterface.Active("default")) OrElse (Config.Express AndAlso Not Config.Schnittstelle) Then
            If lblTarif.Visible Then
                lblTarif.Visible = False
                cboTarif.Required = False
                cboTarif.Visible = False
                chkHausbesuch.Left = cboTarif.Left
            End If
        End If
        If Config.Express AndAlso btnAddLeistungsgruppe.Visible Then
            btnAddLeistungsgruppe.Visible = False
            menAddLeistungsgruppe.Visible = False
            menExpandLeistungsgruppe.Visible = False
        End If
    End Sub

    Private Sub AddLeistung()
        Dim dlgLeistung As New LeistungGrid()
        If Not m_CanEdit And Not InsertMode Then 'Beschränkte Leistungsauswahl (Verordnungsverlängerung)
            ' In restricted mode the picker is limited to codes found in m_Deleted, joined by
            ' pipes with a pipe at both ends. For example, rows "A" and "B" give "|A|B|".
            Dim Filter As String = "|"
            For Each Zeile As DataRow In m_Deleted.Rows
                Filter &= Zeile("ALE_LEI_KURZ").ToString & "|"
            Next
            dlgLeistung.Filter = Filter
        End If
        dlgLeistung.Caller = Me
        dlgLeistung.StartPosition = FormStartPosition.Manual
        dlgLeistung.Location = GetCenter()
        If dlgLeistung.ShowDialog = DialogResult.OK Then
            dtsLeistung.Clear()
            dbcLeistung.GetParameter("@id").ValueObject = dlgLeistung.IndexValue
            dbcLeistung.Fill(dtsLeistung.DataSet)
            ' Stops without adding anything if loading the chosen service fails.
            If dbcLeistung.HasErrors Then Return
            ' For a house-visit record and a service not marked for house visits, the user must
            ' confirm. No is the default button, and any answer but Yes stops without adding.
            If chkHausbesuch.Checked AndAlso
               Not dtsLeistung.GetBoolean("LEI_HAUSBESUCH") AndAlso
               MessageBox.Show(Config.Auftrag.Full1 & " ist ein Hausbesuch, die Leistung """ & dtsLeistung.GetString("LEI_KURZ") & """ ist aber nicht als Hausbesuch möglich." & vbCrLf & "Wollen Sie die Leistung dennoch hinzufügen?", "Leistung hinzufügen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return

            Dim Zeile As DataRow = dtsAuftragLeistung.NewRow
            ' The new row goes one past the highest ALE_FOLGE, so existing 1, 2 and 3 give 4. The
            ' grid later selects by this value.
            Zeile("ALE_FOLGE") = CInt(dtsAuftragLeistung.GetMaxValue("ALE_FOLGE")) + 1
            Zeile("ALE_LEI_KURZ") = dtsLeistung.GetString("LEI_KURZ")
            Zeile("ALE_LEI_HAUSBESUCH") = dtsLeistung.GetString("LEI_HAUSBESUCH")
            Zeile("ALE_REF_TYP") = 1 'Info "Einzelleistung"
            Zeile("ALE_REF_ID") = dtsLeistung.GetInteger("LEI_ID")
            Zeile("ALE_REF_KURZ") = Zeile("ALE_LEI_KURZ")
            Zeile("ALE_REF_NAME") = dtsLeistung.GetString("LEI_NAME")
            ' A positive LEI_EINMALIG fixes the count, so 1 gives ANZAHL 1 and OFFEN 1. Otherwise
            ' the count comes from numAnzahl, and ALE_OFFEN is set only when both LEI_VORBEREITUNG
            ' and LEI_NACHBEREITUNG are false.
            If dtsLeistung.GetInteger("LEI_EINMALIG") >= 1 Then
                Zeile("ALE_ANZAHL") = dtsLeistung.GetInteger("LEI_EINMALIG")
                Zeile("ALE_OFFEN") = dtsLeistung.GetInteger("LEI_EINMALIG")
            Else
                Zeile("ALE_ANZAHL") = numAnzahl.Value
                If Not dtsLeistung.GetBoolean("LEI_VORBEREITUNG") AndAlso
                   Not dtsLeistung.GetBoolean("LEI_NACHBEREITUNG") Then _
                   Zeile("ALE_OFFEN") = Zeile("ALE_ANZAHL")
            End If
            Zeile("ALE_DAUER") = dtsLeistung.GetString("LEI_DAUER")
            If Not m_CanEdit And Not InsertMode Then 'Uebernahme von Werten aus altem Auftrag (Verordnungsverlängerung)
                Dim OldZeile As DataRow = Nothing
                ' Searches m_Deleted from the last row to the first for the same ALE_LEI_KURZ, and
                ' takes counts, duration and group references from the row it finds. Removing that
                ' row means each entry in m_Deleted can be taken over once, and it also drops the
                ' code from the next filter.
                For i As Integer = m_Deleted.Rows.Count To 1 Step -1
                    OldZeile = m_Deleted.Rows(i - 1)
                    If OldZeile("ALE_LEI_KURZ").ToString = Zeile("ALE_LEI_KURZ").ToString Then Exit For
                    OldZeile = Nothing
                Next
                Zeile("ALE_ANZAHL") = OldZeile("ALE_ANZAHL")
                Zeile("ALE_OFFEN") = OldZeile("ALE_OFFEN")
                Zeile("ALE_DAUER") = OldZeile("ALE_DAUER")
                Zeile("ALE_LEI_ID") = OldZeile("ALE_LEI_ID")
                Zeile("ALE_LGR_ID") = OldZeile("ALE_LGR_ID")
                Zeile("ALE_LGR_KURZ") = OldZeile("ALE_LGR_KURZ")
                Zeile("ALE_LGR_KURZ") = OldZeile("ALE_LGR_KURZ")
                ' Marks the taken-over row as group-variable regardless of the old value.
                Zeile("ALE_LGR_VARIABEL") = 1
                m_Deleted.Rows.Remove(OldZeile)
            End If
            dtsAuftragLeistung.Add(Zeile)
            ' Rebinds and refreshes the grid so the new row shows, then selects the index equal to
            ' its ALE_FOLGE.
            grdLeistung.DataSource = dtsAuftragLeistung.DataSet
            grdLeistung.Refresh()
            grdLeistung.SelectedIndex = Zeile("ALE_FOLGE")
        End If
    End Sub

    Private Sub AddLeistungsgruppe()
        Dim dlgLeistungsgruppe As New LeistungsgruppeGrid()
        dlgLeistungsgruppe.Caller = Me
        dlgLeistungsgruppe.StartPosition = FormStartPosition.Manual
        dlgLeistungsgruppe.Location = GetCenter()
        If dlgLeistungsgruppe.ShowDialog() = DialogResult.OK Then
            ' Only the chosen group id comes from the picker; the remaining arguments are fixed
            ' here.
            FillLeistungsgruppe(dlgLeistungsgruppe.IndexValue, True, 0, 0)
        End If
    End Sub

    Private Sub CheckHausbesuch()
        ' Remembers the selected tab, because removing or adding a page can change the selection.
        ' If the house-visit tab was selected and is now removed, selection falls back to
        ' tabLeistungen.
        Dim tab As TabPage = tabBottom.SelectedTab
        If chkHausbesuch.Checked Then
            tabBottom.TabPages.Add(tabHausbesuch)
        Else
            tabBottom.TabPages.Remove(tabHausbesuch)
            If tab Is tabHausbesuch Then tab = tabLeistungen
        End If
        tabBottom.SelectedTab = tab
    End Sub

    Private Function CheckLeistungen() As Boolean
        ' Returns False as soon as the user declines for any row not allowed as a house visit. The
        ' prompt runs only while m_CheckHausbesuch is set, which Create does. A null Rows counts
        ' as no rows and gives True.
        If dtsAuftragLeistung.Rows IsNot Nothing Then
            For Each Zeile As DataRow In dtsAuftragLeistung.Rows
                If m_CheckHausbesuch AndAlso chkHausbesuch.Checked AndAlso
                   Not DataConvert.ReadBoolean(Zeile("ALE_LEI_HAUSBESUCH")) AndAlso
                   MessageBox.Show("Die Leistung """ & DataConvert.ReadString(Zeile("ALE_LEI_KURZ")) & """ ist nicht als Hausbesuch möglich." & vbCrLf & "Wollen Sie " & Config.Auftrag.A4 & " " & Config.Auftrag.S4 & " dennoch als Hausbesuch kennzeichnen?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Return False
                End If
            Next
        End If
        Return True
    End Function

    Private Function CheckTerminRights(ByVal indexValue As Object, Optional ByVal showMessage As Boolean = True) As Boolean
        ' The "T" right passes at once. Without it, a user with the "E" right and a positive
        ' UserAlias passes only for an appointment whose TER_MIT_ID equals that alias. For
        ' example, alias 7 passes for TER_MIT_ID 7 and fails for 5.
        If Not CheckRights("T", False) Then
            If CheckRights("E", False) AndAlso CInt(DbConnection.UserAlias) > 0 Then
                Dim terminId As Object
                ' indexValue may be an object array, in which case its first element is the
                ' appointment id.
                If TypeOf indexValue Is Object() Then
                    terminId = DirectCast(indexValue, Object())(0)
                Else
                    terminId = indexValue
                End If
                ' The id passes through ReadInteger and Write before concatenation, so the SQL
                ' text receives a formatted integer rather than the raw value.
                Dim terminAliasId As Integer = DataConvert.ReadInteger(New DbCommand("select TER_MIT_ID from ST_TERMIN where TER_ID = " & DataConvert.Write(DataConvert.ReadInteger(terminId))).ExecuteScalar)
                If terminAliasId <> CInt(DbConnection.UserAlias) Then
                    ' When showMessage is set, the failing "T" check is repeated with its message
                    ' flag on before returning False.
                    If showMessage Then CheckRights("T", True)
                    Return False
                End If
            Else
                If showMessage Then CheckRights("T", True)
                Return False
            End If
        End If
        Return True
    End Function

    Private Function ClearLeistungen() As Boolean
        ' Clears the stored service rows of the current record with user and login time. Success
        ' means the command reports no errors.
        dbcClearAuftragLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClearAuftragLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClearAuftragLeistung.GetParameter("@id").ValueObject = IndexValue
        dbcClearAuftragLeistung.Execute()
        Return Not dbcClearAuftragLeistung.HasErrors
    End Function

    Private Function CopyAuftrag() As Boolean
        ' Returns False whenever nothing was copied, and True once a copy was attempted, including
        ' when the fill fails.
        If Not setCopyAuftrag.GetBoolean Then Return False
        ' AndAlso binds tighter than OrElse, so this returns when no patient is chosen, or when
        ' rows already exist.
        If cboPatient.Value Is DBNull.Value OrElse dtsAuftragLeistung.Rows IsNot Nothing AndAlso dtsAuftragLeistung.Rows.Count > 0 Then Return False
        ' Finds the highest AUF_ID of this patient whose status is not D and that has at least one
        ' service row. A non-positive result means there is nothing to copy.
        Dim pAuf_Id As Integer = DataConvert.ReadInteger(
            DbCommand.ExecuteScalar(
            "select max(AUF_ID) from ST_AUFTRAG where AUF_PAT_ID = " & DataConvert.Write(DataConvert.ReadInteger(cboPatient.Value)) &
            " and AUF_STATUS <> 'D' and (select count(*) from ST_AUFTRAG_LEISTUNG where ALE_AUF_ID = AUF_ID) > 0", True))
        If Not m_CanEdit And Not InsertMode Then Return False 'kein Kopieren bei Verordnungsverlängerung
        If pAuf_Id <= 0 Then Return False
        If MessageBox.Show("Wollen Sie die Leistungen aus " & Config.Auftrag.A3 & " letzten " & Config.Auftrag.S3 & " übernehmen?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return False

        dbcAuftragLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcAuftragLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcAuftragLeistung.GetParameter("@auf_id").ValueObject = pAuf_Id
        dbcAuftragLeistung.Fill(dtsAuftragLeistung.DataSet)
        If dbcAuftragLeistung.HasErrors Then Return True
        ' Counts from the old record are not kept. One-off services get 1 and 1; others take
        ' numAnzahl for both, so 10 gives ANZAHL 10 and OFFEN 10.
        For Each Zeile As DataRow In dtsAuftragLeistung.Rows
            If DataConvert.ReadBoolean(Zeile("ALE_LEI_EINMALIG")) Then
                Zeile("ALE_ANZAHL") = 1
                Zeile("ALE_OFFEN") = 1
            Else
                Zeile("ALE_ANZAHL") = numAnzahl.Value
                Zeile("ALE_OFFEN") = numAnzahl.Value
            End If
        Next
        grdLeistung.DataSource = dtsAuftragLeistung.DataSet
        Return True
    End Function

    Public Overrides Sub Create()
        ' In Express mode, or when cboMandant has exactly two entries, the second entry is
        ' selected and the selector is hidden, so it is no longer required.
        If Config.Express OrElse cboMandant.Count = 2 Then
            cboMandant.SelectSecond()
            cboMandant.Required = False
            panMandant.Visible = False
        End If
        dtsAuftragLeistung.Clear()
        dbcAuftragLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcAuftragLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' An empty @auf_id loads dtsAuftragLeistung for a record that has no id yet.
        dbcAuftragLeistung.GetParameter("@auf_id").Value = ""
        dbcAuftragLeistung.Fill(dtsAuftragLeistung.DataSet)
        If XmlInterface.Active("default") AndAlso XmlInterface.SyncAuftrag(Mandant) AndAlso Not (Config.Express AndAlso Not Config.Schnittstelle) Then
            ' A non-positive number leaves txtNummer unchanged. With chkKarte checked, a prefix of
            ' "K" is added, so 42 becomes "K42".
            Dim nextNummer As Integer = GetNextNummer(Mandant, False)
            If nextNummer > 0 Then
                txtNummer.Text = nextNummer.ToString
                If chkKarte.Checked Then txtNummer.Text = "K" & txtNummer.Text
            End If
        End If
        ' Enables the house-visit confirmation in CheckLeistungen for the new record.
        m_CheckHausbesuch = True
    End Sub

    Public Overrides Function Delete() As Boolean
        dtsAuftrag.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsAuftrag.DataSet)
        ' The record is reloaded first, so the values used in prompts and in the XML key are
        ' current. A failed load or a missing row returns False, and status D means it is already
        ' deleted, which returns True.
        If dbcLoad.HasErrors OrElse dtsAuftrag.Rows.Count = 0 Then Return False
        If dtsAuftrag.GetString("AUF_STATUS") = "D" Then Return True
        Dim Ac_Id As Object = Nothing

        Dim IK As String = dtsAuftrag.GetString("MAN_IK")
        Dim Nummer As String = dtsAuftrag.GetString("AUF_NUMMER")
        Dim Nachname As String = dtsAuftrag.GetString("AUF_PAT_NACHNAME")
        Dim Vorname As String = dtsAuftrag.GetString("AUF_PAT_VORNAME")
        Dim dtsCheck As New DbDataSet

        dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheck.GetParameter("@id").ValueObject = IndexValue
        dbcCheck.Fill(dtsCheck.DataSet)
        ' An error from the check is taken as the sign that linked data exists. Its ResultText is
        ' shown in the confirmation prompt, and the linked appointments are loaded with an empty
        ' status filter.
        If dbcCheck.HasErrors Then
            Ac_Id = dtsAuftrag.GetInteger("AUF_ID")
            Dim mapTerminPatientId As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()
            Dim dts As New DbDataSet
            FillTerminAuftragCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
            FillTerminAuftragCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            FillTerminAuftragCommand.GetParameter("@auf_id").ValueObject = Ac_Id
            FillTerminAuftragCommand.GetParameter("@status").Value = ""
            FillTerminAuftragCommand.Fill(dts.DataSet)
            If Not FillTerminAuftragCommand.HasErrors AndAlso dts.Rows.Count > 0 Then
                For Each row As DataRow In dts.Rows
                    Dim nTerminId As Integer = DataConvert.ReadInteger(row("TER_ID"))
                    Dim nPatId As Integer = DataConvert.ReadInteger(row("TER_PAT_ID"))
                    ' Any appointment with status WAHRGENOMMEN blocks the whole deletion before
                    ' anything is changed.
                    If DataConvert.ReadString(row("TER_STATUS")) = "WAHRGENOMMEN" Then
                        MsgBox($"Die Verordnung {Nummer} enthält noch wahrgenommene Termine und kann daher nicht gelöscht werden.", MsgBoxStyle.Information, "Verordnung " + Nummer + " löschen")
                        Return False
                    End If
                    ' Maps each appointment id to its patient id for the detach loop; a TER_ID
                    ' returned twice would make Add throw.
                    mapTerminPatientId.Add(nTerminId, nPatId)
                Next
            End If
            If mapTerminPatientId.Count > 0 Then
                Dim title As String = "Verordnung " & Nummer & " für " & Nachname & ", " & Vorname
                If MessageBox.Show($"Die Verordnung {Nummer} enthält noch {dtsCheck.GetString("ResultText")}. Wollen Sie die Verordnung aus den Terminen entfernen und die Verordnung löschen?", title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Return False
                End If
                ' Errors are hidden and not checked, so the loop tries every appointment even if
                ' one update fails.
                UpdateTerminAuftragCommand.ShowErrors = False
                UpdateTerminAuftragCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
                UpdateTerminAuftragCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                UpdateTerminAuftragCommand.GetParameter("@auf_id").Value = ""
                For Each terminId As Integer In mapTerminPatientId.Keys
                    UpdateTerminAuftragCommand.GetParameter("@id").ValueObject = terminId
                    UpdateTerminAuftragCommand.GetParameter("@pat_id").ValueObject = mapTerminPatientId(terminId)
                    UpdateTerminAuftragCommand.Execute()
                Next
                ' Recalc runs once after all detach updates, with the login key and the Auftrag
                ' id.
                RecalcAuftragCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                RecalcAuftragCommand.GetParameter("@id").ValueObject = Ac_Id
                RecalcAuftragCommand.Execute()
            Else
                If MessageBox.Show("Wollen Sie die Verordnung " & Nummer & " vom " & dtsAuftrag.GetDateString("AUF_DATUM") & " löschen?", "Verordnung " & Nachname & ", " & Vorname & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return False
            End If
        Else
            If MessageBox.Show("Wollen Sie die Verordnung " & Nummer & " vom " & dtsAuftrag.GetDateString("AUF_DATUM") & " löschen?", "Verordnung " & Nachname & ", " & Vorname & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return False
        End If

        ' CommandText is set on every call because the rollback path below leaves this shared
        ' command on PRC_UNDELETE, and a later delete would otherwise undo instead.
        dbcDelete.CommandText = "PRC_DELETE"
        dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = IndexValue
        dbcDelete.Execute()
        If Not dbcDelete.HasErrors Then
            If XmlInterface.Active("default") AndAlso XmlInterface.SyncAuftrag(IK) AndAlso Not (Config.Express AndAlso Not Config.Schnittstelle) Then
                Try
                    ' The key is built from IK and Nummer, which were read before deletion, since
                    ' the row is gone from the database by now.
                    Dim xmlDelete As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf &
                                              XmlAuftrag.FormatKey(IK, Nummer)
                    ' 0 keeps the deletion. Any other result restores the record through
                    ' PRC_UNDELETE, which uses the parameters already set, and returns False.
                    Select Case XmlInterface.XmlDll.DeleteXml(xmlDelete)
                        Case 0 'Success
                            Return True
                        Case Else 'Cancel
                            dbcDelete.CommandText = "PRC_UNDELETE"
                            dbcDelete.Execute()
                            Return False
                    End Select
                Catch ex As DllNotFoundException
                End Try
            End If
            Return True
        Else
            ' The calendar is refreshed only when PRC_DELETE reports errors.
            MainWindow.RefreshKalender()
        End If
        Return False
    End Function

#Region " Private (Generated Code) "

#End Region
End Class
