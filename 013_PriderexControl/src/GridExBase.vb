' Extends the third-party grid into a data-bound selection grid. A record is identified by the key
' columns named in IndexMember, or by the first column when that is empty, and by a display column
' named in TextMember. The DataSource setter records the bound DataTable. While it runs, it raises
' m_DataSourceChanging so that the selection routines return early. SelectedIndex, SelectedText,
' LocateRow, SelectRow and SelectFirst all turn a key or a text prefix into a filter search on the
' grid. The collapse hooks and CheckCollapsed track group captions so that groups the user
' collapsed can be collapsed again. Mouse handlers start a text drag of the selected key, and the
' print methods build a print document for this grid.
Imports Priderex.Common
Imports Janus.Windows
Imports System.ComponentModel

Public Class GridExBase
    Inherits GridEX.GridEX

#Region " Class Data "

    Private m_AllowDrag As Boolean
    Private m_AutoDirty As Boolean               ' Bestimmt, ob der Dirty Status im Dialog gesetzt wird, wenn eine Zeile hinzugefügt oder gelöscht wird
    Private m_AutoSizeColumns As Boolean
    ''' <summary>
    ''' Holds group captions as strings. OnCollapsingRow adds a caption and OnExpandingRow removes
    ''' it; CheckCollapsed reads the list.
    ''' </summary>
    Private m_CollapsedRows As ArrayList
    Private m_DataSourceChanging As Boolean      ' Zeigt an, dass eine neue DataSource gebunden wird, um ereignisgesteuerte Methoden zu überspringen
    ''' <summary>
    ''' Table behind the current DataSource, or Nothing when the source is neither a DataSet nor a
    ''' DataTable. LocateRow searches this table when it is set and the grid's own rows when it is
    ''' Nothing.
    ''' </summary>
    Private m_DataTable As DataTable
    Private m_DragDropId As String
    Private m_DraggingColumn As Boolean
    Private m_IndexMember As String              ' Key/ID Spaltenname
    Private m_MouseIsDown As Boolean
    Private m_TextMember As String               ' Mapping-Spaltenname
    Private _CollapseCheckEnabled As Boolean
    ''' <summary>
    ''' Sort expression handed to DataTable.Select in LocateRow. When empty, LocateRow sorts
    ''' ascending by the searched column.
    ''' </summary>
    Private _LocatorSort As String

#End Region

#Region " Base Class "

    Public Sub New()
        MyBase.New()

        ' The grid starts read-only (no add, no edit) with German built-in texts. Enter works
        ' inside the cell, and Tab moves focus on to the next control.
        m_AutoDirty = True
        _CollapseCheckEnabled = True
        m_CollapsedRows = New ArrayList
        m_DataSourceChanging = False

        AcceptsEscape = False
        AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
        AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        AutoSizeColumns = True
        BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spaltenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxInfo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</CalendarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        EnterKeyBehavior = GridEX.EnterKeyBehavior.EnterInCell
        FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        HideSelection = GridEX.HideSelection.HighlightInactive
        RecordNavigator = True
        RootTable = New GridEX.GridEXTable
        TabKeyBehavior = GridEX.TabKeyBehavior.ControlNavigation

    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Clearing the source goes through this class's DataSource setter, so the bound table
        ' reference is released as well.
        If disposing Then DataSource = Nothing
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " Class Interface "

    <DefaultValue(GetType(Boolean), "False")>
    Public Overridable Property AllowDrag() As Boolean
        Get
            Return m_AllowDrag
        End Get
        Set(value As Boolean)
            m_AllowDrag = value
        End Set
    End Property

    <DefaultValue(GetType(Boolean), "True")>
    Public Overridable Property AutoDirty() As Boolean
        Get
            Return m_AutoDirty
        End Get
        Set(value As Boolean)
            m_AutoDirty = value
        End Set
    End Property

    <DefaultValue(GetType(Boolean), "True")>
    Public Overridable Property AutoSizeColumns() As Boolean
        Get
            Return m_AutoSizeColumns
        End Get
        Set(value As Boolean)
            m_AutoSizeColumns = value
        End Set
    End Property

    <DefaultValue((GetType(Boolean)), "True")>
    Public Overridable Property CollapseCheckEnabled() As Boolean
        Get
            Return _CollapseCheckEnabled
        End Get
        Set(value As Boolean)
            _CollapseCheckEnabled = value
        End Set
    End Property

    <Browsable(False), DefaultValue(GetType(Object), Nothing)>
    Public Overridable Shadows Property DataSource() As Object
        Get
            ' Shadows the base property so that every assignment also updates DataTable and
            ' suppresses the selection routines while binding.
            Return MyBase.DataSource
        End Get
        Set(value As Object)
            Dim table As DataTable = Nothing

            ' Suppress events
            m_DataSourceChanging = True
            Try
                ' DataMember is read before the source changes and written back afterwards, so the
                ' new source is bound under the same member name.
                Dim memberName As String = MyBase.DataMember

                MyBase.DataSource = value

                MyBase.DataMember = memberName

                ' Assign data table
                If TypeOf DataSource Is DataSet Then
                    Dim source As DataSet = CType(DataSource, DataSet)
                    ' In VB a Nothing string compares equal to "", so this test is true only for a
                    ' non-empty member name; otherwise the DataSet's first table is used.
                    If memberName > "" Then
                        table = source.Tables(MyBase.DataMember)
                    Else
                        table = source.Tables(0)
                    End If
                ElseIf TypeOf DataSource Is DataTable Then
                    table = CType(DataSource, DataTable)
                End If
                ' Any other source type, including Nothing, leaves DataTable as Nothing.
                DataTable = table
            Finally
                ' Restart events
                m_DataSourceChanging = False
            End Try

            ' Set the width of the columns
            If AutoSizeColumns Then MyBase.AutoSizeColumns()
        End Set
    End Property

    <Browsable(False), DefaultValue(GetType(Object), Nothing)>
    Protected Property DataTable() As DataTable
        Get
            Return m_DataTable
        End Get
        Set(value As DataTable)
            m_DataTable = value
        End Set
    End Property

    <DefaultValue(CStr(Nothing))>
    Public Overridable Property DragDropId() As String
        Get
            Return m_DragDropId
        End Get
        Set(value As String)
            m_DragDropId = value
        End Set
    End Property


    <DefaultValue(CStr(Nothing))>
    Public Overridable Property IndexMember() As String
        Get
            Return m_IndexMember
        End Get
        Set(value As String)
            m_IndexMember = value
        End Set
    End Property


    <DefaultValue(CStr(Nothing))>
    Public Overridable Property LocatorSort() As String
        Get
            Return _LocatorSort
        End Get
        Set(value As String)
            _LocatorSort = value
        End Set
    End Property

    <Browsable(False), DefaultValue(GetType(Boolean), "False")>
    Public Overridable Property MouseIsDown() As Boolean
        Get
            Return m_MouseIsDown
        End Get
        Set(value As Boolean)
            m_MouseIsDown = value
        End Set
    End Property

    <Browsable(False), DefaultValue(GetType(Object), "")>
    Public Overridable Property SelectedIndex() As Object
        Get
            ' Returns Nothing unless the first selected item is a record, for example when a group
            ' header is selected.
            Dim found As Object

            Select Case GetSelectedRowType()
                Case GridEX.RowType.Record
                    ' Wert der Suchspalte ermitteln
                    If IndexMember > "" Then
                        Dim splitter As Char() = {";"c}
                        ' A composite key such as "Id;Version" yields an Object array with one
                        ' value per column, in the order they are listed. A single name yields a
                        ' plain value.
                        Dim columNames = IndexMember.Split(splitter)
                        If columNames.GetLength(0) > 1 Then
                            Dim values(columNames.GetLength(0) - 1) As Object
                            For i = 0 To columNames.GetLength(0) - 1
                                values(i) = GetValue(columNames(i))
                            Next
                            found = values
                        Else
                            found = GetValue(IndexMember)
                        End If
                    Else
                        ' Wert der ersten Spalte ermitteln
                        found = GetValue(0)
                    End If
                Case Else
                    found = Nothing
            End Select

            Return found
        End Get
        Set(value As Object)
            ' Nothing, DBNull or an empty grid clears the selection instead of searching.
            If value Is Nothing OrElse value Is DBNull.Value OrElse RowCount < 1 Then
                If SelectedItems Is Nothing Then Exit Property
                SelectedItems.Clear()
                Exit Property
            End If

            If IndexMember > "" Then
                ' Suchspalte bezeichnet
                If TypeOf value Is Object() Then
                    Dim splitter As Char() = {";"c}
                    Dim members = IndexMember.Split(splitter)
                    If members.GetLength(0) > 1 Then
                        ' Every part of the key must match: the first part alone may repeat.
                        Dim values As Object() = CType(value, Object())
                        ' Example: IndexMember "Id;Version" and value {5, 2} gives the condition
                        ' Id = 5 And Version = 2. The array must hold at least one value per key
                        ' column. The search is skipped while a data source is being bound.
                        Dim condition As New GridEX.GridEXFilterCondition(RootTable.Columns(members(0)), GridEX.ConditionOperator.Equal, values(0))
                        For i = 1 To members.GetLength(0) - 1
                            condition.AddCondition(GridEX.LogicalOperator.And, New GridEX.GridEXFilterCondition(RootTable.Columns(members(i)), GridEX.ConditionOperator.Equal, values(i)))
                        Next
                        If Not m_DataSourceChanging Then FindAll(condition)
                        Exit Property
                    End If
                End If
                ' A single value of a composite key is its first part.
                SelectRow(IndexMember.Split(";"c)(0), value)
            Else
                ' Suchspalte ist die erste Spalte
                SelectRow(0, value)
            End If
        End Set
    End Property

    <Browsable(False), DefaultValue(CStr(Nothing))>
    Public Overridable Property SelectedText() As String
        Get
            ' Nothing when no TextMember is set or no record is selected; otherwise the text
            ' column's value is converted by DataConvert.ReadString.
            Dim result As String
            If TextMember > "" AndAlso GetSelectedRowType() = GridEX.RowType.Record Then
                result = DataConvert.ReadString(GetValue(TextMember))
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A non-empty grid selects by prefix through LocateRow. An empty grid clears the
            ' selection, so the grid stays without a selection.
            If RowCount > 0 Then
                If TextMember > "" Then
                    LocateRow(TextMember, value)
                End If
            Else
                If SelectedItems Is Nothing Then Exit Property
                SelectedItems.Clear()
            End If
        End Set
    End Property

    Public Shadows Property TabIndex As Integer
        Get
            Return MyBase.TabIndex
        End Get
        Set(value As Integer)
            MyBase.TabIndex = value
            ' Setting the tab index also fixes the root table's row height at 20.
            RootTable.RowHeight = 20
        End Set
    End Property

    <DefaultValue(CStr(Nothing))>
    Public Overridable Property TextMember() As String
        Get
            Return m_TextMember
        End Get
        Set(value As String)
            m_TextMember = value
        End Set
    End Property

    Public Sub CheckCollapsed()
        ' Collapsing is gathered first and applied after both loops, so the rows read and cached
        ' by index are not changed while the scan runs.
        Dim collapseList As New ArrayList
        ' Caches each row by index, so GetRow runs at most once per index across all stored
        ' captions. Indexes for which GetRow returns Nothing are skipped and not cached.
        Dim rowDict As New Dictionary(Of Integer, GridEX.GridEXRow)

        For Each groupCaption As String In m_CollapsedRows
            ' Gruppentitel suchen
            For rowIndex As Integer = 0 To RowCount - 1
                Dim row As GridEX.GridEXRow
                If rowDict.ContainsKey(rowIndex) Then
                    row = rowDict.Item(rowIndex)
                Else
                    row = GetRow(rowIndex)
                    If IsNothing(row) Then Continue For
                    rowDict.Add(rowIndex, row)
                End If
                If row.RowType = GridEX.RowType.GroupHeader AndAlso
                   row.Expanded AndAlso groupCaption = row.GroupCaption Then
                    collapseList.Add(row)
                    ' A real caption matches at most one expanded header, so the scan stops there.
                    ' "(none)" keeps scanning and collects every expanded header with that
                    ' caption.
                    If groupCaption <> "(none)" Then Exit For
                End If
            Next
        Next

        For Each row As GridEX.GridEXRow In collapseList
            row.Expanded = False
        Next

    End Sub

    Public Shadows Function Focus() As Boolean
        ' ControlBase.ActivateTabPage is called with this grid before the base Focus call, whose
        ' result is returned.
        ControlBase.ActivateTabPage(Me)
        Return MyBase.Focus
    End Function

    Protected Overridable Function GetPrintDocument() As GridEX.GridEXPrintDocument
        Dim capt As String = Me.Name
        Dim i As Integer = 0
        ' Strips the leading lowercase prefix from the control name, e.g. "grdKunden" gives
        ' "Kunden". An all-lowercase name gives "".
        While i < capt.Length AndAlso Char.IsLower(capt.Chars(i))
            i += 1
        End While
        capt = capt.Substring(i)
        ' The document is bound to this grid and prints collapsed rows, repeats headers on each
        ' page and sizes the columns to fit. Subclasses can override this to change the layout;
        ' both Print and PrintPreview use it.
        Dim document As New GridEX.GridEXPrintDocument
        document.CardColumnsPerPage = 2
        document.DocumentName = capt
        document.ExpandFarColumn = True
        document.FitColumns = GridEX.FitColumnsMode.SizingColumns
        document.GridEX = Me
        document.PrintBackgroundImage = False
        document.PrintCellBackground = True
        document.PrintCollapsedRows = True
        document.PrintHierarchical = False
        document.RepeatHeaders = True
        Return document
    End Function


    Public Overridable Function GetSelectedRowType() As GridEX.RowType
        If SelectedItems.Count < 1 Then
            ' With nothing selected, -1 is returned as a row type. Callers compare it with Record,
            ' which it never equals.
            Return CType(-1, GridEX.RowType)
        Else
            Return SelectedItems(0).RowType
        End If
    End Function

    Public Overridable Sub LocateRow(columnName As String, value As String)
        ' Skipped while a data source is being bound, like every selection routine here.
        If m_DataSourceChanging Then Exit Sub

        If Not DataTable Is Nothing Then
            Dim locatorSortValue As String = LocatorSort
            If locatorSortValue = "" Then locatorSortValue = columnName & " ASC"
            ' Prefix search: value "Mü" builds "column LIKE <Mü%>", with the literal formatted by
            ' DataConvert.Write. Among matches such as "Müller" and "Münch", the first row in sort
            ' order wins. Its key is then assigned to SelectedIndex, which selects it in the grid.
            Dim rows As DataRow() = DataTable.Select(columnName & " LIKE " & DataConvert.Write(value & "%"), locatorSortValue)
            If rows.GetLength(0) > 0 Then
                Dim row As DataRow = rows(0)
                ' Wert der Suchspalte ermitteln
                If IndexMember > "" Then
                    Dim splitter As Char() = {";"c}
                    Dim columNames = IndexMember.Split(splitter)
                    If columNames.GetLength(0) > 1 Then
                        Dim values(columNames.GetLength(0) - 1) As Object
                        For i = 0 To columNames.GetLength(0) - 1
                            values(i) = row.Item(columNames(i))
                        Next
                        SelectedIndex = values
                        Return
                    Else
                        ' The key is read in the same shape that SelectedIndex returns: an array
                        ' for a composite key, a single value otherwise, and the first column when
                        ' no IndexMember is set.
                        SelectedIndex = row.Item(IndexMember)
                        Return
                    End If
                End If
                ' Wert der ersten Spalte ermitteln
                SelectedIndex = row.Item(0)
            End If
        Else
            Dim column As GridEX.GridEXColumn = RootTable.Columns.Item(columnName)
            Dim condition As GridEX.GridEXFilterCondition
            ' Without a bound table, the grid's own rows are searched with a Like condition. When
            ' nothing is found, assigning Nothing clears the selection.
            condition = New GridEX.GridEXFilterCondition(column, GridEX.ConditionOperator.Like, value)
            If FindAll(condition) > 0 Then
            Else
                SelectedIndex = Nothing
            End If
        End If
    End Sub

    Public Overridable Sub Print()
        ' Each call builds a fresh document through GetPrintDocument.
        Print(GetPrintDocument())
    End Sub

    ''' <summary>
    ''' A preview leaves its own controller on the document (also while the dialog is open), which
    ''' would print into the preview again: the document prints through a StandardPrintController.
    ''' </summary>
    Private Function Print(document As Printing.PrintDocument) As Boolean
        ' Returns True only after the user confirmed the dialog and the document was sent to
        ' print.
        With New PrintDialog
            .PrinterSettings = document.PrinterSettings
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                document.PrintController = New Printing.StandardPrintController
                document.Print()
                Return True
            End If
        End With
        Return False
    End Function

    Public Overridable Function PrintPreview(Optional landscape As Boolean = False) As DialogResult
        With New PrintPreviewDialog
            .AutoScrollMargin = New Size(0, 0)
            .AutoScrollMinSize = New Size(0, 0)
            .ClientSize = New Size(640, 480)
            ' Each preview gets its own document from GetPrintDocument; it is disposed together
            ' with the dialog once ShowDialog returns.
            .Document = GetPrintDocument()
            .Document.DefaultPageSettings.Landscape = landscape
            .Enabled = True
            .MaximumSize = New Size(0, 0)
            .Name = "Seitenansicht"
            .Opacity = 1.0
            .TransparencyKey = Color.Empty
            .UseAntiAlias = True
            .Visible = False
            If TypeOf Parent Is FormBase Then
                .StartPosition = FormStartPosition.Manual
                ' Inside a FormBase, the preview is placed at the point returned by the form's
                ' GetCenter; otherwise it is centred on the screen.
                .Location = CType(Parent, FormBase).GetCenter()
            Else
                .StartPosition = FormStartPosition.CenterScreen
            End If
            ' Mono's preview only logs "do print here" for its print button, its toolbar's first:
            ' the button prints as Print does and closes the preview.
            For Each bar As ToolBar In .Controls.OfType(Of ToolBar)()
                ' The handler captures this local document, so it prints the same document the
                ' preview shows. A successful print sets DialogResult to OK, which closes the
                ' modal preview and becomes the return value.
                Dim document As Printing.PrintDocument = .Document
                AddHandler bar.ButtonClick, Sub(sender, e) If e.Button Is bar.Buttons(0) AndAlso Print(document) Then bar.FindForm().DialogResult = DialogResult.OK
            Next
            Dim result As DialogResult = .ShowDialog
            .Document.Dispose()
            .Dispose()
            Return result
        End With
    End Function

    Public Overridable Sub SelectFirst()
        If RowCount < 1 Then Exit Sub
        ' Rows are selected one after another until one has a DataRow; its key is then passed to
        ' SelectedIndex. If no row has one, the last row tried stays selected. The DataRow is read
        ' as a DataRowView, so the grid must be bound to table data.
        For rowIndex As Integer = 0 To RowCount - 1
            SelectedItems.Clear()
            SelectedItems.Add(rowIndex)
            Dim row As GridEX.GridEXRow = SelectedItems(0).GetRow
            If Not row.DataRow Is Nothing Then
                ' Wert der Suchspalte ermitteln
                If IndexMember > "" Then
                    Dim splitter As Char() = {";"c}
                    Dim columNames = IndexMember.Split(splitter)
                    If columNames.GetLength(0) > 1 Then
                        Dim values(columNames.GetLength(0) - 1) As Object
                        For i = 0 To columNames.GetLength(0) - 1
                            values(i) = CType(row.DataRow, DataRowView).Item(columNames(i))
                        Next
                        SelectedIndex = values
                        Return
                    Else
                        SelectedIndex = CType(row.DataRow, DataRowView).Item(IndexMember)
                        Return
                    End If
                End If
                ' Wert der ersten Spalte ermitteln
                SelectedIndex = CType(row.DataRow, DataRowView).Item(0)
                Return
            End If
        Next
    End Sub


    Public Overridable Sub SelectRow(columnIndex As Integer, value As Object)
        If m_DataSourceChanging Then Exit Sub
        Dim column As GridEX.GridEXColumn = RootTable.Columns(columnIndex)
        ' The value is converted to the column's type so that the Equal condition compares like
        ' with like. Example: an Integer column with value "42" searches for 42. A string that
        ' does not parse is kept as a string, and columns of other types use the value unchanged.
        If CType(column.Type, Object) Is GetType(Integer) Then
            If CType(value.GetType, Object) Is GetType(Integer) Then
            ElseIf CType(value.GetType, Object) Is GetType(String) Then
                Dim intValue As Integer
                Try
                    intValue = Integer.Parse(CType(value, String))
                    value = intValue
                Catch
                End Try
            Else
                value = CInt(value)
            End If
        ElseIf CType(column.Type, Object) Is GetType(Long) Then
            If CType(value.GetType, Object) Is GetType(Long) Then
            ElseIf CType(value.GetType, Object) Is GetType(String) Then
                Dim longValue As Long
                Try
                    longValue = Long.Parse(CType(value, String))
                    value = longValue
                Catch
                End Try
            Else
                value = CLng(value)
            End If
        ElseIf CType(column.Type, Object) Is GetType(Guid) Then
            If CType(value.GetType, Object) Is GetType(Guid) Then
            Else
                ' Non-Guid values go through their string form, so a string such as a formatted
                ' Guid is parsed into a Guid.
                Dim guidValue As New Guid(value.ToString)
                value = guidValue
            End If
        ElseIf CType(column.Type, Object) Is GetType(String) Then
            If CType(value.GetType, Object) Is GetType(String) Then
            Else
                value = value.ToString
            End If
        End If

        Dim condition As GridEX.GridEXFilterCondition
        condition = New GridEX.GridEXFilterCondition(column, GridEX.ConditionOperator.Equal, value)
        ' The value must not be Nothing here, since its type is read above; the SelectedIndex
        ' setter filters Nothing and DBNull before calling.
        FindAll(condition)

    End Sub

    Public Overridable Sub SelectRow(columnName As String, value As Object)
        ' The name is resolved to the column's index in the root table.
        SelectRow(RootTable.Columns(columnName).Index, value)
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub DragEnterHandler(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        ' Only string data is accepted, and only as a move.
        If e.Data.GetDataPresent(GetType(String)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub MouseDownHandler(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        MouseIsDown = True
    End Sub

    Private Sub MouseMoveHandler(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        ' A drag starts only for a selected record, with the left button, when AllowDrag is set
        ' and no column header is being dragged.
        If GetSelectedRowType() <> GridEX.RowType.Record Then Exit Sub
        If m_DraggingColumn Then Exit Sub
        If Not AllowDrag Then Exit Sub
        If e.Button <> MouseButtons.Left Then Exit Sub
        Dim selected = Me.SelectedIndex
        Dim selectedNotNull As Boolean = False
        If TypeOf selected Is Object() Then
            Dim values As Object() = CType(selected, Object())
            For i = 0 To values.GetLength(0) - 1
                If Not values(i) Is Nothing Then
                    selectedNotNull = True
                    Exit For
                End If
            Next
        Else
            selectedNotNull = Not selected Is Nothing
        End If
        If MouseIsDown Then
            If selectedNotNull Then
                Dim splitter As Char() = {";"c}
                ' Guards against a Nothing IndexMember, which would otherwise break Split. A
                ' single or empty member list gives one element.
                Dim columNames = If(IndexMember, String.Empty).Split(splitter)
                If columNames.GetLength(0) > 1 Then
                    Dim values As Object() = CType(selected, Object())
                    Dim dragText As String = String.Empty
                    For i = 0 To columNames.GetLength(0) - 1
                        dragText &= values(i).ToString & ";"
                    Next
                    ' The key parts are joined with ";", so {5, 2} becomes "5;2". With DragDropId
                    ' "Item", the dragged text is "Item=5;2".
                    If dragText > "" Then dragText = dragText.Substring(0, dragText.Length - 1)
                    If DragDropId > "" Then
                        DoDragDrop(DragDropId & "=" & dragText, DragDropEffects.Move)
                    Else
                        DoDragDrop(dragText, DragDropEffects.Move)
                    End If
                Else
                    If DragDropId > "" Then
                        DoDragDrop(DragDropId & "=" & selected.ToString, DragDropEffects.Move)
                    Else
                        DoDragDrop(selected.ToString, DragDropEffects.Move)
                    End If
                End If
            End If
        End If
        ' The flag is cleared after every move, so one mouse press starts at most one drag, and
        ' only on the first move after the press.
        MouseIsDown = False
    End Sub

    Private Sub MouseUpHandler(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        MouseIsDown = False
        ' The column drag flag set in OnDraggingColumn lasts until the mouse is released, so
        ' moving a column header never starts a row drag.
        m_DraggingColumn = False
    End Sub

    Protected Overrides Sub OnCollapsingRow(e As GridEX.RowActionCancelEventArgs)
        ' Each caption is stored once, however often its group is collapsed.
        If CollapseCheckEnabled AndAlso Not m_CollapsedRows.Contains(e.Row.GroupCaption) Then
            m_CollapsedRows.Add(e.Row.GroupCaption)
        End If
        MyBase.OnCollapsingRow(e)
    End Sub

    Protected Overrides Sub OnDraggingColumn(e As GridEX.ColumnActionCancelEventArgs)
        m_DraggingColumn = True
        MyBase.OnDraggingColumn(e)
    End Sub


    Protected Overrides Sub OnExpandingRow(e As GridEX.RowActionCancelEventArgs)
        If CollapseCheckEnabled AndAlso m_CollapsedRows.Contains(e.Row.GroupCaption) Then
            m_CollapsedRows.Remove(e.Row.GroupCaption)
        End If
        MyBase.OnExpandingRow(e)
    End Sub

    Protected Overrides Sub OnRowCountChanged(e As EventArgs)
        ' The base handler runs first. Only a form derived from DialogBase is marked dirty; other
        ' forms are left alone.
        MyBase.OnRowCountChanged(e)
        ' A row was added or deleted from an EditBox
        If AutoDirty Then
            ' Set the dialog dirty
            Dim Form As Form = FindForm()
            If TypeOf Form Is DialogBase Then
                CType(Form, DialogBase).Dirty = True
            End If
        End If
    End Sub


#End Region

End Class
