' Loads three priority lists (Mitarbeiter, Raum and Geraet) for the record in IndexValue, lets the
' user reorder them, and writes every row back when OK is clicked. OnLoad fills each data set
' through its dbc command and removes the tab of any list that failed or came back empty. Each
' surviving list is offered as ID/short-name choices in the cross-reference columns of the other
' two grids. The Move methods and the CellUpdated handlers keep each row's SORT column in step
' with its priority through the matching UpdateSort method. btnOK_Click saves each remaining list
' in its own transaction.
Imports Priderex.Common
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Priderex.TelteVex.Database

Public Class LeistungPrioDialog
    Inherits Priderex.Control.FormBase

    ''' <summary>
    ''' Enables editing on all three grids. The combo items are added in the order Mitarbeiter,
    ''' Raum, Gerät, so their indexes 0, 1 and 2 match the Dimension values that OnLoad maps to
    ''' tabs.
    ''' </summary>
    Sub New()
        InitializeComponent()

        grdMitarbeiter.AllowEdit = InheritableBoolean.True
        grdRaum.AllowEdit = InheritableBoolean.True
        grdGeraet.AllowEdit = InheritableBoolean.True

        cboDimension.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Mitarbeiter"))
        cboDimension.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Raum"))
        cboDimension.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem("Gerät"))
    End Sub

    ''' <summary>
    ''' Holds the index of the tab to open and, after OK, the combo index read back from
    ''' cboDimension; 0, 1 and 2 select the Mitarbeiter, Raum and Geraet tabs.
    ''' </summary>
    Private m_Dimension As Integer
    Public Property Dimension As Integer
        Get
            Return m_Dimension
        End Get
        Set(value As Integer)
            m_Dimension = value
        End Set
    End Property

    ''' <summary>
    ''' Grid layouts are stored and restored under the form's Name, so every instance of this dialog
    ''' shares one saved layout.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function

    ''' <summary>
    ''' Moves the selected Geraet row one place: direction 1 moves it down and -1 moves it up. A
    ''' higher LGE_PRIO sorts first through the SORT prefix. Different priorities on the two rows
    ''' are swapped. Equal priorities are split by one step, clamped to 0..9999. Example: source 5
    ''' and next row 5, moving down, gives source 4 and the neighbour stays 5. Source 5 and previous
    ''' row 7, moving up, gives source 7 and neighbour 5.
    ''' </summary>
    Private Sub MoveGeraet(direction As Integer)
        Dim sourcerow As DataRow
        Dim destrow As DataRow
        Dim index As Object
        Dim i1 As Integer
        Dim i2 As Integer


        ' An empty grid has nothing to move, and neither the rebind nor the reselect runs.
        If grdGeraet.RowCount > 0 Then
            ' The selection is kept as an Object and handed to the data-set helpers, which resolve
            ' it to the current and neighbouring rows.
            index = grdGeraet.SelectedIndex
            If index IsNot Nothing Then
                sourcerow = dtsGeraet.CurrentRow(index)
                If direction > 0 Then
                    destrow = dtsGeraet.NextRow(index)
                Else
                    destrow = dtsGeraet.PreviousRow(index)
                End If
                ' At the first or last row there is no neighbour, so the method leaves without
                ' rebinding and the selection stays where it is.
                If destrow IsNot Nothing Then
                    i1 = DataConvert.ReadInteger(sourcerow.Item("LGE_PRIO"))
                    i2 = DataConvert.ReadInteger(destrow.Item("LGE_PRIO"))
                    ' When the two rows hold different priorities, exchanging them is enough for
                    ' the rows to trade places once SORT is recomputed.
                    If i1 <> i2 Then
                        '' Wenn die Prios ungleich sind: Merge
                        Dim i_tmp = i1
                        i1 = i2
                        i2 = i_tmp
                    ElseIf direction > 0 Then
                        ' At priority 0 the source cannot go lower, so the neighbour is raised
                        ' instead. Example: both at 0, moving down, gives the neighbour 1, which
                        ' then sorts above the source.
                        If i1 > 0 Then
                            '' Runter = Prio-= 1
                            i1 -= 1
                        Else
                            '' Runter = Prio+= 1
                            i2 += 1
                        End If
                    Else
                        ' At 9999 the source cannot go higher, so the neighbour is lowered
                        ' instead. Keeping values within 0..9999 keeps the SORT prefix at four
                        ' digits.
                        If i1 < 9999 Then
                            '' Hoch = Prio+= 1
                            i1 += 1
                        Else
                            '' Hoch = Prio-= 1
                            i2 -= 1
                        End If
                    End If
                    ' Each priority is written and its SORT value recomputed right away, so both
                    ' rows are re-sorted before the grid is rebound.
                    sourcerow.Item("LGE_PRIO") = i1
                    UpdateSortGeraet(sourcerow)
                    destrow.Item("LGE_PRIO") = i2
                    UpdateSortGeraet(destrow)
                    ' The value returned by MoveValue becomes the selection restored after the
                    ' rebind, so the moved row stays selected.
                    index = dtsGeraet.MoveValue(index, direction)
                Else
                    Exit Sub
                End If
            End If
            ' Rebinding makes the grid pick up the changed priorities and SORT values. This also
            ' runs when nothing was selected, and then the selection is set to Nothing.
            grdGeraet.DataSource = dtsGeraet.DataSet
            grdGeraet.SelectedIndex = index
        End If
    End Sub

    ''' <summary>
    ''' Does the same as MoveGeraet for the Mitarbeiter list, using LMI_PRIO, dtsMitarbeiter and
    ''' UpdateSortMitarbeiter with the same swap-or-split rules and the same 0..9999 clamp.
    ''' </summary>
    Private Sub MoveMitarbeiter(direction As Integer)
        Dim sourcerow As DataRow
        Dim destrow As DataRow
        Dim index As Object
        Dim i1 As Integer
        Dim i2 As Integer


        If grdMitarbeiter.RowCount > 0 Then
            index = grdMitarbeiter.SelectedIndex
            If index IsNot Nothing Then
                sourcerow = dtsMitarbeiter.CurrentRow(index)
                If direction > 0 Then
                    destrow = dtsMitarbeiter.NextRow(index)
                Else
                    destrow = dtsMitarbeiter.PreviousRow(index)
                End If
                If destrow IsNot Nothing Then
                    i1 = DataConvert.ReadInteger(sourcerow.Item("LMI_PRIO"))
                    i2 = DataConvert.ReadInteger(destrow.Item("LMI_PRIO"))
                    ' Different priorities are swapped; equal ones are split by one step in the
                    ' branches below.
                    If i1 <> i2 Then
                        '' Wenn die Prios ungleich sind: Merge
                        Dim i_tmp = i1
                        i1 = i2
                        i2 = i_tmp
                    ElseIf direction > 0 Then
                        If i1 > 0 Then
                            '' Runter = Prio-= 1
                            i1 -= 1
                        Else
                            '' Runter = Prio+= 1
                            i2 += 1
                        End If
                    Else
                        If i1 < 9999 Then
                            '' Hoch = Prio+= 1
                            i1 += 1
                        Else
                            '' Hoch = Prio-= 1
                            i2 -= 1
                        End If
                    End If
                    sourcerow.Item("LMI_PRIO") = i1
                    UpdateSortMitarbeiter(sourcerow)
                    destrow.Item("LMI_PRIO") = i2
                    UpdateSortMitarbeiter(destrow)
                    ' The returned value becomes the selection restored after the rebind.
                    index = dtsMitarbeiter.MoveValue(index, direction)
                Else
                    Exit Sub
                End If
            End If
            grdMitarbeiter.DataSource = dtsMitarbeiter.DataSet
            grdMitarbeiter.SelectedIndex = index
        End If
    End Sub

    ''' <summary>
    ''' Does the same as MoveGeraet for the Raum list, using LRA_PRIO, dtsRaum and UpdateSortRaum
    ''' with the same swap-or-split rules and the same 0..9999 clamp.
    ''' </summary>
    Private Sub MoveRaum(direction As Integer)
        Dim sourcerow As DataRow
        Dim destrow As DataRow
        Dim index As Object
        Dim i1 As Integer
        Dim i2 As Integer


        If grdRaum.RowCount > 0 Then
            index = grdRaum.SelectedIndex
            If index IsNot Nothing Then
                sourcerow = dtsRaum.CurrentRow(index)
                If direction > 0 Then
                    destrow = dtsRaum.NextRow(index)
                Else
                    destrow = dtsRaum.PreviousRow(index)
                End If
                If destrow IsNot Nothing Then
                    i1 = DataConvert.ReadInteger(sourcerow.Item("LRA_PRIO"))
                    i2 = DataConvert.ReadInteger(destrow.Item("LRA_PRIO"))
                    ' Different priorities are swapped; equal ones are split by one step in the
                    ' branches below.
                    If i1 <> i2 Then
                        '' Wenn die Prios ungleich sind: Merge
                        Dim i_tmp = i1
                        i1 = i2
                        i2 = i_tmp
                    ElseIf direction > 0 Then
                        If i1 > 0 Then
                            '' Runter = Prio-= 1
                            i1 -= 1
                        Else
                            '' Runter = Prio+= 1
                            i2 += 1
                        End If
                    Else
                        If i1 < 9999 Then
                            '' Hoch = Prio+= 1
                            i1 += 1
                        Else
                            '' Hoch = Prio-= 1
                            i2 -= 1
                        End If
                    End If
                    sourcerow.Item("LRA_PRIO") = i1
                    UpdateSortRaum(sourcerow)
                    destrow.Item("LRA_PRIO") = i2
                    UpdateSortRaum(destrow)
                    ' The returned value becomes the selection restored after the rebind.
                    index = dtsRaum.MoveValue(index, direction)
                Else
                    Exit Sub
                End If
            End If
            grdRaum.DataSource = dtsRaum.DataSet
            grdRaum.SelectedIndex = index
        End If
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' The combo is preset from Dimension before it is hidden further down, because btnOK_Click
        ' reads Dimension back from cboDimension.
        cboDimension.SelectedIndex = Dimension

        ' Clearing first leaves the set holding only this fill's rows. The user name, login time
        ' and IndexValue parameters select the rows for this record and session.
        dtsMitarbeiter.Clear()
        dbcMitarbeiter.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcMitarbeiter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcMitarbeiter.GetParameter("@lei_id").ValueObject = IndexValue
        dbcMitarbeiter.Fill(dtsMitarbeiter.DataSet)
        ' A failed or empty fill removes the tab. btnOK_Click saves only lists whose tab is still
        ' present, so these lists are never written back.
        If dbcMitarbeiter.HasErrors = False AndAlso dtsMitarbeiter.Rows.Count > 0 Then
            grdMitarbeiter.DataSource = dtsMitarbeiter.DataSet
        Else
            tabLeistung.TabPages.Remove(tabMitarbeiter)
        End If

        dtsRaum.Clear()
        dbcRaum.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcRaum.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcRaum.GetParameter("@lei_id").ValueObject = IndexValue
        dbcRaum.Fill(dtsRaum.DataSet)
        If dbcRaum.HasErrors = False AndAlso dtsRaum.Rows.Count > 0 Then
            grdRaum.DataSource = dtsRaum.DataSet
        Else
            tabLeistung.TabPages.Remove(tabRaum)
        End If

        dtsGeraet.Clear()
        dbcGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcGeraet.GetParameter("@lei_id").ValueObject = IndexValue
        dbcGeraet.Fill(dtsGeraet.DataSet)
        If dbcGeraet.HasErrors = False AndAlso dtsGeraet.Rows.Count > 0 Then
            grdGeraet.DataSource = dtsGeraet.DataSet
        Else
            tabLeistung.TabPages.Remove(tabGeraet)
        End If


        ' vlraum and vlgeraet are reused as the first and second target value list in each of the
        ' three blocks below, whichever grids those lists belong to.
        Dim vlraum As GridEXValueListItemCollection
        Dim vlgeraet As GridEXValueListItemCollection
        ' Each Mitarbeiter row adds an LMI_MIT_ID / short-name pair to the Mitarbeiter reference
        ' columns of the Raum and Geraet grids. The lists are cleared first so the entries are not
        ' duplicated. If there is no Mitarbeiter data, those columns are hidden instead.
        If dbcMitarbeiter.HasErrors = False AndAlso dtsMitarbeiter.Rows.Count > 0 Then
            vlraum = grdRaum.RootTable.Columns("LRA_MIT_KURZ").ValueList
            vlgeraet = grdGeraet.RootTable.Columns("LGE_MIT_KURZ").ValueList
            vlraum.Clear()
            vlgeraet.Clear()
            For Each drTmp As DataRow In dtsMitarbeiter.Rows
                vlraum.Add(New GridEXValueListItem(drTmp.Item("LMI_MIT_ID"), DataConvert.ReadString(drTmp.Item("LMI_MIT_KURZ"))))
                vlgeraet.Add(New GridEXValueListItem(drTmp.Item("LMI_MIT_ID"), DataConvert.ReadString(drTmp.Item("LMI_MIT_KURZ"))))
            Next
        Else
            grdRaum.RootTable.Columns("LRA_MIT_KURZ").Visible = False
            grdGeraet.RootTable.Columns("LGE_MIT_KURZ").Visible = False
        End If

        ' Raum rows supply the choices for the Raum reference columns of the Mitarbeiter and
        ' Geraet grids.
        If dbcRaum.HasErrors = False AndAlso dtsRaum.Rows.Count > 0 Then
            vlraum = grdMitarbeiter.RootTable.Columns("LMI_RAU_KURZ").ValueList
            vlgeraet = grdGeraet.RootTable.Columns("LGE_RAU_KURZ").ValueList
            vlraum.Clear()
            vlgeraet.Clear()
            For Each drTmp As DataRow In dtsRaum.Rows
                vlraum.Add(New GridEXValueListItem(drTmp.Item("LRA_RAU_ID"), DataConvert.ReadString(drTmp.Item("LRA_RAU_KURZ"))))
                vlgeraet.Add(New GridEXValueListItem(drTmp.Item("LRA_RAU_ID"), DataConvert.ReadString(drTmp.Item("LRA_RAU_KURZ"))))
            Next
        Else
            grdMitarbeiter.RootTable.Columns("LMI_RAU_KURZ").Visible = False
            grdGeraet.RootTable.Columns("LGE_RAU_KURZ").Visible = False
        End If

        ' Geraet rows supply the choices for the Geraet reference columns of the Mitarbeiter and
        ' Raum grids.
        If dbcGeraet.HasErrors = False AndAlso dtsGeraet.Rows.Count > 0 Then
            vlraum = grdMitarbeiter.RootTable.Columns("LMI_GER_KURZ").ValueList
            vlgeraet = grdRaum.RootTable.Columns("LRA_GER_KURZ").ValueList
            vlraum.Clear()
            vlgeraet.Clear()
            For Each drTmp As DataRow In dtsGeraet.Rows
                vlraum.Add(New GridEXValueListItem(drTmp.Item("LGE_GER_ID"), DataConvert.ReadString(drTmp.Item("LGE_GER_KURZ"))))
                vlgeraet.Add(New GridEXValueListItem(drTmp.Item("LGE_GER_ID"), DataConvert.ReadString(drTmp.Item("LGE_GER_KURZ"))))
            Next
        Else
            grdMitarbeiter.RootTable.Columns("LMI_GER_KURZ").Visible = False
            grdRaum.RootTable.Columns("LRA_GER_KURZ").Visible = False
        End If

        ' All six cross-reference columns end up hidden whatever the fills returned. Their values
        ' are still sent back as parameters in btnOK_Click.
        grdMitarbeiter.RootTable.Columns("LMI_RAU_KURZ").Visible = False
        grdMitarbeiter.RootTable.Columns("LMI_GER_KURZ").Visible = False
        grdRaum.RootTable.Columns("LRA_MIT_KURZ").Visible = False
        grdRaum.RootTable.Columns("LRA_GER_KURZ").Visible = False
        grdGeraet.RootTable.Columns("LGE_MIT_KURZ").Visible = False
        grdGeraet.RootTable.Columns("LGE_RAU_KURZ").Visible = False

        ' The dimension chooser is hidden, so cboDimension keeps the index preset from Dimension
        ' unless code elsewhere changes it.
        lblDimension.Visible = False
        cboDimension.Visible = False

        ' Any exception raised while selecting a tab is swallowed, and the dialog opens on
        ' whichever tab is current. A Dimension outside 0..2 matches no case and selects nothing.
        Try
            Select Case Dimension
                Case 0
                    tabLeistung.SelectedTab = tabMitarbeiter
                Case 1
                    tabLeistung.SelectedTab = tabRaum
                Case 2
                    tabLeistung.SelectedTab = tabGeraet
            End Select
        Catch
        End Try
        ' If all three lists were removed, the dialog tells the user there are no resources and
        ' closes.
        If tabLeistung.TabPages.Count = 0 Then
            MessageBox.Show("Es stehen keine Ressourcen zur Verfügung.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Stores the layout under the same form Name that LoadLayout reads back.
    ''' </summary>
    Protected Overrides Sub SaveLayout(xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub

    Private Sub UpdateSortGeraet(row As DataRow)
        ' The prefix is 9999 minus the rank, formatted to four digits, so a higher rank
        ' sorts first: rank 9999 gives "0000", 9998 gives "0001", and 0 gives "9999". Rows with the
        ' same prefix then sort by short name.
        Dim sortPrefix As Integer = 9999 - DataConvert.ReadInteger(row.Item("LGE_PRIO"))
        row.Item("SORT") = sortPrefix.ToString("0000") & DataConvert.ReadString(row.Item("LGE_GER_KURZ"))
    End Sub

    ''' <summary>
    ''' Uses the same prefix scheme as UpdateSortGeraet, built from LMI_PRIO and LMI_MIT_KURZ.
    ''' Example: priority 7 and short name "AB" give "9992AB".
    ''' </summary>
    Private Sub UpdateSortMitarbeiter(row As DataRow)
        Dim sortPrefix As Integer = 9999 - DataConvert.ReadInteger(row.Item("LMI_PRIO"))
        row.Item("SORT") = sortPrefix.ToString("0000") & DataConvert.ReadString(row.Item("LMI_MIT_KURZ"))
    End Sub

    ''' <summary>
    ''' Uses the same prefix scheme as UpdateSortGeraet, built from LRA_PRIO and LRA_RAU_KURZ.
    ''' </summary>
    Private Sub UpdateSortRaum(row As DataRow)
        Dim sortPrefix As Integer = 9999 - DataConvert.ReadInteger(row.Item("LRA_PRIO"))
        row.Item("SORT") = sortPrefix.ToString("0000") & DataConvert.ReadString(row.Item("LRA_RAU_KURZ"))
    End Sub

    ''' <summary>
    ''' Down passes 1: the row moves toward lower priority, because higher priorities sort first.
    ''' </summary>
    Private Sub btnDownGeraet_Click(sender As Object, e As EventArgs) Handles btnDownGeraet.Click
        MoveGeraet(1)
    End Sub

    ''' <summary>
    ''' Up passes -1: the row moves toward higher priority.
    ''' </summary>
    Private Sub btnUpGeraet_Click(sender As Object, e As EventArgs) Handles btnUpGeraet.Click
        MoveGeraet(-1)
    End Sub

    ''' <summary>
    ''' Restores the highlight colours that EditingCell switched off, then commits the edit to the
    ''' bound data so dtsGeraet sees the new value.
    ''' </summary>
    Private Sub grdGeraet_CellEdited(sender As Object, e As ColumnActionEventArgs) Handles grdGeraet.CellEdited
        grdGeraet.FocusCellFormatStyle.BackColor = SystemColors.Highlight
        grdGeraet.FocusCellFormatStyle.ForeColor = SystemColors.HighlightText
        grdGeraet.UpdateData()
    End Sub

    ''' <summary>
    ''' When the LGE_RANDOM flag is toggled, the new state is copied to every row with the same
    ''' LGE_PRIO. Example: with priorities 3, 3 and 2, checking one priority-3 row checks both
    ''' priority-3 rows. The grid's SelectedIndex is matched against LGE_ID. If no row matches,
    ''' state stays False and priority stays 0, so the flag is cleared on all priority-0 rows.
    ''' </summary>
    Private Sub grdGeraet_CellValueChanged(sender As Object, e As ColumnActionEventArgs) Handles grdGeraet.CellValueChanged
        If e.Column.Key = "LGE_RANDOM" Then
            Dim state As Boolean = False
            Dim prio As Integer = 0

            ' The pending edit is committed first so the row lookup below reads the new flag
            ' value.
            grdGeraet.UpdateData()
            Dim id As Integer = DataConvert.ReadInteger(grdGeraet.SelectedIndex)
            For Each drTmp As DataRow In dtsGeraet.Rows
                If DataConvert.ReadInteger(drTmp.Item("LGE_ID")) = id Then
                    state = DataConvert.ReadBoolean(drTmp.Item("LGE_RANDOM"))
                    prio = DataConvert.ReadInteger(drTmp.Item("LGE_PRIO"))
                    Exit For
                End If
            Next
            For Each drTmp As DataRow In dtsGeraet.Rows
                If DataConvert.ReadInteger(drTmp.Item("LGE_PRIO")) = prio Then
                    drTmp.Item("LGE_RANDOM") = state
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Recomputes SORT for every row after any cell update, so a priority typed directly into the
    ''' grid re-sorts the list just as the buttons do.
    ''' </summary>
    Private Sub grdGeraet_CellUpdated(sender As Object, e As ColumnActionEventArgs) Handles grdGeraet.CellUpdated
        grdGeraet.UpdateData()
        For Each drTmp As DataRow In dtsGeraet.Rows
            UpdateSortGeraet(drTmp)
        Next
    End Sub

    ''' <summary>
    ''' While an editable cell is being edited, the focus cell uses normal text colours. CellEdited
    ''' puts the highlight back afterwards.
    ''' </summary>
    Private Sub grdGeraet_EditingCell(sender As Object, e As EditingCellEventArgs) Handles grdGeraet.EditingCell
        If e.Column.EditType <> EditType.NoEdit Then
            grdGeraet.FocusCellFormatStyle.BackColor = SystemColors.HighlightText
            grdGeraet.FocusCellFormatStyle.ForeColor = SystemColors.WindowText
        End If
    End Sub

    Private Sub btnDownMitarbeiter_Click(sender As Object, e As EventArgs) Handles btnDownMitarbeiter.Click
        MoveMitarbeiter(1)
    End Sub

    Private Sub btnUpMitarbeiter_Click(sender As Object, e As EventArgs) Handles btnUpMitarbeiter.Click
        MoveMitarbeiter(-1)
    End Sub

    ''' <summary>
    ''' Restores the highlight colours and commits the edit to dtsMitarbeiter.
    ''' </summary>
    Private Sub grdMitarbeiter_CellEdited(sender As Object, e As ColumnActionEventArgs) Handles grdMitarbeiter.CellEdited
        grdMitarbeiter.FocusCellFormatStyle.BackColor = SystemColors.Highlight
        grdMitarbeiter.FocusCellFormatStyle.ForeColor = SystemColors.HighlightText
        grdMitarbeiter.UpdateData()
    End Sub

    ''' <summary>
    ''' Copies the LMI_RANDOM state of the selected row, matched by LMI_ID, to every row with the
    ''' same LMI_PRIO. When no row matches, the flag is cleared on the priority-0 rows.
    ''' </summary>
    Private Sub grdMitarbeiter_CellValueChanged(sender As Object, e As ColumnActionEventArgs) Handles grdMitarbeiter.CellValueChanged
        If e.Column.Key = "LMI_RANDOM" Then
            Dim state As Boolean = False
            Dim prio As Integer = 0

            grdMitarbeiter.UpdateData()
            Dim id As Integer = DataConvert.ReadInteger(grdMitarbeiter.SelectedIndex)
            For Each drTmp As DataRow In dtsMitarbeiter.Rows
                If DataConvert.ReadInteger(drTmp.Item("LMI_ID")) = id Then
                    state = DataConvert.ReadBoolean(drTmp.Item("LMI_RANDOM"))
                    prio = DataConvert.ReadInteger(drTmp.Item("LMI_PRIO"))
                    Exit For
                End If
            Next
            For Each drTmp As DataRow In dtsMitarbeiter.Rows
                If DataConvert.ReadInteger(drTmp.Item("LMI_PRIO")) = prio Then
                    drTmp.Item("LMI_RANDOM") = state
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Recomputes SORT for every Mitarbeiter row so that edited priorities re-sort the list.
    ''' </summary>
    Private Sub grdMitarbeiter_CellUpdated(sender As Object, e As ColumnActionEventArgs) Handles grdMitarbeiter.CellUpdated
        grdMitarbeiter.UpdateData()
        For Each drTmp As DataRow In dtsMitarbeiter.Rows
            UpdateSortMitarbeiter(drTmp)
        Next
    End Sub

    Private Sub grdMitarbeiter_EditingCell(sender As Object, e As EditingCellEventArgs) Handles grdMitarbeiter.EditingCell
        If e.Column.EditType <> EditType.NoEdit Then
            grdMitarbeiter.FocusCellFormatStyle.BackColor = SystemColors.HighlightText
            grdMitarbeiter.FocusCellFormatStyle.ForeColor = SystemColors.WindowText
        End If
    End Sub

    Private Sub btnDownRaum_Click(sender As Object, e As EventArgs) Handles btnDownRaum.Click
        MoveRaum(1)
    End Sub

    Private Sub btnUpRaum_Click(sender As Object, e As EventArgs) Handles btnUpRaum.Click
        MoveRaum(-1)
    End Sub

    ''' <summary>
    ''' Restores the highlight colours and commits the edit to dtsRaum.
    ''' </summary>
    Private Sub grdRaum_CellEdited(sender As Object, e As ColumnActionEventArgs) Handles grdRaum.CellEdited
        grdRaum.FocusCellFormatStyle.BackColor = SystemColors.Highlight
        grdRaum.FocusCellFormatStyle.ForeColor = SystemColors.HighlightText
        grdRaum.UpdateData()
    End Sub

    ''' <summary>
    ''' Copies the LRA_RANDOM state of the selected row, matched by LRA_ID, to every row with the
    ''' same LRA_PRIO. When no row matches, the flag is cleared on the priority-0 rows.
    ''' </summary>
    Private Sub grdRaum_CellValueChanged(sender As Object, e As ColumnActionEventArgs) Handles grdRaum.CellValueChanged
        If e.Column.Key = "LRA_RANDOM" Then
            Dim state As Boolean = False
            Dim prio As Integer = 0

            grdRaum.UpdateData()
            Dim id As Integer = DataConvert.ReadInteger(grdRaum.SelectedIndex)
            For Each drTmp As DataRow In dtsRaum.Rows
                If DataConvert.ReadInteger(drTmp.Item("LRA_ID")) = id Then
                    state = DataConvert.ReadBoolean(drTmp.Item("LRA_RANDOM"))
                    prio = DataConvert.ReadInteger(drTmp.Item("LRA_PRIO"))
                    Exit For
                End If
            Next
            For Each drTmp As DataRow In dtsRaum.Rows
                If DataConvert.ReadInteger(drTmp.Item("LRA_PRIO")) = prio Then
                    drTmp.Item("LRA_RANDOM") = state
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Recomputes SORT for every Raum row so that edited priorities re-sort the list.
    ''' </summary>
    Private Sub grdRaum_CellUpdated(sender As Object, e As ColumnActionEventArgs) Handles grdRaum.CellUpdated
        grdRaum.UpdateData()
        For Each drTmp As DataRow In dtsRaum.Rows
            UpdateSortRaum(drTmp)
        Next
    End Sub

    Private Sub grdRaum_EditingCell(sender As Object, e As EditingCellEventArgs) Handles grdRaum.EditingCell
        If e.Column.EditType <> EditType.NoEdit Then
            grdRaum.FocusCellFormatStyle.BackColor = SystemColors.HighlightText
            grdRaum.FocusCellFormatStyle.ForeColor = SystemColors.WindowText
        End If
    End Sub

    ''' <summary>
    ''' Saves each list whose tab survived OnLoad, in the order Mitarbeiter, Raum, Geraet, each in
    ''' its own transaction. The first failing row rolls back only that list's transaction, shows
    ''' the error and leaves the dialog open. A list committed before the failure stays committed.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim rowTmp As DataRow

        ' Dimension is read back from the combo so the caller can see it after the dialog closes.
        Dimension = cboDimension.SelectedIndex

        If tabLeistung.TabPages.Contains(tabMitarbeiter) Then
            dbcUpdateMitarbeiter.BeginTransaction()
            ' The user and login-time parameters are set once per transaction. The per-row
            ' parameters below are overwritten on each pass.
            dbcUpdateMitarbeiter.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcUpdateMitarbeiter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            For Each rowTmp In dtsMitarbeiter.Rows
                dbcUpdateMitarbeiter.GetParameter("@id").ValueObject = rowTmp.Item("LMI_ID")
                dbcUpdateMitarbeiter.GetParameter("@prio").ValueObject = rowTmp.Item("LMI_PRIO")
                dbcUpdateMitarbeiter.GetParameter("@random").ValueObject = rowTmp.Item("LMI_RANDOM")
                dbcUpdateMitarbeiter.GetParameter("@rau_kurz").ValueObject = rowTmp.Item("LMI_RAU_KURZ")
                dbcUpdateMitarbeiter.GetParameter("@ger_kurz").ValueObject = rowTmp.Item("LMI_GER_KURZ")
                dbcUpdateMitarbeiter.Execute()
                If dbcUpdateMitarbeiter.HasErrors Then
                    dbcUpdateMitarbeiter.Rollback()
                    dbcUpdateMitarbeiter.ShowError(True)
                    Exit Sub
                End If
            Next
            dbcUpdateMitarbeiter.Commit()
        End If

        If tabLeistung.TabPages.Contains(tabRaum) Then
            dbcUpdateRaum.BeginTransaction()
            dbcUpdateRaum.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcUpdateRaum.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            For Each rowTmp In dtsRaum.Rows
                dbcUpdateRaum.GetParameter("@id").ValueObject = rowTmp.Item("LRA_ID")
                dbcUpdateRaum.GetParameter("@prio").ValueObject = rowTmp.Item("LRA_PRIO")
                dbcUpdateRaum.GetParameter("@random").ValueObject = rowTmp.Item("LRA_RANDOM")
                dbcUpdateRaum.GetParameter("@mit_kurz").ValueObject = rowTmp.Item("LRA_MIT_KURZ")
                dbcUpdateRaum.GetParameter("@ger_kurz").ValueObject = rowTmp.Item("LRA_GER_KURZ")
                dbcUpdateRaum.Execute()
                If dbcUpdateRaum.HasErrors Then
                    dbcUpdateRaum.Rollback()
                    dbcUpdateRaum.ShowError(True)
                    Exit Sub
                End If
            Next
            dbcUpdateRaum.Commit()
        End If

        If tabLeistung.TabPages.Contains(tabGeraet) Then
            dbcUpdateGeraet.BeginTransaction()
            dbcUpdateGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcUpdateGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            For Each rowTmp In dtsGeraet.Rows
                dbcUpdateGeraet.GetParameter("@id").ValueObject = rowTmp.Item("LGE_ID")
                dbcUpdateGeraet.GetParameter("@prio").ValueObject = rowTmp.Item("LGE_PRIO")
                dbcUpdateGeraet.GetParameter("@random").ValueObject = rowTmp.Item("LGE_RANDOM")
                dbcUpdateGeraet.GetParameter("@mit_kurz").ValueObject = rowTmp.Item("LGE_MIT_KURZ")
                dbcUpdateGeraet.GetParameter("@rau_kurz").ValueObject = rowTmp.Item("LGE_RAU_KURZ")
                dbcUpdateGeraet.Execute()
                If dbcUpdateGeraet.HasErrors Then
                    dbcUpdateGeraet.Rollback()
                    dbcUpdateGeraet.ShowError(True)
                    Exit Sub
                End If
            Next
            dbcUpdateGeraet.Commit()
        End If

        ' DialogResult is set to OK only after every present list has committed; any failure exits
        ' above without setting it.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
