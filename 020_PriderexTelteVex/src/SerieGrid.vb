' Shows a filterable grid of series rows from ST_SERIE, loaded by dbcSelect, whose parameters are
' rebuilt on each Fill from the date pickers, the combo boxes and whether the grid is grouped by
' TAG. Change and Delete open a SerieDialog for the first element of the selected key, and only
' after CheckTerminRights passes. Insert opens a TerminInsertDialog, and its Accepting event runs
' checks on the new record before the dialog closes. Each filter's change handler compares the
' control with a saved m_Save field, so Fill runs only on a real change. Print runs the same query
' into a sorted DataView for a report viewer.
Imports System.ComponentModel
Imports System.Data
Imports Priderex.Common
Imports Priderex.Control
Imports Janus.Windows.GridEX

Public Class SerieGrid
    Inherits GridBase

#Region "Lokale Variablen"
    ''' <summary>
    ''' The last range the date handlers accepted. The handlers compare the pickers with it to skip
    ''' redundant Fill calls, and its length is the span kept when one end is moved past the other.
    ''' </summary>
    Private m_SaveBeginn As Date
    Private m_SaveEnde As Date
    ''' <summary>
    ''' Compared with cboStatus.Value.ToString, so the status is tracked as text.
    ''' </summary>
    Private m_SaveStatus As String = ""
    ''' <summary>
    ''' The value -1 marks "not yet seen": the first ValueChanged for each combo only records the
    ''' value and does not call Fill. The same applies to the next four fields.
    ''' </summary>
    Private m_SavePatient As Integer = -1
    Private m_SaveGruppe As Integer = -1
    Private m_SaveMitarbeiter As Integer = -1
    Private m_SaveRaum As Integer = -1
    Private m_SaveGeraet As Integer = -1
    ''' <summary>
    ''' A strikeout style that GridFormattingRowHandler gives to rows whose SER_STATUS is GELOESCHT.
    ''' </summary>
    Private m_DeletedStyle As GridEXFormatStyle
#End Region

#Region "Konstruktor"
    Public Sub New()

        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        cboPatient.EmptyText = Config.Config.Patient.EmptyText
        cboPatient.NullText = Config.Config.Patient.NullText
        cboPatient.ValidateName = Config.Config.Patient.S1
        grdSerie.RootTable.Columns("SER_AUF_NUMMER").Caption = Config.Config.Auftrag.S1
        lblSearch.Visible = False
        txtSearch.Visible = False
        ' The base class works through GridControl; Delete reads SelectedText and Row from it.
        GridControl = grdSerie
        m_DeletedStyle = New GridEXFormatStyle
        m_DeletedStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True

        ' Tabellendefinition
        TableName = "ST_SERIE"
        TablePrefix = "SER"
        EditRights = "S"

        ' Default-Werte für die Filter
        m_SaveBeginn = Date.Today.AddDays(-((CInt(Today.DayOfWeek) + 6) Mod 7))
        ' The default range runs from that Monday for setHorizont days.
        m_SaveEnde = m_SaveBeginn.AddDays(setHorizont.GetInteger())
        ' The saved fields are set before the pickers, so the ValueChanged handlers find equal
        ' values and do not call Fill during construction.
        calBeginn.Value = m_SaveBeginn
        calEnde.Value = m_SaveEnde
        ' Each lookup combo gets its null value and the user name and login time as query
        ' parameters before it is filled.
        cboPatient.NullValue = 0
        dbcPatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcPatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboPatient.Fill()
        cboGruppe.NullValue = 0
        dbcGruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboGruppe.Fill()
        cboStatus.NullValue = ""
        dbcStatus.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcStatus.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboStatus.Fill()
        cboMitarbeiter.NullValue = 0
        dbcMitarbeiter.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcMitarbeiter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboMitarbeiter.Fill()
        cboRaum.NullValue = 0
        dbcRaum.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcRaum.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboRaum.Fill()
        cboGeraet.NullValue = 0
        dbcGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboGeraet.Fill()
        cboGeraet.NullValue = 0
        dbcGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboGeraet.Fill()

        ' Focus
        StartControl = calBeginn
        ' In Express mode the group filter and its search button are hidden, and the group filter
        ' is then ignored in the name column's caption.
        cboGruppe.Visible = Not Config.Config.Express
        btnGruppeSuche.Visible = Not Config.Config.Express
    End Sub
#End Region

#Region "Öffentliche Interfaces"
    Public Overrides Function Change() As DialogResult
        ' SelectedIndex is a key array, and its first element is the series id passed to the
        ' dialog.
        If Not CheckTerminRights(SelectedIndex, True) Then Return DialogResult.Cancel

        Dim form As New SerieDialog
        form.IndexValue = CType(SelectedIndex, Object())(0)
        Return form.ShowDialog()
    End Function

    ''' <summary>
    ''' Returns False and GetDialog returns Nothing, so editing runs through the Change, Delete and
    ''' Insert overrides instead of a generic dialog.
    ''' </summary>
    Public Overrides ReadOnly Property HasDialog() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Sub CheckButtons()
    End Sub

    ''' <summary>
    ''' A user without the "T" right may still go on if they hold "E", have a positive numeric
    ''' UserAlias, and the series' SER_MIT_ID equals that alias. After that the "S" right is always
    ''' required, and its check shows its own message whatever showMessage says.
    ''' </summary>
    Private Function CheckTerminRights(indexValue As Object, Optional showMessage As Boolean = True) As Boolean
        If Not CheckRights("T", False) Then
            If CheckRights("E", False) AndAlso CInt(DbConnection.UserAlias) > 0 Then
                Dim id As Object
                ' Accepts either a key array, taking its first element, or a plain id value.
                If TypeOf indexValue Is Object() Then
                    id = CType(indexValue, Object())(0)
                Else
                    id = indexValue
                End If

                Dim dbc As New DbCommand("select SER_MIT_ID from ST_SERIE where SER_ID = @ser_id")
                Dim dbpSerId As New DbParameter
                dbpSerId.DbType = System.Data.DbType.Int32
                dbpSerId.ParameterName = "@ser_id"
                dbpSerId.ValueObject = id
                dbc.Parameters.Add(dbpSerId)
                ' Reads the employee of the series with a scalar query and compares it with the
                ' user's alias.
                If DataConvert.ReadInteger(dbc.ExecuteScalar()) = CInt(DbConnection.UserAlias) Then
                    ' OK
                Else
                    If showMessage Then
                        CheckRights("T", True)
                    End If
                    Return False
                End If
            Else
                If showMessage Then
                    CheckRights("T", True)
                End If
                Return False
            End If
        End If

        If Not CheckRights("S", True) Then
            Return False
        End If

        Return True
    End Function

    Public Overrides Function Delete() As Boolean
        If Not CheckTerminRights(SelectedIndex, True) Then
            Return False
        End If

        ' Selected text and row are captured before the delete, so Relocate can reposition the
        ' grid once the row is gone.
        Dim text As String = GridControl.SelectedText
        Dim selRow As Integer = GridControl.Row

        Dim form As New SerieDialog
        form.IndexValue = CType(SelectedIndex, Object())(0)
        If form.Delete() Then
            Relocate(text, selRow)
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Sub Fill()
        ' A user with an empty rights string and a positive alias is locked to their own employee
        ' filter. Once that no longer applies, the combo is enabled again and its value is
        ' cleared.
        If DbConnection.UserRights = "" AndAlso CInt(DbConnection.UserAlias) > 0 Then
            cboMitarbeiter.Value = CInt(DbConnection.UserAlias)
            cboMitarbeiter.Enabled = False
        Else
            If Not cboMitarbeiter.Enabled Then
                cboMitarbeiter.Enabled = True
                cboMitarbeiter.Value = DBNull.Value
            End If
        End If

        Try
            ' The order-number column is shown only when dbcCheckAuftrag returns a count above
            ' zero. Any exception is swallowed and the column keeps its current visibility.
            Dim count As Integer = _
                    DataConvert.ReadInteger(dbcCheckAuftrag.Execute())
            grdSerie.RootTable.Columns("SER_AUF_NUMMER").Visible = _
                    (count > 0)
        Catch ex As Exception
        End Try

        Dim ds As New DataSet
        Dim text As String

        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = _
                DbConnection.LoginTime
        ' The deleted flag is taken from the per-user setting only when there is no Caller;
        ' otherwise @deleted keeps whatever value it already had.
        If Caller Is Nothing Then
            If DbConnection.UserName > "" Then
                setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            End If
            setShowDeleted.Read()
            dbcSelect.GetParameter("@deleted").ValueObject = _
                    setShowDeleted.GetBoolean()
        End If
        dbcSelect.GetParameter("@pat_id").ValueObject = cboPatient.Value
        dbcSelect.GetParameter("@gru_id").ValueObject = cboGruppe.Value
        dbcSelect.GetParameter("@mit_id").ValueObject = cboMitarbeiter.Value
        dbcSelect.GetParameter("@rau_id").ValueObject = cboRaum.Value
        dbcSelect.GetParameter("@ger_id").ValueObject = cboGeraet.Value
        dbcSelect.GetParameter("@beginn").ValueObject = calBeginn.Value
        dbcSelect.GetParameter("@ende").ValueObject = calEnde.Value
        dbcSelect.GetParameter("@status").ValueObject = cboStatus.Value
        ' @wochentage is True only while the grid has a group on the TAG column.
        dbcSelect.GetParameter("@wochentage").ValueObject = False
        For i As Integer = 0 To grdSerie.RootTable.Groups.Count - 1
            If grdSerie.RootTable.Groups(i).Column.Key = "TAG" Then
                dbcSelect.GetParameter("@wochentage").ValueObject = True
                Exit For
            End If
        Next
        ' Keeps the checkbox in step with the grid. If the TAG group was removed in the grid, the
        ' box is unchecked, which raises CheckedChanged, and WochentageCheckedChangedHandler then
        ' calls Fill again.
        If Not DataConvert.ReadBoolean(dbcSelect.GetParameter( _
                "@wochentage").ValueObject) AndAlso chkWochentage.Checked _
        Then
            chkWochentage.Checked = False
        End If
        dbcSelect.Fill(ds)
        If Not dbcSelect.HasErrors Then
            ' The selected key is taken before rebinding and restored if the new table still
            ' contains it. Rows.Contains depends on the table having a primary key.
            Dim idx As Object() = CType(grdSerie.SelectedIndex, Object())
            ' Rows without a patient name show the group name instead, so one column serves both.
            For Each rowSerie As DataRow In ds.Tables("ST_SERIE").Rows
                If DataConvert.ReadString(rowSerie("SER_PAT_NAME")) _
                        <= "" Then
                    rowSerie("SER_PAT_NAME") = rowSerie("SER_GRU_NAME")
                End If
            Next
            grdSerie.DataSource = ds
            If idx IsNot Nothing Then
                If ds.Tables(0).Rows.Contains(idx) Then
                    grdSerie.SelectedIndex = idx
                Else
                    grdSerie.SelectFirst()
                End If
            Else
                grdSerie.SelectFirst()
            End If
        End If

        ' The caption gets " / Gruppe" only when neither the patient nor the group filter is set
        ' and Express is off, because only then can the column mix both kinds of names.
        text = Config.Config.Patient.S1
        If cboPatient.Value Is DBNull.Value _
            AndAlso cboGruppe.Value Is DBNull.Value _
            AndAlso Not Config.Config.Express Then
            text = text & " / Gruppe"
        End If
        grdSerie.RootTable.Columns("SER_PAT_NAME").Caption = text
    End Sub

    Public Overrides Function GetDialog() As DialogBase
        Return Nothing
    End Function

    Public Overrides Function Insert() As Object
        ' Insert needs either the "T" or the "E" right. The rights message is shown only when both
        ' are missing.
        If Not CheckRights("T", False) AndAlso Not CheckRights("E", False) Then
            CheckRights("T", True)
            Return Nothing
        End If

        Dim form As New TerminInsertDialog
        form.Datum = Date.Today
        ' Starts at the next full hour: at 14:35, Now.Hour + 1 = 15 gives 15:00 today, and during
        ' the 23rd hour it gives midnight of the next day.
        form.Beginn = Date.Today.AddHours(Now.Hour + 1)
        ' The handler runs when the dialog accepts, so a failed check sets the result to Cancel.
        AddHandler form.Accepting, AddressOf RefreshAfterInsertHandler
        If form.ShowDialog() = DialogResult.OK Then
            Return form.IndexValue
        Else
            Return Nothing
        End If
    End Function

    Public Overrides Sub OnPrintReport()
        Dim form As New ReportGrid
        form.ReportBereich = "Serien"
        form.Caller = Me
        If form.ShowDialog() = DialogResult.OK Then
            Print(form.ReportName)
        End If
    End Sub


    Public Overrides Sub Print(Optional ByVal reportName As String = "")
        ' Without a report name, the default "serien.rpx" is used.
        If reportName = "" Then reportName = "serien.rpx"

        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = _
                DbConnection.LoginTime
        If Caller Is Nothing Then
            ' The setting name is not set here, so Print reads whichever per-user name Fill last
            ' set.
            setShowDeleted.Read()
            dbcSelect.GetParameter("@deleted").ValueObject = _
                    setShowDeleted.GetBoolean()
        End If
        dbcSelect.GetParameter("@pat_id").ValueObject = cboPatient.Value
        dbcSelect.GetParameter("@gru_id").ValueObject = cboGruppe.Value
        dbcSelect.GetParameter("@mit_id").ValueObject = cboMitarbeiter.Value
        dbcSelect.GetParameter("@rau_id").ValueObject = cboRaum.Value
        dbcSelect.GetParameter("@ger_id").ValueObject = cboGeraet.Value
        dbcSelect.GetParameter("@beginn").ValueObject = calBeginn.Value
        dbcSelect.GetParameter("@ende").ValueObject = calEnde.Value
        dbcSelect.GetParameter("@status").ValueObject = cboStatus.Value
        dbcSelect.GetParameter("@wochentage").ValueObject = False
        For i As Integer = 0 To grdSerie.RootTable.Groups.Count - 1
            If grdSerie.RootTable.Groups(i).Column.Key = "TAG" Then
                dbcSelect.GetParameter("@wochentage").ValueObject = True
                Exit For
            End If
        Next
        If Not DataConvert.ReadBoolean(dbcSelect.GetParameter( _
                "@wochentage").ValueObject) AndAlso chkWochentage.Checked _
        Then
            chkWochentage.Checked = False
        End If

        ' The same filter parameters as in Fill are used, so the report matches the grid's current
        ' filters.
        Dim ds As New DbDataSet
        dbcSelect.Fill(ds.DataSet)

        Dim dv As New DataView(ds.DataTable)
        ' Sorts by TAG first, so weekdays stay together, then by start time ascending and start
        ' date descending.
        dv.Sort = "TAG, SER_BEGINN ASC, SER_STARTDATUM DESC"

        Dim viewer As New ReportViewer
        With viewer
            .Text &= " - Serien"
            .ReportName = reportName
            ' The report receives the weekday checkbox state after it has been synced with the
            ' grid grouping above.
            .Parameters.Add("@chk_wochentage", chkWochentage.Checked)
            .Parameters.Add("@BEN_KURZ", DbConnection.UserName)
            .Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)
            .ReportDataSource = dv
            .ReportDataMember = dv.Table.TableName
            .Show()
        End With
    End Sub

#End Region

#Region "Lokale Funktionen"
    ''' <summary>
    ''' The result starts at OK, so the dialog closes. Cancel is set when a check fails. The checks
    ''' run only for single appointments, meaning those with an empty Serienmuster.
    ''' </summary>
    Private Sub RefreshAfterInsertHandler(form As DialogBase, ByRef result As DialogBaseResult)
        result = DialogBaseResult.OK
        If TypeOf form Is TerminInsertDialog Then
            If CType(form, TerminInsertDialog).Serienmuster <= "" Then
                ' Checks run in a fixed order, and the first failure ends the handler: house
                ' visit, then conflicts, then times. Types Gruppe, Anwesenheit and Pause skip the
                ' time check.
                If Not Database.DbTermin.CheckHausbesuchAfterInsert(form.IdValue, True) Then
                    result = DialogBaseResult.Cancel
                    Return
                End If

                ' The conflict check's result becomes the handler's result directly, so any value
                ' other than OK stops the remaining steps.
                result = Database.DbTermin.CheckKonfliktAfterInsert(form.IdValue, True)
                If result <> DialogBaseResult.OK Then Return

                Select Case CType(form, TerminInsertDialog).Typ
                    Case Database.TerminTyp.Gruppe, Database.TerminTyp.Anwesenheit, Database.TerminTyp.Pause
                    Case Else
                        If Not Database.DbTermin.CheckZeitenAfterInsert(form.IdValue, DBNull.Value, Nothing, Nothing, Nothing, Nothing, Nothing, True, False) Then
                            result = DialogBaseResult.Cancel
                            Return
                        End If
                End Select
            End If

            ' A one-shot step: the flag and the dialog reference are cleared after the dialog is
            ' shown modally. It runs for series inserts too, but only when no earlier check
            ' returned.
            If CType(form, TerminInsertDialog).ShowTermine Then
                CType(form, TerminInsertDialog).ShowTermine = False
                If CType(form, TerminInsertDialog).ShowTermineDialog IsNot Nothing Then
                    CType(form, TerminInsertDialog).ShowTermineDialog.ShowDialog()
                    CType(form, TerminInsertDialog).ShowTermineDialog = Nothing
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' The layout is stored under this control's Name.
    ''' </summary>
    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Me.Name, xml)
    End Sub

#End Region

#Region "Event-Steuerung"

    ''' <summary>
    ''' Each search button asks for the grid form it should open for its lookup.
    ''' </summary>
    Private Sub GetPatientGridHandler(ByRef form As FormBase) Handles btnPatientSuche.GetForm
        form = New PatientGrid
    End Sub

    Private Sub GetGruppeGridHandler(ByRef form As FormBase) Handles btnGruppeSuche.GetForm
        form = New GruppeGrid
    End Sub

    Private Sub GetMitarbeiterGridHandler(ByRef form As FormBase) Handles btnMitarbeiter.GetForm
        form = New MitarbeiterGrid
    End Sub

    Private Sub GetRaumGridHandler(ByRef form As FormBase) Handles btnRaum.GetForm
        form = New RaumGrid
    End Sub

    Private Sub GetGeraetGridHandler(ByRef form As FormBase) Handles btnGeraet.GetForm
        form = New GeraetGrid
    End Sub
#End Region

#Region "Lokale Funktionen"
    Private Sub BeginnChangedHandler(sender As Object, e As EventArgs) Handles calBeginn.ValueChanged
        ' The span is computed from the old saved range before m_SaveBeginn changes. With 1st–8th
        ' (7 days), moving Beginn to the 10th pushes Ende to the 17th. Setting calEnde then finds
        ' m_SaveEnde already equal, so only this handler calls Fill.
        If calBeginn.Value <> m_SaveBeginn Then
            Dim delta As Double
            delta = (m_SaveEnde.Subtract(m_SaveBeginn)).TotalDays
            m_SaveBeginn = calBeginn.Value
            If calBeginn.Value > calEnde.Value Then
                m_SaveEnde = m_SaveBeginn.AddDays(delta)
                calEnde.Value = m_SaveEnde
            End If
            Fill()
        End If
    End Sub

    Private Sub EndeChangedHandler(sender As Object, e As EventArgs) Handles calEnde.ValueChanged
        ' Mirrors the Beginn handler: when Ende moves before Beginn, Beginn is moved back by the
        ' old span.
        If calEnde.Value <> m_SaveEnde Then
            Dim delta As Double
            delta = (m_SaveEnde.Subtract(m_SaveBeginn)).TotalDays
            m_SaveEnde = calEnde.Value
            If calEnde.Value < calBeginn.Value Then
                m_SaveBeginn = m_SaveEnde.AddDays(-delta)
                calBeginn.Value = m_SaveBeginn
            End If
            Fill()
        End If
    End Sub

    Private Sub StatusChangedHandler(sender As Object, e As EventArgs) Handles cboStatus.ValueChanged
        ' The status is compared as text against the saved string.
        If cboStatus.Value.ToString <> m_SaveStatus Then
            m_SaveStatus = cboStatus.Value.ToString
            Fill()
        End If
    End Sub

    Private Sub PatientChangedHandler(sender As Object, e As EventArgs) Handles cboPatient.ValueChanged
        ' While the saved value is still -1, only the value is stored. Fill reads the combo
        ' directly, so it makes no difference that it runs before the new value is saved.
        If DataConvert.ReadInteger(cboPatient.Value) <> m_SavePatient Then
            If m_SavePatient >= 0 Then
                Fill()
            End If
            m_SavePatient = DataConvert.ReadInteger(cboPatient.Value)
        End If
    End Sub

    Private Sub GruppeChangedHandler(sender As Object, e As EventArgs) Handles cboGruppe.ValueChanged
        If DataConvert.ReadInteger(cboGruppe.Value) <> m_SaveGruppe Then
            If m_SaveGruppe >= 0 Then
                Fill()
            End If
            m_SaveGruppe = DataConvert.ReadInteger(cboGruppe.Value)
        End If
    End Sub

    Private Sub MitarbeiterChangedHandler(sender As Object, e As EventArgs) Handles cboMitarbeiter.ValueChanged
        If DataConvert.ReadInteger(cboMitarbeiter.Value) <> m_SaveMitarbeiter Then
            If m_SaveMitarbeiter >= 0 Then
                Fill()
            End If
            m_SaveMitarbeiter = DataConvert.ReadInteger(cboMitarbeiter.Value)
        End If
    End Sub

    Private Sub RaumChangedHandler(sender As Object, e As EventArgs) Handles cboRaum.ValueChanged
        If DataConvert.ReadInteger(cboRaum.Value) <> m_SaveRaum Then
            If m_SaveRaum >= 0 Then
                Fill()
            End If
            m_SaveRaum = DataConvert.ReadInteger(cboRaum.Value)
        End If
    End Sub

    Private Sub GeraetChangedHandler(sender As Object, e As EventArgs) Handles cboGeraet.ValueChanged
        If DataConvert.ReadInteger(cboGeraet.Value) <> m_SaveGeraet Then
            If m_SaveGeraet >= 0 Then
                Fill()
            End If
            m_SaveGeraet = DataConvert.ReadInteger(cboGeraet.Value)
        End If
    End Sub

    Private Sub WochentageCheckedChangedHandler( _
        sender As Object, e As EventArgs) Handles chkWochentage.CheckedChanged
        ' Finds an existing TAG group, then adds or removes one so the grid matches the checkbox
        ' before Fill sets @wochentage from the groups.
        Dim group As GridEXGroup = Nothing
        For i As Integer = 0 To grdSerie.RootTable.Groups.Count - 1
            Dim g As GridEXGroup = grdSerie.RootTable.Groups(i)
            If g.Column.Key = "TAG" Then
                group = g
                Exit For
            End If
        Next
        If chkWochentage.Checked Then
            If group Is Nothing Then
                grdSerie.RootTable.Groups.Add( _
                    New GridEXGroup( _
                        grdSerie.RootTable.Columns("TAG")))
            End If
        Else
            If group IsNot Nothing Then
                grdSerie.RootTable.Groups.Remove(group)
            End If
        End If
        Fill()
    End Sub

    Private Sub GridFormattingRowHandler( _
        sender As Object, e As RowLoadEventArgs) _
    Handles grdSerie.FormattingRow
        ' Rows without a DataRow, such as group rows, are left alone.
        If e.Row.DataRow IsNot Nothing Then
            With CType(e.Row.DataRow, DataRowView)
                If DataConvert.ReadString(.Item("SER_STATUS")) = "GELOESCHT" Then
                    e.Row.RowStyle = m_DeletedStyle
                End If
            End With
        End If
    End Sub

    Private Sub GridGroupsChangedHandler( _
        sender As Object, e As GroupsChangedEventArgs) _
    Handles grdSerie.GroupsChanged
        Fill()
    End Sub
#End Region

End Class
