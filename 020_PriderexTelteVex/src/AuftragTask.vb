' Shows the current user's orders (ST_AUFTRAG) as parent rows with their services (ST_AUFTRAG1) as
' child rows in one grid, and lets the user edit, delete, print or start an appointment search
' from them. Fill loads both tables, filtered by user name and login time, and links them through
' the AUFTRAG_LEISTUNG relation. Refresh and OnInsert rebuild the grid through OnFill and then
' restore the selection. The expandedRows set records which orders the user expanded, so
' FormattingRow can re-expand them when rows are rebuilt; bLoadingRow mutes the expand and
' collapse handlers during that pass. Most actions first check whether the selected row's first
' column is AUF_ID (an order) or not (a service).
Imports Priderex.Common.DataConvert
Imports Priderex.Common
Imports Priderex.Control


Partial Public Class AuftragTask
    Inherits GridBase

    'Liste der expandierten Zeilen, die beim reload nach einer Aktualisierung der Daten
    'oder nach einer Rückmeldung aus Praxis wieder expandiert aufzubauen sind
    Dim expandedRows As New Hashtable
    'Wird beim Erzeugen einer neuen Zeile auf TRUE geschalten, danach wir die Zeile überprüft
    'ob sie expandiert werden soll oder nicht, bekommt nur der Anwender beim Expandieren bzw.
    'Kollabieren mit. Erst wenn die Zeile fertig initialisiert ist, wird das Flag auf FALSE
    'geschaltet
    Dim bLoadingRow As Boolean = False

    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Text = "Aufgaben " & Config.Auftrag.P1
        grdAuftrag.RootTable.Columns("AUF_PAT_NAME").Caption = Config.Patient.S1

        ' The bold style is created once here, because OnGridFormattingRow assigns this same
        ' instance to every home-visit row.
        m_HausbesuchStyle = New Janus.Windows.GridEX.GridEXFormatStyle()
        m_HausbesuchStyle.FontBold = Janus.Windows.GridEX.TriState.True

        GridControl = grdAuftrag

        ' These properties tell the GridBase ancestor which table, column prefix and status column
        ' this grid works on.
        Me.TableName = "ST_AUFTRAG"
        Me.TablePrefix = "AUF"
        Me.StatusMember = "AUF_STATUS"
        Me.EditRights = "V"

        ' The change, delete, help and print buttons and the search label are taken off the
        ' toolbar; OnChange and OnDelete are still overridden below.
        Me.barCommand.Buttons.Remove(Me.btnChange)
        Me.barCommand.Buttons.Remove(Me.btnDelete)
        Me.barCommand.Buttons.Remove(Me.btnHelp)
        Me.barCommand.Buttons.Remove(Me.btnPrint)
        Me.barCommand.Buttons.Remove(Me.lblSearch)
        panBar.Visible = True

    End Sub

    ''' <summary>
    ''' Assigning a caller switches the form into pick mode: the select button is shown, the
    ''' appointment button is hidden and the title is changed.
    ''' </summary>
    Public Overrides Property Caller() As System.Windows.Forms.Control
        Get
            Return MyBase.Caller
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            MyBase.Caller = Value
            panBar.Visible = True
            btnSelect.Visible = True
            btnTermin.Visible = False
            Me.Text = Config.Auftrag.S1 & " auswählen"
        End Set
    End Property

    ''' <summary>
    ''' When a service row is selected, the selection is remembered by its parent AUF_ID instead, so
    ''' the rebuilt grid lands back on the owning order.
    ''' </summary>
    Public Overrides Sub Refresh()
        Dim iLoc As Object = SelectedIndex

        If grdAuftrag.SelectedItems.Count > 0 Then
            If grdAuftrag.SelectedItems(0).GetRow.Cells(0).Column.Key = "ALE_ID" Then
                iLoc = ReadInteger(grdAuftrag.SelectedItems(0).GetRow.Cells("AUF_ID").Value)
            End If
        End If

        'Das ganze grid neu ausfüllen, wenn einzelne Zeilen refreshed werden, werden sie als letzte sortiert
        OnFill()

        ' SelectedIndex can be Nothing when nothing was selected; in that case the first row is
        ' selected instead.
        If Not iLoc Is Nothing Then
            SelectedIndex = iLoc
        Else
            GridControl.SelectFirst()
        End If
    End Sub

    ''' <summary>
    ''' Grouping by client is turned on only when more than one client has status 'A' and the
    ''' group-by box is visible; otherwise the client column is hidden and its sort key is dropped.
    ''' </summary>
    Public Overrides Sub Fill()
        Dim iMandantCount As Integer = ReadInteger(DbCommand.ExecuteScalar("select count(1) from ST_MANDANT where MAN_STATUS = 'A'", True))
        Dim mandantColumn As Janus.Windows.GridEX.GridEXColumn = grdAuftrag.RootTable.Columns("MandantName")
        If iMandantCount > 1 AndAlso grdAuftrag.GroupByBoxVisible Then
            ' This check stops the client group from being added again on every refill; any
            ' existing group, of whatever column, also prevents it.
            If grdAuftrag.RootTable.Groups.Count = 0 Then
                Dim col As New Janus.Windows.GridEX.GridEXGroup(mandantColumn)
                mandantColumn.Visible = True
                grdAuftrag.RootTable.Groups.Add(col)
            End If
        Else
            mandantColumn.Visible = False
            Dim sortKey As Janus.Windows.GridEX.GridEXSortKey = Nothing
            ' The matching sort key is only remembered in the loop and removed afterwards, because
            ' removing it inside For Each would change the collection while it is being
            ' enumerated.
            For Each col As Janus.Windows.GridEX.GridEXSortKey In grdAuftrag.RootTable.SortKeys
                If col.Column.Key = "MAN_ID" Then
                    sortKey = col
                    Exit For
                End If
            Next
            If Not sortKey Is Nothing Then
                grdAuftrag.RootTable.SortKeys.Remove(sortKey)
            End If
        End If
        Dim set0 As New DataSet
        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcSelect.Fill(set0)

        If Not dbcSelect.HasErrors Then
            ' The relation name becomes the DataMember of the child rows;
            ' CommandButtonClickHandler and ContextMenuTerminHandler compare against it to tell
            ' service rows from order rows.
            Dim rel As New DataRelation("AUFTRAG_LEISTUNG", set0.Tables("ST_AUFTRAG").Columns("AUF_ID"), set0.Tables("ST_AUFTRAG1").Columns("AUF_ID"))
            set0.Relations.Add(rel)

            ' The scroll position is saved and put back around the rebinding, so a refill does not
            ' jump to the top. If the select reported errors, the grid keeps its old data.
            Dim iLoc As Integer = grdAuftrag.FirstRow
            grdAuftrag.DataSource = set0
            grdAuftrag.FirstRow = iLoc
        End If
    End Sub

    ''' <summary>
    ''' An order row is expanded if the user expanded it earlier or if it has no children; all other
    ''' rows are collapsed. Any exception is swallowed.
    ''' </summary>
    Private Sub grdAuftrag_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAuftrag.FormattingRow


        bLoadingRow = True
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim iId As Integer = e.Row.Cells("AUF_ID").Value
                If expandedRows.Contains(iId) OrElse e.Row.Children = 0 Then
                    e.Row.Expanded = True
                Else
                    e.Row.Expanded = False
                End If
            End If
        Catch
        End Try
        ' This line sits after the Try block, so the flag is cleared even when an exception was
        ' swallowed.
        bLoadingRow = False
    End Sub

    ''' <summary>
    ''' Only expansions by the user reach this handler, because programmatic ones set bLoadingRow
    ''' first. The Contains check is needed since Hashtable.Add throws on a duplicate key.
    ''' </summary>
    Private Sub grdAuftrag_ExpandingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionCancelEventArgs) Handles grdAuftrag.ExpandingRow
        If bLoadingRow Then Exit Sub
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            Dim iId As Integer = e.Row.Cells("AUF_ID").Value
            If expandedRows.Contains(iId) Then
                'Zeile schon in liste vorhanden - nichts tun
            Else
                expandedRows.Add(e.Row.Cells("AUF_ID").Value, e.Row.Cells("AUF_ID").Value)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This removes the order from the set, so the next rebuild creates it collapsed unless it has
    ''' no children.
    ''' </summary>
    Private Sub grdAuftrag_CollapsingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionCancelEventArgs) Handles grdAuftrag.CollapsingRow
        If bLoadingRow Then Exit Sub
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            Dim iId As Integer = e.Row.Cells("AUF_ID").Value
            If expandedRows.Contains(iId) Then
                expandedRows.Remove(e.Row.Cells("AUF_ID").Value)
            Else
                'Zeile noch nicht in liste vorhanden - nichts tun
            End If
        End If
    End Sub

    Public Overrides Function GetDialog() As Control.DialogBase
        Return New AuftragDialog
    End Function

    ''' <summary>
    ''' The layout is loaded and saved in the database under the form's Name, so each form instance
    ''' keeps its own grid layout.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Name)
    End Function

    ''' <summary>
    ''' A report is printed only if the picker closes with OK; the dialog is disposed in either
    ''' case.
    ''' </summary>
    Public Overrides Sub OnPrintReport()
        Dim dlg As New ReportGrid
        dlg.ReportBereich = "Verordnungen"
        dlg.Caller = Me
        If dlg.ShowDialog() = DialogResult.OK Then
            Print(dlg.ReportName)
        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' With no name given, the report file is built from the configured plural, e.g. "Orders"
    ''' becomes "orders.rpx". The user and login-time parameters match the grid's own select.
    ''' </summary>
    Public Overrides Sub Print(Optional ByVal reportName As String = "")
        If reportName = "" Then
            reportName = Config.Auftrag.P1.ToLower & ".rpx"
        End If
        Dim frmReport As New ReportViewer
        With frmReport
            .Text &= " - " & Config.Auftrag.P1
            .ReportName = reportName
            .Parameters.Add("@CLOSED", "0")
            .Parameters.Add("@BEN_KURZ", Common.DbConnection.UserName)
            .Parameters.Add("@ANM_ZEIT", Common.DbConnection.LoginTime.ToString)
        End With
        frmReport.Show()
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Name, xml)
    End Sub

    ''' <summary>
    ''' Both events pass the grid's SelectedIndex as the first argument and Nothing as the patient
    ''' id.
    ''' </summary>
    Public Event AppointmentContractSearch As AppointmentContractSearchEventHandler
    Public Event AppointmentTaskSearch As AppointmentTaskSearchEventHandler
    Public Delegate Sub AppointmentContractSearchEventHandler(ByVal contractId, ByVal patientId)
    Public Delegate Sub AppointmentTaskSearchEventHandler(ByVal contractTaskId, ByVal patientId)

    ''' <summary>
    ''' Alt+t simulates a click on the appointment button through the normal toolbar handler and
    ''' returns True so the key is marked as handled. Only a lowercase t matches.
    ''' </summary>
    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
        If ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "t"c
                    Dim e As New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnTermin)
                    CommandButtonClickHandler(Me, e)
                    Return True
            End Select
        End If
        Return MyBase.ProcessDialogChar(charCode)
    End Function

    ''' <summary>
    ''' Image index 7 marks the appointment-search button. SelectedIndex follows the IndexMember set
    ''' in SelectionChanged, so an order row passes its AUF_ID and a service row passes its ALE_ID.
    ''' </summary>
    Private Sub CommandButtonClickHandler(ByVal sender As Object, ByVal e As DotNetWidgets.DotNetToolbarItemClickEventArgs) Handles barCommand.ButtonClick
        If Not grdAuftrag.GetRow Is Nothing Then
            Try
                With CType(e.Button, DotNetWidgets.DotNetToolbarButtonItem)
                    Select Case .ImageIndex
                        Case 7  'Terminsuche
                            Select Case grdAuftrag.GetRow.Table.DataMember
                                Case "ST_AUFTRAG"
                                    RaiseEvent AppointmentContractSearch(grdAuftrag.SelectedIndex, Nothing)
                                Case "AUFTRAG_LEISTUNG"
                                    RaiseEvent AppointmentTaskSearch(grdAuftrag.SelectedIndex, Nothing)
                            End Select
                    End Select
                End With
            Catch ex As InvalidCastException
            End Try
        End If
    End Sub

    Private m_HausbesuchStyle As Janus.Windows.GridEX.GridEXFormatStyle
    ''' <summary>
    ''' Only order rows (first column AUF_ID) with a data row are styled. Home visits become bold,
    ''' and the base formatting is skipped entirely for service rows.
    ''' </summary>
    Protected Overrides Sub OnGridFormattingRow(ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        If Not e.Row.DataRow Is Nothing Then
            If e.Row.Cells(0).Column.Key = "AUF_ID" Then

                Dim oRow As DataRowView = e.Row.DataRow

                If oRow("AUF_HAUSBESUCH").ToString = "True" Then
                    e.Row.RowStyle = m_HausbesuchStyle
                End If

                MyBase.OnGridFormattingRow(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The menu entry does the same dispatch as the toolbar button, but without checking an image
    ''' index.
    ''' </summary>
    Protected Overridable Sub ContextMenuTerminHandler(ByVal sender As Object, ByVal e As EventArgs) Handles menTermin.Click
        If Not grdAuftrag.GetRow Is Nothing Then
            Try
                With grdAuftrag
                    Select Case .GetRow.Table.DataMember
                        Case "ST_AUFTRAG"
                            RaiseEvent AppointmentContractSearch(grdAuftrag.SelectedIndex, Nothing)

                        Case "AUFTRAG_LEISTUNG"
                            RaiseEvent AppointmentTaskSearch(grdAuftrag.SelectedIndex, Nothing)

                    End Select
                End With
            Catch ex As InvalidCastException
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The index column and the drag-and-drop id switch with the selected level, so a drag carries
    ''' either a whole order or a single service, never a mix.
    ''' </summary>
    Private Sub grdAuftrag_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAuftrag.SelectionChanged
        If grdAuftrag.SelectedItems.Count = 0 Then Exit Sub
        If grdAuftrag.SelectedItems(0).GetRow.Cells(0).Column.Key = "AUF_ID" Then
            'Order gewählt, erlaube Bewegen des Orders, aber nicht von Einzelleistungen
            grdAuftrag.IndexMember = "AUF_ID"
            grdAuftrag.DragDropId = "Auftrag"
            grdAuftrag.AllowDrag = True
        Else
            'Leistung gewählt, erlaube Bewegen der Einzelleistungen, aber nicht eines ganzen Auftrags
            grdAuftrag.IndexMember = "ALE_ID"
            grdAuftrag.DragDropId = "Leistung"
            'Verhindern, dass voll verplante Leistungen gezogen werden können
            If CStr(grdAuftrag.SelectedItems(0).GetRow.Cells("ALE_OFFEN").Value).StartsWith("0/") Then
                grdAuftrag.AllowDrag = False
            Else
                grdAuftrag.AllowDrag = True
            End If
        End If
    End Sub

    Public Overrides Sub OnChange()
        ' RowCount is converted implicitly to Boolean, so any nonzero count passes. Only order
        ' rows are handed to the base edit.
        If grdAuftrag.RowCount Then
            'Nicht ganze Verordnung sondern umfassende Leistung wählen
            If grdAuftrag.SelectedItems(0).GetRow.Cells(0).Column.Key = "AUF_ID" Then
                MyBase.OnChange()
            Else
                MsgBox("Leistungen einer Verordnung können nicht direkt bearbeitet werden. Bitte ändern Sie die Verordnung.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Public Overrides Sub OnDelete()
        ' Order rows go to the base delete. A service row can only be removed when its service
        ' group is variable.
        If grdAuftrag.RowCount Then
            'Habe keine Leistung markiert
            'Es wird eine gesamte Verordnung zum Löschen marktiert
            If grdAuftrag.SelectedItems(0).GetRow.Cells(0).Column.Key = "AUF_ID" Then
                MyBase.OnDelete()
                Return
            End If
            'Es wird eine Leistung der Verordnung zum Löschen markiert, wenn Leistungsgruppe variabel ist
            If grdAuftrag.SelectedItems(0).GetRow.Cells("ALE_LGR_VARIABEL").Value IsNot DBNull.Value AndAlso CBool(grdAuftrag.SelectedItems(0).GetRow.Cells("ALE_LGR_VARIABEL").Value) Then
                ' The first part of ALE_OFFEN becomes iPlanned and the second part iOpen; the
                ' strings are converted implicitly to Integer.
                Dim iPlanned As Integer = grdAuftrag.SelectedItems(0).GetRow.Cells("ALE_OFFEN").Value.ToString.Split("/")(0)
                Dim iOpen As Integer = grdAuftrag.SelectedItems(0).GetRow.Cells("ALE_OFFEN").Value.ToString.Split("/")(1)
                ' Tracing the branches: "0/5" is refused; "5/5" skips the first question but asks
                ' for a delete confirmation; "2/5" asks whether to mark the service as fully
                ' planned and goes on only on Yes; "6/5" deletes without asking.
                If iPlanned = 0 Then
                    MsgBox("Diese Leistung ist bereits vollständig terminiert und kann nicht gelöscht werden.", MsgBoxStyle.Information)
                    Return
                ElseIf iPlanned >= iOpen OrElse MessageBox.Show("Es sind bereits Termine für diese Leistung geplant, die Leistung kann daher nicht entfernt werden. Wollen Sie die Leistung als vollständig geplant kennzeichnen?", "TelteVex", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.No Then
                    If iPlanned = iOpen Then
                        If MessageBox.Show("Wollen Sie die Leistung aus der Verordnung löschen?", "TelteVex", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                    ' The parameters are cleared before they are filled, so no value is left over
                    ' from an earlier call on this shared command.
                    dbcDeleteAuftragLeistung.ClearParameters()
                    dbcDeleteAuftragLeistung.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
                    dbcDeleteAuftragLeistung.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
                    dbcDeleteAuftragLeistung.GetParameter("@ale_id").ValueObject = grdAuftrag.SelectedItems(0).GetRow.Cells("ALE_ID").Value
                    dbcDeleteAuftragLeistung.Execute()
                    If Not dbcDeleteAuftragLeistung.HasErrors Then
                        ' Refresh reselects the parent order of the deleted service, because the
                        ' selected row's first column is ALE_ID.
                        Refresh()
                    End If
                End If
            Else
                MessageBox.Show("Die Leistung kann nur gelöscht werden, wenn " & Config.Leistungsgruppe.A1 & " " & Config.Leistungsgruppe.S1 & " variabel ist.", "Leistung löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Public Overrides Sub OnInsert()

        ' When the default XML interface syncs orders for the current client, manual entry is
        ' blocked unless setKarte is set. The block is skipped only in express mode without an
        ' interface.
        If XmlInterface.Active("default") Then
            If XmlInterface.SyncAuftrag(Database.Database.Mandant) Then
                If Not Config.Express OrElse Config.Schnittstelle Then
                    If Not setKarte.GetBoolean Then
                        MessageBox.Show("Sie haben eine aktive Schnittstelle zu Starke Praxis." & vbNewLine &
                                    "Für eine reibungslose Kommunikation der beiden Programme nutzen Sie bitte Starke Praxis zur Eingabe neuer Verordnungen.", "Schnittstelle aktiv", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Insert returns the new record's key, or Nothing if cancelled; the grid is refilled and
        ' the new row selected only in the first case.
        Dim iLoc As Object = Insert()
        If Not iLoc Is Nothing Then
            OnFill()
            SelectedIndex = iLoc
        End If
    End Sub

End Class
