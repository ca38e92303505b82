' Lets the user choose a patient, an order and a set of services or service groups, and checks
' that choice before an appointment search runs. The order and patient combos depend on each
' other. A patient change refills the order list. An order choice locks the patient to that
' order's patient and preloads the task list from the order's service rows. The selected tasks
' live in m_TaskList and appear as text in txtTaskList; CreateTaskList rebuilds the list from that
' text using the lookup dictionaries that LoadDialog fills. Whenever the selection changes, old
' search results are cleared so the grid never shows appointments for an outdated choice.
Imports Priderex.Common

Partial Public Class PatientTerminSearchDialog
    Inherits Priderex.Control.DialogBase

#Region " Declarations "

#End Region

#Region " Properties "
    ''' <summary>
    ''' Passes the order combo's value straight through. With no order chosen the getter returns
    ''' DBNull.Value, which AuftragChangedHandler treats as the no-order case.
    ''' </summary>
    Public Property Auftrag() As Object
        Get
            Return Me.cboAuftrag.Value
        End Get
        Set(ByVal value As Object)
            Me.cboAuftrag.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the order-service row id before the combo is touched, so any value-change handling
    ''' that the assignment triggers can already see it. A looked-up order id of zero or less leaves
    ''' the order combo as it was.
    ''' </summary>
    Public WriteOnly Property AuftragLeistung() As Object
        Set(ByVal value As Object)
            Me.m_AuftragLeistung = value

            Dim aufId As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT ALE_AUF_ID FROM ST_AUFTRAG_LEISTUNG WHERE ALE_ID = " + DataConvert.Write(Me.m_AuftragLeistung), True))
            If aufId > 0 Then
                Me.cboAuftrag.Value = aufId
            End If
        End Set
    End Property

    Public Property Mitarbeiter() As Object
        Get
            Return Me.cboMitarbeiter.Value
        End Get
        Set(ByVal value As Object)
            Me.cboMitarbeiter.Value = value
        End Set
    End Property

    Public Property Patient() As Object
        Get
            Return Me.cboPatient.Value
        End Get
        Set(ByVal value As Object)
            Me.cboPatient.Value = value
        End Set
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Builds the lookups that CreateTaskList matches typed text against: short name to id, and id
    ''' to guid, for active services and for active service groups. Both pairs are filled from the
    ''' same rows, so every id found by name also has a guid. The lookups are cleared first so a
    ''' repeated load does not mix in stale rows.
    ''' </summary>
    Private Sub FillLeistungen()
        Me.m_LeistungId.Clear()
        Me.m_LeistungGuid.Clear()

        Dim leistung As String = "SELECT LEI_ID, LEI_KURZ, LEI_GUID FROM ST_LEISTUNG WHERE LEI_STATUS = 'A'"
        Dim dts As New DbDataSet
        DbCommand.Fill(dts.DataSet, leistung, False)
        Dim leiId As Integer
        Dim leiKurz As String
        Dim leiGuid As Guid
        For Each dtr As DataRow In dts.Rows
            leiId = DataConvert.ReadInteger(dtr.Item("LEI_ID"))
            leiKurz = DataConvert.ReadString(dtr.Item("LEI_KURZ"))
            leiGuid = DataConvert.ReadGuid(dtr.Item("LEI_GUID"))
            Me.m_LeistungId.Add(leiKurz, leiId)
            Me.m_LeistungGuid.Add(leiId, leiGuid)
        Next

        Me.m_LeistungsgruppeId.Clear()
        Me.m_LeistungsgruppeGuid.Clear()

        leistung = "SELECT LGR_ID, LGR_KURZ, LGR_GUID FROM ST_LEISTUNGSGRUPPE WHERE LGR_STATUS = 'A'"
        dts = New DbDataSet
        DbCommand.Fill(dts.DataSet, leistung, False)
        Dim leiGrId As Integer
        Dim leiGrKurz As String
        Dim leiGrGuid As Guid
        For Each dtr As DataRow In dts.Rows
            leiGrId = DataConvert.ReadInteger(dtr.Item("LGR_ID"))
            leiGrKurz = DataConvert.ReadString(dtr.Item("LGR_KURZ"))
            leiGrGuid = DataConvert.ReadGuid(dtr.Item("LGR_GUID"))
            Me.m_LeistungsgruppeId.Add(leiGrKurz, leiGrId)
            Me.m_LeistungsgruppeGuid.Add(leiGrId, leiGrGuid)
        Next
    End Sub

    ''' <summary>
    ''' Remembers the current employee and refills the list with both filter parameters set to -1.
    ''' The old employee is restored only if the new list still contains it, so a vanished employee
    ''' leaves the combo on its null text.
    ''' </summary>
    Private Sub FillMitarbeiter()
        Dim mitId As Object = Me.cboMitarbeiter.Value
        Me.cboMitarbeiter.Required = True
        If Me.cboMitarbeiter.Required Then
            Me.cboMitarbeiter.NullText = "Bitte wählen Sie einen Mitarbeiter aus"
        Else
            Me.cboMitarbeiter.NullText = "Kein Mitarbeiter erforderlich"
        End If

        Me.dbcMitarbeiter.GetParameter("@ber_id").ValueObject = -1
        Me.dbcMitarbeiter.GetParameter("@qua_id").ValueObject = -1
        Me.cboMitarbeiter.Fill()
        If Me.cboMitarbeiter.Contains(mitId) Then
            Me.cboMitarbeiter.Value = mitId
        End If
    End Sub

    ''' <summary>
    ''' The lookups must be loaded before CreateTaskList runs; otherwise no typed short name can
    ''' match.
    ''' </summary>
    Public Overrides Sub LoadDialog()
        Me.FillLeistungen()
    End Sub

    ''' <summary>
    ''' Layouts are stored per dialog name, so each dialog keeps its own saved layout.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    ''' <summary>
    ''' Rebuilds m_TaskList from the current text so the search uses what the user typed.
    ''' CreateTaskList reports an unknown name itself. Because of AndAlso, a failed parse does not
    ''' also raise the 'at least one service' message. Empty text parses successfully into an empty
    ''' list and then hits that message.
    ''' </summary>
    Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
        Dim ok As Boolean = MyBase.Validate(showMessage)

        If Not Me.CreateTaskList Then
            ok = False
        End If

        If ok AndAlso Me.m_TaskList.Count = 0 Then
            ok = False
            MessageBox.Show("Bitte wählen Sie mindestens eine Leistung aus.", "Termine suchen", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Return ok
    End Function
#End Region

#Region " Events "
#Region " Task "
    ''' <summary>
    ''' Reparses the text first so manual edits are kept before a new entry is appended. If the text
    ''' holds an unknown name, the picker is not opened. After OK, results are cleared and the
    ''' chosen service is loaded by the picker's IndexValue. It is appended only if that load
    ''' reports no errors.
    ''' </summary>
    Private Sub AddLeistungHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles menAddLeistung.Click, btnAddLeistung.Click
        If Not Me.CreateTaskList Then
            Exit Sub
        End If

        Dim frm As New Priderex.TelteVex.LeistungGrid
        frm.Caller = Me
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = Me.GetCenter
        If frm.ShowDialog = DialogResult.OK Then
            Me.ClearSearchEntries()
            Me.dtsLeistung.Clear()
            Me.dbcLeistung.GetParameter("@id").ValueObject = frm.IndexValue
            Me.dbcLeistung.Fill(Me.dtsLeistung.DataSet)
            If Not Me.dbcLeistung.HasErrors Then
                Me.AddTaskListEntry(Me.dtsLeistung.GetInteger("LEI_ID"), _
                    Me.dtsLeistung.GetGuid("LEI_GUID"), _
                    Me.dtsLeistung.GetString("LEI_KURZ"), _
                    TaskList.TaskListEntry.Type.Task)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like AddLeistungHandler but for service groups, appending the entry as a TaskGroup.
    ''' </summary>
    Private Sub AddLeistungsgruppeHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles menAddLeistungsgruppe.Click, btnAddLeistungsgruppe.Click
        If Not Me.CreateTaskList Then
            Exit Sub
        End If

        Dim frm As New Priderex.TelteVex.LeistungsgruppeGrid
        frm.Caller = Me
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = Me.GetCenter
        If frm.ShowDialog = DialogResult.OK Then
            Me.ClearSearchEntries()
            Me.dtsLeistungsgruppe.Clear()
            Me.dbcLeistungsgruppe.GetParameter("@id").ValueObject = frm.IndexValue
            Me.dbcLeistungsgruppe.Fill(Me.dtsLeistungsgruppe.DataSet)
            If Not Me.dbcLeistungsgruppe.HasErrors Then
                Me.AddTaskListEntry(Me.dtsLeistungsgruppe.GetInteger("LGR_ID"), _
                    Me.dtsLeistungsgruppe.GetGuid("LGR_GUID"), _
                    Me.dtsLeistungsgruppe.GetString("LGR_KURZ"), _
                    TaskList.TaskListEntry.Type.TaskGroup)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes every entry, not just one, and drops results that belonged to the old selection.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles btnRemove.Click
        Me.ClearSearchEntries()
        Me.ClearTaskList()
    End Sub

    ''' <summary>
    ''' CreateTaskList later reparses txtTaskList, so the text that TaskList.ToString produces has
    ''' to split back into known short names.
    ''' </summary>
    Private Sub SetTaskNames()
        Me.txtTaskList.Text = Me.m_TaskList.ToString
    End Sub

    ''' <summary>
    ''' Every change to m_TaskList goes through here or ClearTaskList, so the text box stays in step
    ''' with the list.
    ''' </summary>
    Private Sub AddTaskListEntry(ByVal id As Integer, ByVal guid As Guid, ByVal text As String, ByVal taskType As TaskList.TaskListEntry.Type)
        Me.m_TaskList.Add(New TaskList.TaskListEntry(id, guid, text, taskType))

        Me.SetTaskNames()
    End Sub

    Private Sub ClearTaskList()
        Me.m_TaskList.Clear()

        Me.SetTaskNames()
    End Sub
#End Region

#Region " Button Click "

    ''' <summary>
    ''' Runs after the new-patient dialog closes. It resets the flag and detaches the Accepting
    ''' handler that GetPatientDialogHandler attached, so each opening adds exactly one handler.
    ''' </summary>
    Private Sub AfterClickPatientNeuHandler() Handles btnPatientNeu.AfterClick
        Me.m_NewPatient = False

        Dim dlg As PatientDialog = DirectCast(Me.btnPatientNeu.Form, PatientDialog)
        RemoveHandler dlg.Accepting, AddressOf PatientNeuAcceptingHandler
    End Sub

    ''' <summary>
    ''' Counterpart for the patient search grid: it detaches the RowInserted handler added in
    ''' GetPatientGridHandler and resets the flag.
    ''' </summary>
    Private Sub AfterClickPatientSucheHandler() Handles btnPatientSuche.AfterClick
        Me.m_NewPatient = False

        Dim frm As PatientGrid = DirectCast(Me.btnPatientSuche.Form, PatientGrid)
        RemoveHandler frm.RowInserted, AddressOf PatientSucheRowInsertedHandler
    End Sub
#End Region

#Region " Control Change "
    ''' <summary>
    ''' Task editing is allowed only without an order. When an order is chosen, the tasks come from
    ''' its service rows and the buttons are disabled.
    ''' </summary>
    Private Sub EnableTaskButtons()
        Me.btnAddLeistung.Enabled = True
        Me.btnAddLeistungsgruppe.Enabled = True
        Me.btnRemove.Enabled = True
        Me.txtTaskList.ReadOnly = False
    End Sub

    Private Sub DisableTaskButtons()
        Me.btnAddLeistung.Enabled = False
        Me.btnAddLeistungsgruppe.Enabled = False
        Me.btnRemove.Enabled = False
        Me.txtTaskList.ReadOnly = True
    End Sub

    ''' <summary>
    ''' The null checks cover the state before any search has created result rows. With no results
    ''' left, btnTermin is disabled because it has nothing to act on.
    ''' </summary>
    Private Sub ClearSearchEntries()
        If Not Me.dtsTermin Is Nothing AndAlso Not Me.dtsTermin.Rows Is Nothing Then
            Me.dtsTermin.Rows.Clear()
            Me.grdTermin.UpdateData()
            Me.btnTermin.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' With no order, the patient becomes editable and required again. m_SaveAuftrag is reset to 0
    ''' so that choosing the same order again counts as a change. The task list is not cleared here.
    ''' </summary>
    Private Sub AuftragChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
 Handles cboAuftrag.ValueChanged
        If Me.cboAuftrag.Value Is DBNull.Value Then
            Me.cboPatient.Enabled = True
            Me.cboPatient.Required = True
            Me.m_SaveAuftrag = 0
            Me.chkHausbesuch.Checked = False

            Me.EnableTaskButtons()
            Exit Sub
        End If

        ' Both values are Objects, so they are compared as strings. Example: m_SaveAuftrag 0
        ' against a new value of 17 gives "0" <> "17", and the task list is reloaded. Choosing the
        ' same order again reloads nothing.
        If Me.cboAuftrag.Value.ToString <> Me.m_SaveAuftrag.ToString Then
            Me.ClearSearchEntries()
            Me.ClearTaskList()
            Me.DisableTaskButtons()

            ' m_SavePatient is set before cboPatient.Value. If that assignment raises
            ' ValueChanged, PatientChangedHandler then sees no change and does not refill the
            ' order list, which would lose the order just chosen.
            Me.m_SavePatient = Me.cboAuftrag.GetValue("AUF_PAT_ID")
            Me.m_SaveAuftrag = Me.cboAuftrag.Value

            Dim hausbesuch As Boolean = DataConvert.ReadBoolean(Me.cboAuftrag.GetValue("AUF_HAUSBESUCH"))
            Me.chkHausbesuch.Checked = hausbesuch

            Me.cboPatient.Value = Me.m_SavePatient
            Me.cboPatient.Enabled = False
            Me.cboPatient.Required = False

            Dim dts As New DbDataSet
            ' When a single order-service row was passed in through AuftragLeistung, only that row
            ' is loaded. Otherwise all of the order's rows are loaded for this user's session.
            If DataConvert.ReadInteger(Me.m_AuftragLeistung) > 0 Then
                Dim dbc As New DbCommand("SELECT * FROM ST_AUFTRAG_LEISTUNG WHERE ALE_ID = " + DataConvert.Write(Me.m_AuftragLeistung))
                dbc.Fill(dts.DataSet)
                If Not dbc.HasErrors Then
                    Dim kurz As String = String.Empty
                    Dim id As Integer = -1
                    Dim guid As Guid = Guid.Empty
                    For Each dtr As DataRow In dts.Rows
                        ' A row with no service id is treated as a service group. The row carries
                        ' only the id and short name, so the guid is fetched by a separate scalar
                        ' query.
                        If dtr.Item("ALE_LEI_ID") Is DBNull.Value Then
                            id = DataConvert.ReadInteger(dtr.Item("ALE_LGR_ID"))
                            guid = DataConvert.ReadGuid(DbCommand.ExecuteScalar("select LGR_GUID from ST_LEISTUNGSGRUPPE where LGR_ID = " & id, True))
                            kurz = DataConvert.ReadString(dtr.Item("ALE_LGR_KURZ"))
                            Me.AddTaskListEntry(id, guid, kurz, TaskList.TaskListEntry.Type.TaskGroup)
                        Else
                            id = DataConvert.ReadInteger(dtr.Item("ALE_LEI_ID"))
                            guid = DataConvert.ReadGuid(DbCommand.ExecuteScalar("select LEI_GUID from ST_LEISTUNG where LEI_ID = " & id, True))
                            kurz = DataConvert.ReadString(dtr.Item("ALE_LEI_KURZ"))
                            Me.AddTaskListEntry(id, guid, kurz, TaskList.TaskListEntry.Type.Task)
                        End If

                        ' With several rows, m_AleOffen ends up holding the value from the last
                        ' row read.
                        Me.m_AleOffen = DataConvert.ReadInteger(dtr.Item("ALE_OFFEN"))
                    Next
                End If
            Else
                ' The row query is keyed by user name, login time and order id, the same session
                ' values that FillAuftrag uses.
                Me.dbcFillAuftragLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
                Me.dbcFillAuftragLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                Me.dbcFillAuftragLeistung.GetParameter("@auf_id").ValueObject = Me.cboAuftrag.Value
                Me.dbcFillAuftragLeistung.Fill(dts.DataSet)
                If Not Me.dbcFillAuftragLeistung.HasErrors Then
                    Dim kurz As String = String.Empty
                    Dim id As Integer = -1
                    Dim guid As Guid = Guid.Empty
                    For Each dtr As DataRow In dts.Rows
                        If dtr.Item("ALE_LEI_ID") Is DBNull.Value Then
                            id = DataConvert.ReadInteger(dtr.Item("ALE_LGR_ID"))
                            guid = DataConvert.ReadGuid(DbCommand.ExecuteScalar("select LGR_GUID from ST_LEISTUNGSGRUPPE where LGR_ID = " & id, True))
                            kurz = DataConvert.ReadString(dtr.Item("ALE_LGR_KURZ"))
                            Me.AddTaskListEntry(id, guid, kurz, TaskList.TaskListEntry.Type.TaskGroup)
                        Else
                            id = DataConvert.ReadInteger(dtr.Item("ALE_LEI_ID"))
                            guid = DataConvert.ReadGuid(DbCommand.ExecuteScalar("select LEI_GUID from ST_LEISTUNG where LEI_ID = " & id, True))
                            kurz = DataConvert.ReadString(dtr.Item("ALE_LEI_KURZ"))
                            Me.AddTaskListEntry(id, guid, kurz, TaskList.TaskListEntry.Type.Task)
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Without right "P", the method returns before creating the form, so no dialog is built. When
    ''' no patient is selected, the text typed into the patient combo prefills the names. Example: "
    ''' MÜLLER, anna " splits at the comma into "Müller" and "Anna". Text without a comma, or with
    ''' the comma first, becomes only the surname.
    ''' </summary>
    Private Sub GetPatientDialogHandler(ByRef form As Priderex.Control.FormBase) _
 Handles btnPatientNeu.GetForm
        If Not Me.CheckRights("P", True) Then
            Exit Sub
        End If

        Me.m_NewPatient = True
        form = New PatientDialog
        form.TopMost = Me.TopMost

        Dim nachname As String = String.Empty
        Dim vorname As String = String.Empty
        Try
            If Me.cboPatient.Text > "" Then
                If Me.cboPatient.Value Is DBNull.Value Then
                    Dim text As String = Me.cboPatient.Text
                    ' The length test keeps Substring(0, 13) from throwing on short text. Text
                    ' that starts with the combo's 'Bitte wählen ' prompt is not used as a name.
                    If text.Length <= 13 OrElse text.Substring(0, 13) <> "Bitte wählen " Then
                        Dim index As Integer = text.IndexOf(",")
                        If index > 0 Then
                            nachname = Trim(text.Substring(0, index))
                            vorname = Trim(text.Substring(index + 1))
                        Else
                            nachname = Trim(text)
                        End If

                        ' The name is lowered, then its first character is taken from the
                        ' uppercased copy. Any exception, such as an empty surname from text like
                        ' "  , Anna", just skips the prefill, and the handler below is still
                        ' attached.
                        nachname = nachname.ToLower
                        nachname = nachname.ToUpper.Chars(0) + nachname.Substring(1)
                        CType(form, PatientDialog).txtNachname.Text = nachname
                        If vorname > "" Then
                            vorname = vorname.ToLower
                            vorname = vorname.ToUpper.Chars(0) + vorname.Substring(1)
                            CType(form, PatientDialog).txtVorname.Text = vorname
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        ' Attached whether or not the names were prefilled. AfterClickPatientNeuHandler removes it
        ' again.
        AddHandler CType(form, PatientDialog).Accepting, AddressOf PatientNeuAcceptingHandler
    End Sub

    ''' <summary>
    ''' Only a real change of patient refills the order list. m_SavePatient is updated after the
    ''' refill, so setting the same patient again does nothing.
    ''' </summary>
    Private Sub PatientChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
 Handles cboPatient.ValueChanged
        If Me.cboPatient.Value.ToString <> Me.m_SavePatient.ToString Then
            Me.FillAuftrag()
            Me.m_SavePatient = Me.cboPatient.Value
        End If
    End Sub

    ''' <summary>
    ''' NullValue 0 sets the order combo's value for the no-selection case. Orders are filtered by
    ''' patient and by the current user name and login time.
    ''' </summary>
    Private Sub FillAuftrag()
        Me.cboAuftrag.NullValue = 0
        Me.dbcAuftrag.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcAuftrag.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.dbcAuftrag.GetParameter("@pat_id").ValueObject = Me.cboPatient.Value
        Me.cboAuftrag.Fill()
    End Sub

    ''' <summary>
    ''' Rebinds the patient list only when the shared "PatientUnique" data changed for this dialog
    ''' and one of these holds: no patient is chosen, a new patient was created, or the list has at
    ''' most one entry. The patient is restored before the order, because a patient change may
    ''' refill the order list.
    ''' </summary>
    Private Sub PatientDataSetChangedHandler()
        If DataSetFactory.HasChanges("PatientUnique", Me.Name) Then
            Dim dlgAuftrag As Object = Me.cboAuftrag.Value
            Dim dlgPatient As Object = Me.cboPatient.Value
            If dlgPatient Is DBNull.Value OrElse Me.m_NewPatient OrElse Me.cboPatient.Count <= 1 Then
                Me.cboPatient.DataSource = DataSetFactory.Get("PatientUnique", Me.Name)
                Me.cboPatient.Fill()
                Me.cboPatient.Value = dlgPatient
                Me.cboAuftrag.Value = dlgAuftrag
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepting a new patient refreshes the main window's patient task so it shows the new record.
    ''' </summary>
    Private Sub PatientNeuAcceptingHandler(ByVal form As Control.DialogBase, ByRef result As Control.DialogBaseResult)
        MainWindow.RefreshPatientTask()
    End Sub

    ''' <summary>
    ''' If a patient row is inserted in the grid, m_NewPatient is set, which lets
    ''' PatientDataSetChangedHandler reload the patient list.
    ''' </summary>
    Private Sub GetPatientGridHandler(ByRef form As Priderex.Control.FormBase) _
 Handles btnPatientSuche.GetForm
        form = New PatientGrid
        form.TopMost = Me.TopMost
        AddHandler CType(form, PatientGrid).RowInserted, AddressOf PatientSucheRowInsertedHandler
    End Sub

    Private Sub PatientSucheRowInsertedHandler()
        Me.m_NewPatient = True
    End Sub

    ''' <summary>
    ''' Without right "V", no form is created. When a patient is already chosen, it is handed to the
    ''' new order dialog.
    ''' </summary>
    Private Sub GetAuftragDialogHandler(ByRef form As Priderex.Control.FormBase) _
 Handles btnAuftragNeu.GetForm
        If Not Me.CheckRights("V", True) Then
            Exit Sub
        End If

        form = New AuftragDialog
        form.TopMost = Me.TopMost
        If Me.Patient IsNot DBNull.Value Then
            CType(form, AuftragDialog).Patient = Me.Patient
        End If
    End Sub

    Private Sub GetAuftragGridHandler(ByRef form As Priderex.Control.FormBase) _
 Handles btnAuftragSuche.GetForm
        form = New AuftragGrid
        form.TopMost = Me.TopMost
        CType(form, AuftragGrid).Closed = False
    End Sub
#End Region

#Region " Validation "
    ''' <summary>
    ''' Validate rebuilds m_TaskList before the search, and results are filtered only when Search
    ''' returns True.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles btnSearch.Click
        If Me.Validate AndAlso Me.Search Then
            Me.FilterSearchResults()
        End If
    End Sub

    ''' <summary>
    ''' Parses the text in two passes. First the text is split on commas, and each piece is matched
    ''' whole and case-insensitively against service names, then group names; unmatched pieces are
    ''' collected. The collected pieces are then split on spaces and each word is matched the same
    ''' way. Example: "kg, MT LYM" adds KG in the first pass, then MT and LYM in the second. Empty
    ''' text returns True with an empty list.
    ''' </summary>
    Private Function CreateTaskList() As Boolean
        Dim result As Boolean = True
        Me.m_TaskList.Clear()

        If Me.txtTaskList.Text.Trim = String.Empty Then
            Return result
        End If

        Dim tasktype As TaskList.TaskListEntry.Type = TaskList.TaskListEntry.Type.Unknown
        Dim id As Integer = 0
        Dim guid As Guid = Guid.Empty
        Dim kurz As String = ""
        Dim maxlen As Integer = 0
        Dim tasksText As String = ""

        ' zuerst einzelwerte mit kommatren die mit boilelr´plate eingegeben wurden
        For Each split As String In Me.txtTaskList.Text.Trim.Split(CChar(","))
            tasktype = TaskList.TaskListEntry.Type.Unknown
            id = 0
            guid = Guid.Empty
            kurz = ""
            maxlen = 0
            split = split.Trim
            If split = String.Empty Then Continue For

            ' check ob era ganz geschrieben
            For Each entry As Generic.KeyValuePair(Of String, Integer) In Me.m_LeistungId
                If entry.Key.ToUpper = split.ToUpper Then
                    If entry.Key.Length > maxlen Then
                        maxlen = entry.Key.Length
                        tasktype = TaskList.TaskListEntry.Type.Task
                        id = entry.Value
                        kurz = entry.Key
                        guid = Me.m_LeistungGuid(id)
                    End If
                End If
            Next

            If maxlen = 0 Then
                ' check ob era ganz geschrieben
                For Each entry As Generic.KeyValuePair(Of String, Integer) In Me.m_LeistungsgruppeId
                    If entry.Key.ToUpper = split.ToUpper Then
                        If entry.Key.Length > maxlen Then
                            maxlen = entry.Key.Length
                            tasktype = TaskList.TaskListEntry.Type.TaskGroup
                            id = entry.Value
                            kurz = entry.Key
                            guid = Me.m_LeistungsgruppeGuid(id)
                        End If
                    End If
                Next
            End If

            ' An unmatched piece is kept with a leading space so the second pass can split it into
            ' words.
            If maxlen = 0 Then
                tasksText &= " " & split
            Else
                Me.m_TaskList.Add(New TaskList.TaskListEntry(id, guid, kurz, tasktype))
            End If
        Next

        ' alles was nicht per komma separiert war heuristig parsen
        For Each split As String In tasksText.Trim.Split(CChar(" "))
            tasktype = TaskList.TaskListEntry.Type.Unknown
            id = 0
            guid = Guid.Empty
            kurz = ""
            maxlen = 0

            split = split.Trim
            If split = String.Empty Then Continue For

            ' check ob era ganz geschrieben
            For Each entry As Generic.KeyValuePair(Of String, Integer) In Me.m_LeistungId
                If entry.Key.ToUpper = split.ToUpper Then
                    If entry.Key.Length > maxlen Then
                        maxlen = entry.Key.Length
                        tasktype = TaskList.TaskListEntry.Type.Task
                        id = entry.Value
                        kurz = entry.Key
                        guid = Me.m_LeistungGuid(id)
                    End If
                End If
            Next

            If maxlen = 0 Then
                ' check ob era ganz geschrieben
                For Each entry As Generic.KeyValuePair(Of String, Integer) In Me.m_LeistungsgruppeId
                    If entry.Key.ToUpper = split.ToUpper Then
                        If entry.Key.Length > maxlen Then
                            maxlen = entry.Key.Length
                            tasktype = TaskList.TaskListEntry.Type.TaskGroup
                            id = entry.Value
                            kurz = entry.Key
                            guid = Me.m_LeistungsgruppeGuid(id)
                        End If
                    End If
                Next
            End If

            ' Stops at the first unknown word and returns False. Entries matched before it stay in
            ' m_TaskList, and the text is left as the user typed it.
            If maxlen = 0 Then
                MessageBox.Show("Die Leistung " + [split].ToUpper + " wurde nicht gefunden.", "Termine suchen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                result = False
                Exit For
            End If

            Me.m_TaskList.Add(New TaskList.TaskListEntry(id, guid, kurz, tasktype))
        Next

        ' On success the text is rewritten from m_TaskList, so the user sees the stored short
        ' names in place of what was typed.
        If result Then
            Me.SetTaskNames()
        End If

        Return result
    End Function
#End Region
#End Region

End Class
