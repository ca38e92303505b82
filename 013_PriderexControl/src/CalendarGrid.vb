' Draws a day planner as a control: a strip of time labels on the left (and on the right too when
' TimeColumns is 2), one column for each column index the base class reports, background colours
' taken from a weekly plan table, and appointments placed on top as child cell controls. Fill
' resolves the plan table and calls FillGrid, which builds the row collection and grip brush for
' each column. OnPaint then paints the visible rows, and while m_Invalid is set it clears the
' cells and rebuilds them through CreateCells, which lays overlapping appointments out side by
' side in lanes. Selection works in two modes: an appointment index kept in SelectedIndex and
' SelectedCells, or an empty time slot kept in m_SelectedRect with m_Selected set, and choosing
' one mode clears the other. Mouse, keyboard and cell events update this state and are passed on
' as the class's own events, while ScrollSet, ScrollReset and Scrolled ask the hosting Panel to
' scroll.
Imports Priderex.Common

Public Class CalendarGrid
	Inherits CalendarBase

	''' <summary>
	''' Layout record for one appointment while CreateCells runs. Beginn and Ende are an inclusive
	''' range of grid row indexes, Position is the 0-based lane, Count is the number of lanes in its
	''' overlap group, and Width is how many lanes it spans.
	''' </summary>
	Private Class CellInfo
		Public Beginn As Integer
		Public Ende As Integer
		Public Count As Integer
		Public Position As Integer
		Public Width As Integer
		Public ColumnIndex As Integer
		Public Row As DataRow
	End Class

	''' <summary>
	''' Field defaults must match the DefaultValue attributes on the matching properties, or the
	''' designer will serialize values that were never changed.
	''' </summary>
	Private m_CellRightBorder As Integer = 5
	Private m_ColumnRowHeight As Integer
	Private m_ColumnWidth As Integer = 100
	Private m_DefaultAutoScrollPosition As Integer = 0
	''' <summary>
	''' Holds -1 until the first OnPaint, which uses it to apply DefaultAutoScrollPosition once and
	''' then sets it to 0.
	''' </summary>
	Private m_DesignScrollTop As Integer = -1
	Private m_FirstColumn As Integer
	''' <summary>
	''' Index of the first grid row in each column for the most recent paint clip rectangle.
	''' Together with m_LastRow it decides when arrow keys must scroll, and it gives the row that
	''' receives a default slot focus.
	''' </summary>
	Private m_FirstRow() As Integer
	Private m_Grid As New CalendarColumnCollection
	''' <summary>
	''' One brush per column, used to paint the grip strip. Most columns share the same GripColor
	''' brush; a column that has a full-day appointment gets its own brush in the status colour.
	''' </summary>
	Private m_GripBrush() As SolidBrush
	Private m_GripColor As Color = Color.White
	Private m_GripWidth As Integer = 5
	Private m_Header As CalendarHeader
	Private m_HolidayColor As Color = Color.SteelBlue
	Private m_LabelSize As New Size(50, 24)
	Private m_LastColumn As Integer
	Private m_LastRow() As Integer
	Private m_HourHeight As Integer = 96  'pro 60 Minuten
	''' <summary>
	''' While True, the next OnPaint clears every appointment cell and rebuilds it with CreateCells.
	''' Resizing and changes to width, label width or hour height set it.
	''' </summary>
	Private m_Invalid As Boolean
	Private m_PlanStartTimeMember As String
	Private m_PlanDataMember As String
	Private m_PlanDataTable As DataTable
	Private m_PlanDeviceMember As String
	Private m_PlanEmployeeMember As String
	Private m_PlanEndTimeMember As String
	Private m_PlanRoomMember As String
	Private m_PlanTimeStatusMember As String
	Private m_PlanWeekDayMember As String
	Private m_SaveSize As Size
	Private m_ScrollWidth As Integer
	''' <summary>
	''' True while an empty time slot, rather than an appointment, is the current selection.
	''' m_SelectedRect is then that slot's rectangle in client coordinates.
	''' </summary>
	Private m_Selected As Boolean
	Private m_SelectedRect As Rectangle
	''' <summary>
	''' Set by Focus so the next paint selects the first visible slot of column 0 when nothing else
	''' is selected. SetFocus resets it.
	''' </summary>
	Private m_SetFocus As Boolean
	Private m_SmallFont As Font
	Private m_TimeColumns As Integer = 1
	Private m_TimeStati As New TimeStatusCollection
	Private m_ToolTip As ToolTip
	Private m_UhrzeitToolTip As Boolean
	Private m_VacationColor As Color = Color.SteelBlue
	''' <summary>
	''' Shared fields, so the status filters in CreateCells apply to every CalendarGrid instance at
	''' once.
	''' </summary>
	Private Shared m_ShowAbgesagt As Boolean
	Private Shared m_ShowAusgefallen As Boolean

	Sub New()
		SetStyle(ControlStyles.Selectable, True)
		SetStyle(ControlStyles.DoubleBuffer, True)
		SetStyle(ControlStyles.ResizeRedraw, True)
		SetStyle(ControlStyles.AllPaintingInWmPaint, True)
		SetStyle(ControlStyles.UserPaint, True)
		' The small font draws the "00" minute suffix beside each hour label.
		m_SmallFont = New Font(Font.FontFamily, 7.25, FontStyle.Regular)
	End Sub

	''' <summary>
	''' Drops only the reference to the plan table. The brushes, the font and the tooltip are
	''' released in the Disposed handler below.
	''' </summary>
	Public Overloads Sub Dispose(disposing As Boolean)
		If disposing Then
			m_PlanDataTable = Nothing
		End If
		MyBase.Dispose(disposing)
	End Sub

	''' <summary>
	''' Disposes every non-Nothing entry of the grip brush array. FillGrid calls it before it
	''' reallocates the array.
	''' </summary>
	Private Sub DisposeGripBrushes()
		If m_GripBrush IsNot Nothing Then
			For Each OldBrush As SolidBrush In m_GripBrush
				If OldBrush IsNot Nothing Then OldBrush.Dispose()
			Next
		End If
	End Sub

	Private Sub CalendarGrid_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
		m_PlanDataTable = Nothing
		DisposeGripBrushes()
		If m_SmallFont IsNot Nothing Then m_SmallFont.Dispose()
		If m_ToolTip IsNot Nothing Then m_ToolTip.Dispose()
	End Sub

	<System.ComponentModel.DefaultValue(GetType(Integer), "5")> Public Property CellRightBorder As Integer
		Get
			Return m_CellRightBorder
		End Get
		Set(value As Integer)
			m_CellRightBorder = value
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	<ComponentModel.DefaultValue(GetType(Integer), "100")> Public Property ColumnWidth As Integer
		Get
			Return m_ColumnWidth
		End Get
		Set(value As Integer)
			' OnPaint assigns this on every paint, so the unchanged-value check keeps a repaint at
			' the same width from forcing the cells to be rebuilt.
			If value <> m_ColumnWidth Then
				m_ColumnWidth = value
				m_Invalid = True
			End If
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	<ComponentModel.DefaultValue(GetType(Integer), "0")> Public Property DefaultAutoScrollPosition As Integer
		Get
			Return m_DefaultAutoScrollPosition
		End Get
		Set(value As Integer)
			m_DefaultAutoScrollPosition = value
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property Grid As CalendarColumnCollection
		Get
			Return m_Grid
		End Get
	End Property

	<ComponentModel.DefaultValue(GetType(Color), "White")> Public Property GripColor As Color
		Get
			Return m_GripColor
		End Get
		Set(value As Color)
			m_GripColor = value
		End Set
	End Property

	<ComponentModel.DefaultValue(GetType(Integer), "5")> Public Property GripWidth As Integer
		Get
			Return m_GripWidth
		End Get
		Set(value As Integer)
			m_GripWidth = value
		End Set
	End Property

	<ComponentModel.DefaultValue(GetType(CalendarHeader), "")> Public Property Header As CalendarHeader
		Get
			Return m_Header
		End Get
		Set(value As CalendarHeader)
			m_Header = value
		End Set
	End Property

	<ComponentModel.DefaultValue(GetType(Color), "SteelBlue")> Public Property HolidayColor As Color
		Get
			Return m_HolidayColor
		End Get
		Set(value As Color)
			m_HolidayColor = value
		End Set
	End Property

	<ComponentModel.DefaultValue(GetType(Integer), "96")> Public Property HourHeight As Integer
		Get
			Return m_HourHeight
		End Get
		Set(value As Integer)
			' Rebuilds the row collections at once. With columns present, FillGrid reads DataTable
			' rows, so data should already be bound before this setter runs.
			m_HourHeight = value
			m_Invalid = True
			FillGrid()
		End Set
	End Property

	<ComponentModel.DefaultValue(GetType(Integer), "24")> Public Property LabelHeight As Integer
		Get
			Return m_LabelSize.Height
		End Get
		Set(value As Integer)
			' Unlike LabelWidth, this does not set m_Invalid, so a changed label height does not
			' rebuild the cells.
			m_LabelSize.Height = value
		End Set
	End Property

	<ComponentModel.DefaultValue(GetType(Integer), "50")> Public Property LabelWidth As Integer
		Get
			Return m_LabelSize.Width
		End Get
		Set(value As Integer)
			' The label width shifts every column's left edge, so the cells must be placed again.
			m_LabelSize.Width = value
			m_Invalid = True
		End Set
	End Property

	<ComponentModel.DefaultValue(CStr(Nothing))> Public Property PlanDataMember As String
		Get
			Return m_PlanDataMember
		End Get
		Set(value As String)
			m_PlanDataMember = value
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property PlanDataTable As DataTable
		Get
			Return m_PlanDataTable
		End Get
	End Property

	<ComponentModel.DefaultValue(CStr(Nothing))> Public Property PlanDeviceMember As String
		Get
			Return m_PlanDeviceMember
		End Get
		Set(value As String)
			m_PlanDeviceMember = value
		End Set
	End Property

	<ComponentModel.DefaultValue(CStr(Nothing))> Public Property PlanEmployeeMember As String
		Get
			Return m_PlanEmployeeMember
		End Get
		Set(value As String)
			m_PlanEmployeeMember = value
		End Set
	End Property

	<ComponentModel.DefaultValue(CStr(Nothing))> Public Property PlanEndTimeMember As String
		Get
			Return m_PlanEndTimeMember
		End Get
		Set(value As String)
			m_PlanEndTimeMember = value
		End Set
	End Property

	<ComponentModel.DefaultValue(CStr(Nothing))> Public Property PlanRoomMember As String
		Get
			Return m_PlanRoomMember
		End Get
		Set(value As String)
			m_PlanRoomMember = value
		End Set
	End Property

	<ComponentModel.DefaultValue(CStr(Nothing))> Public Property PlanStartTimeMember As String
		Get
			Return m_PlanStartTimeMember
		End Get
		Set(value As String)
			m_PlanStartTimeMember = value
		End Set
	End Property

	<ComponentModel.DefaultValue(CStr(Nothing))> Public Property PlanTimeStatusMember As String
		Get
			Return m_PlanTimeStatusMember
		End Get
		Set(value As String)
			m_PlanTimeStatusMember = value
		End Set
	End Property

	<ComponentModel.DefaultValue(CStr(Nothing))> Public Property PlanWeekDayMember As String
		Get
			Return m_PlanWeekDayMember
		End Get
		Set(value As String)
			m_PlanWeekDayMember = value
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	<ComponentModel.DefaultValue(GetType(CalendarCell), "")> Public Overrides ReadOnly Property SelectedCells As System.Collections.ArrayList
		Get
			' The base list is filled lazily: when it is empty and an index is set, every cell
			' whose IndexValue text equals the index text is added. One index can therefore select
			' several cells, for example in different columns. Cells compare as strings, so 5 and
			' "5" count as equal.
			If SelectedIndex IsNot Nothing AndAlso MyBase.SelectedCells.Count = 0 Then
				For Each Cell As CalendarCell In Cells.Values
					If Cell.IndexValue.ToString = SelectedIndex.ToString Then
						MyBase.SelectedCells.Add(Cell)
					End If
				Next Cell
			End If
			Return MyBase.SelectedCells
		End Get
	End Property

	<ComponentModel.Browsable(False)>
	<ComponentModel.DefaultValue(GetType(Object), "")> Public Overrides Property SelectedIndex As Object
		Get
			Return MyBase.SelectedIndex
		End Get
		Set(value As Object)
			' Runs only when an index is already set and the new value differs. The base index is
			' cleared before the old cells are redrawn, so their Draw runs with no index set.
			If MyBase.SelectedIndex IsNot Nothing AndAlso (value Is Nothing OrElse MyBase.SelectedIndex.ToString <> value.ToString) Then
				MyBase.SelectedIndex = Nothing
				Dim iColumn As Integer = -1
				Dim iRow As Integer = -1
				Dim drawCells As New ArrayList
				For Each Cell As CalendarCell In MyBase.SelectedCells
					' Remembers the grid position of the last old cell, but only when the
					' selection is being cleared and no slot is selected. Focus then falls back to
					' that slot.
					If value Is Nothing AndAlso Not m_Selected Then
						iColumn = Cell.ColumnIndex
						iRow = Cell.RowIndex
					End If
					drawCells.Add(Cell)
				Next
				For Each Cell As CalendarCell In drawCells
					Cell.Draw()
				Next Cell
				If iColumn >= 0 AndAlso iRow >= 0 Then
					SetFocus(iColumn, iRow)
				End If
			End If
			MyBase.SelectedIndex = value
			' The list is cleared so that reading SelectedCells just below refills it for the new
			' index through the lazy getter.
			MyBase.SelectedCells.Clear()
			If MyBase.SelectedIndex IsNot Nothing Then
				With SelectedCells
					Dim iTop = -1
					For Each Cell As CalendarCell In SelectedCells
						Cell.Draw()
						Cell.BringToFront()
						' Tracks the smallest Top among the selected cells, so ScrollSet can bring
						' the topmost part of the appointment into view.
						If iTop < 0 OrElse Cell.Top < iTop Then
							iTop = Cell.Top
						End If
					Next
					If .Count > 0 Then
						' An appointment selection replaces any slot selection, and the old slot
						' rectangle is repainted without the cursor.
						m_Selected = False
						Invalidate(m_SelectedRect)
						RaiseEvent ScrollSet(iTop)
					End If
				End With
			End If
			If NotifySelectedIndexChanged Then
				RaiseEvent SelectedIndexChanged(Me, SelectedIndex)
			End If
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property StartPoint As Integer
		Get
			Dim iTop As Integer
			Try
				' Maps the minute of day of StartTime to a row of column 0 and returns that row's
				' top pixel. If the grid is empty or the lookup fails, the exception is swallowed
				' and 0 is returned.
				Dim iRow As Integer = Grid.Item(0).RowOfMinute(CInt(StartTime.TimeOfDay.TotalMinutes))
				iTop = Grid.Item(0).Item(iRow).Top
			Catch
			End Try
			Return iTop
		End Get
	End Property

	<ComponentModel.DefaultValue(GetType(DateTime), "01.01.1900 07:00:00")> Public Overrides Property StartTime As Date
		Get
			Return MyBase.StartTime
		End Get
		Set(value As Date)
			' Ignores the default Date value. It applies only the time of day and keeps the
			' current date part: setting 08:30 on any date moves the start to 08:30 on the stored
			' date. Changes of less than one minute are dropped, so no repaint happens for them.
			If value <> Nothing Then
				Dim iNewTime As Double = value.TimeOfDay.TotalMinutes
				If Math.Abs(iNewTime - StartTime.TimeOfDay.TotalMinutes) >= 1 Then
					MyBase.StartTime = StartTime.Date.Add(value.TimeOfDay)
					Invalidate()
				End If
			End If
		End Set
	End Property


	<ComponentModel.DefaultValue(GetType(Integer), "1")> Public Property TimeColumns As Integer
		Get
			Return m_TimeColumns
		End Get
		Set(value As Integer)
			m_TimeColumns = value
		End Set
	End Property

	<ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)>
	<ComponentModel.Editor(GetType(System.ComponentModel.Design.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
	Public ReadOnly Property TimeStati As TimeStatusCollection
		Get
			Return m_TimeStati
		End Get
	End Property

	<ComponentModel.DefaultValue(GetType(Boolean), "False")> Public Property UhrzeitToolTip As Boolean
		Get
			Return m_UhrzeitToolTip
		End Get
		Set(value As Boolean)
			m_UhrzeitToolTip = value
		End Set
	End Property

	<ComponentModel.DefaultValue(GetType(Color), "SteelBlue")> Public Property VacationColor As Color
		Get
			Return m_VacationColor
		End Get
		Set(value As Color)
			m_VacationColor = value
		End Set
	End Property

	<ComponentModel.DefaultValue(GetType(Boolean), "True")>
	Public Shared Property ShowAbgesagt As Boolean
		Get
			Return m_ShowAbgesagt
		End Get
		Set(value As Boolean)
			m_ShowAbgesagt = value
		End Set
	End Property

	<ComponentModel.DefaultValue(GetType(Boolean), "True")>
	Public Shared Property ShowAusgefallen As Boolean
		Get
			Return m_ShowAusgefallen
		End Get
		Set(value As Boolean)
			m_ShowAusgefallen = value
		End Set
	End Property

	Public Overrides Sub ClearSelection()
		MyBase.ClearSelection()
		m_Selected = False
		Invalidate(m_SelectedRect)
	End Sub

	Private Sub CreateCells(columnIndex As Integer)
		' A pending index from the base class is applied before cells are created, so the new
		' cells draw as selected.
		If NewSelectedIndex IsNot Nothing Then
			MyBase.SelectedIndex = NewSelectedIndex
		End If
		' Every appointment row of the data table is tested against this column's employee, room,
		' device and patient, its date, and its time grid.
		With GetColumnInfo(columnIndex)
			Dim iEmployee As Integer = DataConvert.ReadInteger(.Employee)
			Dim iRoom As Integer = DataConvert.ReadInteger(.Room)
			Dim iDevice As Integer = DataConvert.ReadInteger(.Device)
			Dim iPatient As Integer = DataConvert.ReadInteger(.Patient)
			Dim iRows As New ArrayList
			Dim hRows As New Hashtable
			Dim iCells As New ArrayList
			' Rows are copied and sorted by start time, because the greedy lane assignment below
			' needs cells in order of their start.
			Dim SortedRows(DataTable.Rows.Count - 1) As DataRow
			DataTable.Rows.CopyTo(SortedRows, 0)
			Array.Sort(SortedRows, Function(a As DataRow, b As DataRow) DataConvert.ReadDateTime(a.Item(StartTimeMember)).CompareTo(DataConvert.ReadDateTime(b.Item(StartTimeMember))))
			For Each Row As DataRow In SortedRows
				Dim dBeginn As DateTime
				Dim dEnde As DateTime
				Dim iDauer As Integer
				Dim sStatus = DataConvert.ReadString(Row.Item(StatusMember))
				' Deleted rows are normally hidden. In the three web-sync modes tested here, a
				' deleted row still shows when its sync status is below 2 and its sent time (or,
				' without one, its row timestamp) lies more than 86400 seconds, one day, in the
				' past. Any other deleted row is skipped.
				If sStatus = StatusDeletedValue Then
					Dim iWebSyncActive = DbConnection.WebSyncActive
					If iWebSyncActive = WebSyncStatus.IsMaster OrElse iWebSyncActive = WebSyncStatus.IsRemote OrElse iWebSyncActive = WebSyncStatus.WithRemote Then
						dBeginn = Date.Now
						Dim Sync As Object = Row.Item(SyncStatusMember)
						If Sync IsNot Nothing AndAlso Sync IsNot DBNull.Value AndAlso CInt(Sync) < 2 Then
							Dim TimeStamp As Object = Row.Item(SyncSentMember)
							If TimeStamp Is Nothing OrElse TimeStamp Is DBNull.Value Then
								Dim dblTimeStamp As Date = DataConvert.ReadDateTime(Row.Item(TimestampMember))
								Dim span As TimeSpan = dBeginn - dblTimeStamp
								If span.TotalSeconds <= 86400 Then Continue For
							Else
								Dim span As TimeSpan = dBeginn - DataConvert.ReadDateTime(TimeStamp)
								If span.TotalSeconds <= 86400 Then Continue For
							End If
						Else
							Continue For
						End If
					Else
						Continue For
					End If
				ElseIf sStatus = StatusAbgesagtValue AndAlso Not ShowAbgesagt Then
					Continue For
				ElseIf sStatus = StatusAusgefallenValue AndAlso Not ShowAusgefallen Then
					Continue For
				End If
				dBeginn = DataConvert.ReadDateTime(Row.Item(StartTimeMember))
				dEnde = DataConvert.ReadDateTime(Row.Item(EndTimeMember))
				iDauer = DataConvert.ReadInteger(Row.Item(DurationMember))
				' Only appointments inside this column's date and shorter than 1440 minutes become
				' cells. Full-day rows (exactly 1440) are shown by FillGrid as the column's grip
				' colour instead.
				If dBeginn >= .Date AndAlso dEnde <= .Date.AddDays(1) AndAlso iDauer < 1440 Then
					Dim iRowEmployee As Integer
					Dim iRowRoom As Integer
					Dim iRowDevice As Integer
					Dim iRowPatient As Integer
					iRowEmployee = DataConvert.ReadInteger(Row.Item(EmployeeMember))
					iRowRoom = DataConvert.ReadInteger(Row.Item(RoomMember))
					iRowDevice = DataConvert.ReadInteger(Row.Item(DeviceMember))
					iRowPatient = DataConvert.ReadInteger(Row.Item(PatientMember))
					' A row belongs to the column when any one positive resource id matches. An id
					' of 0 never matches, so unassigned values do not pull rows into every column.
					If (iRowEmployee > 0 AndAlso iRowEmployee = iEmployee) OrElse (iRowRoom > 0 AndAlso iRowRoom = iRoom) OrElse (iRowDevice > 0 AndAlso iRowDevice = iDevice) OrElse (iRowPatient > 0 AndAlso iRowPatient = iPatient) Then
						Dim Cell As New CellInfo
						Dim iBeginn As Integer
						Dim iEnde As Integer
						Cell.Row = Row
						Cell.ColumnIndex = columnIndex
						iBeginn = CInt(dBeginn.TimeOfDay.TotalMinutes)
						If .Check5In2 Then
							Cell.Beginn = GetStartRow(iBeginn, .StartMinute)
						Else
							' Regular grid, e.g. TimeScale 15, TimeDiff 0, start 09:00: minute 540
							' \ 15 = row 36.
							Cell.Beginn = (iBeginn + .TimeDiff) \ .TimeScale
						End If
						iEnde = CInt(dEnde.TimeOfDay.TotalMinutes)
						' An end at midnight, or on a later date, is clamped to minute 1440, so
						' the cell reaches the bottom of the day.
						If iEnde = 0 OrElse dEnde.Date > dBeginn.Date Then iEnde = 1440
						If .Check5In2 Then
							Cell.Ende = GetEndRow(iEnde, .StartMinute)
						Else
							Cell.Ende = (iEnde + .TimeDiff) \ .TimeScale
							' An end exactly on a row boundary belongs to the row before it. For
							' 09:00–09:30 at scale 15: 570 \ 15 = 38, the remainder is 0, so Ende
							' = 37 and the cell covers rows 36–37.
							If ((iEnde + .TimeDiff) Mod .TimeScale) = 0 Then
								Cell.Ende -= 1
							End If
						End If
						Cell.Count = 0
						Cell.Position = -1
						Cell.Width = 1
						' hRows counts, for each grid row, how many appointments in this column
						' cover it. That count is the starting point for each cell's lane count.
						For iRow As Integer = Cell.Beginn To Cell.Ende
							If hRows.ContainsKey(iRow) Then
								hRows(iRow) = CInt(hRows(iRow)) + 1
							Else
								hRows.Add(iRow, 1)
							End If
						Next
						' Greedy lane assignment: a cell takes the first lane whose stored last
						' row lies before its first row. A stored end only ever grows, so two
						' cells in one lane never overlap. Rows are taken in order of start
						' time, so no more lanes are used than the greatest overlap.
						For i As Integer = 0 To iRows.Count - 1
							If Cell.Beginn > CInt(iRows.Item(i)) Then
								Cell.Position = i
								iRows.Item(i) = Cell.Ende
								Exit For
							End If
						Next
						If Cell.Position < 0 Then
							Cell.Position = iRows.Count
							iRows.Add(Cell.Ende)
						End If
						iCells.Add(Cell)
					End If
				End If
			Next
			' Repeats until nothing changes. Each cell takes the largest count found on any of its
			' rows, and each row is raised to the largest count of any cell covering it. Values
			' only grow and are copied from existing counts, so the loop ends. Every chain of
			' overlapping cells then shares one lane count. Example: A rows 0–9 in lane 0, B and C
			' rows 0–2 in lanes 1 and 2, D rows 5–6 in lane 1. Rows 0–2 start at 3, A takes 3,
			' rows 3–9 are raised to 3, and D becomes 3.
			Dim bContinue As Boolean = True
			While bContinue
				bContinue = False
				For Each Cell As CellInfo In iCells
					For iRow As Integer = Cell.Beginn To Cell.Ende
						Dim iHash As Integer = 0
						If hRows.ContainsKey(iRow) Then
							iHash = CInt(hRows.Item(iRow))
						End If
						If iHash > Cell.Count Then
							Cell.Count = iHash
							bContinue = True
						End If
					Next iRow
				Next
				For Each Cell As CellInfo In iCells
					For iRow As Integer = Cell.Beginn To Cell.Ende
						Dim iHash As Integer = 0
						If hRows.ContainsKey(iRow) Then
							iHash = CInt(hRows.Item(iRow))
						End If
						If Cell.Count > iHash Then
							If hRows.ContainsKey(iRow) Then
								hRows(iRow) = Cell.Count
							Else
								hRows.Add(iRow, Cell.Count)
							End If
							bContinue = True
						End If
					Next
				Next
				For Each Cell As CellInfo In iCells
					For iRow As Integer = Cell.Beginn To Cell.Ende
						Dim iHash As Integer = 0
						If hRows.ContainsKey(iRow) Then
							iHash = CInt(hRows.Item(iRow))
						End If
						If iHash > Cell.Count Then
							Cell.Count = iHash
							bContinue = True
						End If
					Next
				Next
			End While

			' Lets a cell widen to the right into lanes that no time-overlapping cell uses, up to
			' Count. In the example above, D in lane 1 finds nothing overlapping in lane 2 (C ends
			' at row 2), so D gets width 2.
			For Each Cell As CellInfo In iCells
				If Cell.Position + Cell.Width < Cell.Count Then
					Dim bOverlap As Boolean = False
					For iCellPosition As Integer = Cell.Position + Cell.Width To Cell.Count - 1
						For Each cell2 As CellInfo In iCells
							If cell2 IsNot Cell AndAlso cell2.Beginn <= Cell.Ende AndAlso cell2.Ende >= Cell.Beginn AndAlso cell2.Position = iCellPosition Then
								bOverlap = True
								Exit For
							End If
						Next
						If bOverlap Then Exit For
						Cell.Width += 1
					Next
				End If
			Next

			For Each Cell As CellInfo In iCells
				' The lane is passed 1-based, and the count is at least 1. The cell's events are
				' wired to handlers that re-raise them as this control's events.
				Dim newCell As New CalendarGridCell(Me, Cell.Row, columnIndex, Math.Max(Cell.Count, 1), Cell.Position + 1, Cell.Width)
				newCell.Draw()
				AddHandler newCell.CellContextMenu, AddressOf CellContextMenuHandler
				AddHandler newCell.CellDoubleClick, AddressOf CellDoubleClickHandler
				AddHandler newCell.CellSelect, AddressOf CellSelectHandler
				AddHandler newCell.CellToolTip, AddressOf CellToolTipHandler
				AddHandler newCell.CellUpdate, AddressOf CellUpdateHandler
				Cells.Add(newCell)
			Next
		End With
	End Sub

	Public Overrides Sub Fill()
		' The plan table is taken from the DataSet by PlanDataMember and stays Nothing for any
		' other kind of data source. OnPaint reads its rows once columns exist.
		m_PlanDataTable = Nothing
		If DataSource IsNot Nothing AndAlso TypeOf DataSource Is System.Data.DataSet Then
			Dim ds As DataSet = DirectCast(DataSource, DataSet)
			m_PlanDataTable = ds.Tables(PlanDataMember)
		End If
		MyBase.Fill()
		' The grid is rebuilt only when the base Fill produced a column table. HeightChanged is
		' raised so the host can resize its scroll area.
		If ColumnDataTable IsNot Nothing Then
			FillGrid()
			RaiseEvent HeightChanged(Height)
		End If
	End Sub

	Private Sub FillGrid()
		Grid.Clear()
		' The per-column arrays are resized to the current column count before any column is
		' built, because OnPaint indexes them by column.
		ReDim m_FirstRow(Columns - 1)
		ReDim m_LastRow(Columns - 1)
		DisposeGripBrushes()
		ReDim m_GripBrush(Columns - 1)
		Dim iTimeScale As Integer
		Dim GripBrush As New SolidBrush(GripColor)
		If Columns > 0 Then
			iTimeScale = GetTimeScaleBase()
			For iColumn As Integer = 0 To Columns - 1
				With GetColumnInfo(iColumn)
					If iColumn = 0 Then
						' Column 0 sets the pixel scale. Example: HourHeight 96 and a 15-minute
						' scale give 96*15\60 = 24 px per row. Its total height becomes the
						' control's height.
						m_ColumnRowHeight = (HourHeight * iTimeScale) \ 60
						Grid.Add(New CalendarRowCollection(m_ColumnRowHeight, iTimeScale, .Check5In2, StartTime, .StartMinute, .TimeDiff))
						Dim iHeight As Integer = Grid(iColumn).Height
						If iHeight <> Height Then
							Height = iHeight
							RaiseEvent HeightChanged(Height)
						End If
					Else
						With GetColumnInfo(iColumn)
							' The other columns are built with row height 0 and then stretched by
							' ResizeHeight to the height that column 0 set. Columns with a
							' different time scale therefore still fill the same height.
							Grid.Add(New CalendarRowCollection(0, .TimeScale, .Check5In2, StartTime, .StartMinute, .TimeDiff))
							m_ColumnRowHeight = CInt((Height - 2) / Grid(iColumn).Count)
						End With
					End If
					Grid.ResizeHeight(iColumn, Height)
					m_GripBrush(iColumn) = GripBrush
					Dim iEmployee As Integer = DataConvert.ReadInteger(.Employee)
					Dim iRoom As Integer = DataConvert.ReadInteger(.Room)
					Dim iDevice As Integer = DataConvert.ReadInteger(.Device)
					For Each Row As DataRow In DataTable.Rows
						Dim dBeginn As DateTime = DataConvert.ReadDateTime(Row.Item(StartTimeMember))
						Dim dEnde As DateTime = DataConvert.ReadDateTime(Row.Item(EndTimeMember))
						Dim iDauer As Integer = DataConvert.ReadInteger(Row.Item(DurationMember))
						Dim sStatus As String = DataConvert.ReadString(Row.Item(StatusMember))
						' A full-day appointment (1440 minutes, without the literal deleted
						' status) matching the column's employee, room or device colours the
						' column's grip strip with its status colour. Only the first such row
						' counts.
						If dBeginn >= .Date AndAlso dEnde <= .Date.AddDays(1) AndAlso iDauer = 1440 AndAlso sStatus <> "GELOESCHT" Then
							Dim iRowEmployee As Integer = DataConvert.ReadInteger(Row.Item(EmployeeMember))
							Dim iRowRoom As Integer = DataConvert.ReadInteger(Row.Item(RoomMember))
							Dim iRowDevice As Integer = DataConvert.ReadInteger(Row.Item(DeviceMember))
							If (iRowEmployee > 0 AndAlso iRowEmployee = iEmployee) OrElse (iRowRoom > 0 AndAlso iRowRoom = iRoom) OrElse (iRowDevice > 0 AndAlso iRowDevice = iDevice) Then
								m_GripBrush(iColumn) = New SolidBrush(AppointmentStati.GetColor(DataConvert.ReadString(Row.Item(StatusMember)).ToUpper))
								Exit For
							End If
						End If
					Next
				End With
			Next
		Else
			' With no columns, the grid falls back to a single 15-minute column that starts at
			' StartTime, so the time labels can still be laid out.
			GripBrush.Dispose()
			iTimeScale = 15
			m_ColumnRowHeight = (HourHeight * iTimeScale) \ 60
			Grid.Add(New CalendarRowCollection(m_ColumnRowHeight, iTimeScale, False, StartTime, CInt(StartTime.TimeOfDay.TotalMinutes), 0))
			Dim iHeight As Integer = Grid(0).Height
			If iHeight <> Height Then
				Height = iHeight
				RaiseEvent HeightChanged(Height)
			End If
		End If
		' Calls this class's Focus, which hands focus to the parent and flags a default slot
		' selection for the next paint.
		Focus()
	End Sub

	''' <summary>
	''' Used for grids where Check5In2 is set: every 120 minutes hold 5 rows, one of 20 minutes
	''' followed by four of 25. Returns the 1-based row containing minute, counted from start.
	''' Offset 0 gives 1, offset 20 gives 2, and offset 45 gives 3 (20 is taken off, then 25,
	''' leaving 0, which adds the final 1).
	''' </summary>
	Private Function GetRowStartingWith(minute As Integer, start As Integer) As Integer
		Dim iMinute As Integer = minute - start
		Dim iRow As Integer = (iMinute \ 120) * 5
		Dim iRest As Integer = iMinute Mod 120
		If iRest > 0 Then
			iRow += 1
			iRest -= 20
		End If
		While iRest > 0
			iRow += 1
			iRest -= 25
		End While
		If iRest = 0 Then
			iRow += 1
		End If
		Return iRow
	End Function

	''' <summary>
	''' Same row pattern, but without the final step for an exact boundary. It returns how many rows
	''' are reached by that offset, counting a partial row as whole: 0 gives 0, 10 gives 1, 45 gives
	''' 2, and 70 gives 3.
	''' </summary>
	Private Function GetRowEndingWith(minute As Integer, start As Integer) As Integer
		Dim iMinute As Integer = minute - start
		Dim iRow As Integer = (iMinute \ 120) * 5
		Dim iRest As Integer = iMinute Mod 120
		If iRest > 0 Then
			iRow += 1
			iRest -= 20
		End If
		While iRest > 0
			iRow += 1
			iRest -= 25
		End While
		Return iRow
	End Function

	''' <summary>
	''' For a minute after the column start, the rows before the start (counted from midnight) are
	''' added to the position within the column. Minutes at or before the start are counted from
	''' midnight directly.
	''' </summary>
	Private Function GetStartRow(minute As Integer, start As Integer) As Integer
		Dim iRow As Integer
		If minute > start Then
			iRow = GetRowEndingWith(start, 0) + GetRowStartingWith(minute, start)
		Else
			iRow = GetRowStartingWith(minute, 0)
		End If
		Return iRow
	End Function

	''' <summary>
	''' Mirrors GetStartRow, but uses the ending count for both parts, so an end exactly on a
	''' boundary stays in the earlier row.
	''' </summary>
	Private Function GetEndRow(minute As Integer, start As Integer) As Integer
		Dim iRow As Integer
		If minute > start Then
			iRow = GetRowEndingWith(start, 0) + GetRowEndingWith(minute, start)
		Else
			iRow = GetRowEndingWith(minute, 0)
		End If
		Return iRow
	End Function

	''' <summary>
	''' Shows the time under the mouse only over empty grid area. A tooltip is created on the first
	''' move. On later moves it is torn down when its text no longer matches the current time or the
	''' flag is off, so the next move creates a fresh one with the new time.
	''' </summary>
	Private Sub GridTimeTip()
		Dim Info As CalendarColumnInfo = PointToInfo(MousePosition, True)
		If Info.Cell Is Nothing Then
			Dim sTime = Info.DateTime.ToShortTimeString.ToString
			If m_ToolTip Is Nothing Then
				m_ToolTip = New ToolTip
				m_ToolTip.ReshowDelay = 1
				m_ToolTip.InitialDelay = 250
				m_ToolTip.AutoPopDelay = 1000
				m_ToolTip.SetToolTip(Me, Info.DateTime.ToShortTimeString)
			Else
				If m_ToolTip.GetToolTip(Me) <> sTime OrElse Not UhrzeitToolTip Then
					m_ToolTip.RemoveAll()
					m_ToolTip.Dispose()
					m_ToolTip = Nothing
				End If
			End If
		End If
	End Sub

	Public Function PointToInfo(pt As Point, Optional getCell As Boolean = False) As CalendarColumnInfo
		Dim ptGrid As Point
		' Positive values are taken as screen coordinates. Otherwise the selected slot is used,
		' and when there is none, focus first moves to the first visible row of column 0 so that
		' the slot has a location.
		If pt.X > 0 AndAlso pt.Y > 0 Then
			ptGrid = PointToClient(pt)
		Else
			ptGrid = m_SelectedRect.Location
			If Not m_Selected OrElse (ptGrid.X = 0 AndAlso ptGrid.Y = 0) Then
				Try
					SetFocus(0, m_FirstRow(0))
				Catch
				End Try
			End If
			ptGrid = m_SelectedRect.Location
		End If
		Dim newInfo As CalendarColumnInfo
		Dim cell As CalendarCell = Nothing
		' Finds the first appointment cell whose bounds contain the point. Enumeration errors are
		' swallowed, and the cell then stays Nothing.
		If getCell Then
			Try
				For Each aCell As CalendarCell In Cells.Values
					If New Rectangle(aCell.Location, aCell.Size).Contains(ptGrid) Then
						cell = aCell
						Exit For
					End If
				Next
			Catch
			End Try
		End If
		Try
			Dim iColumn As Integer = Grid.ColumnOf(ptGrid.X)
			Dim iRow As Integer = Grid(iColumn).RowOf(ptGrid.Y)
			newInfo = GetColumnInfo(iColumn)
			' The slot's time is the column's date plus the minute where the hit row starts, so a
			' click partway down a 15-minute row still reports the row's start.
			newInfo.DateTime = newInfo.Date.AddMinutes(Grid(iColumn).Item(iRow).Minute)
			newInfo.Cell = cell
			Return newInfo
		Catch
			' When the point lies outside the grid, a second attempt is made with the selected
			' slot, falling back to the first visible row of column 0. Nothing is returned only
			' when both attempts fail.
			ptGrid = m_SelectedRect.Location
			If Not m_Selected OrElse (ptGrid.X = 0 AndAlso ptGrid.Y = 0) Then
				Try
					SetFocus(0, m_FirstRow(0))
				Catch
				End Try
			End If
			ptGrid = m_SelectedRect.Location
		End Try
		Try
			Dim iColumn As Integer = Grid.ColumnOf(ptGrid.X)
			Dim iRow As Integer = Grid(iColumn).RowOf(ptGrid.Y)
			newInfo = GetColumnInfo(iColumn)
			newInfo.DateTime = newInfo.Date.AddMinutes(Grid(iColumn).Item(iRow).Minute)
			newInfo.Cell = cell
			Return newInfo
		Catch
		End Try
		Return Nothing
	End Function

	Public Overrides Sub Refresh()
		' An explicit Refresh forces the appointment cells to be rebuilt on the next paint.
		m_Invalid = True
		MyBase.Refresh()
	End Sub

	''' <summary>
	''' Hides the inherited Focus. Focus goes to the parent container, which must not be Nothing,
	''' and the flag makes OnPaint select a default slot when nothing is selected.
	''' </summary>
	Public Sub Focus()
		Parent.Focus()
		m_SetFocus = True
	End Sub

	''' <summary>
	''' Selects the empty slot at column x, row y, and empties the base list of selected cells.
	''' Callers repaint afterwards to show the cursor.
	''' </summary>
	Public Sub SetFocus(x As Integer, y As Integer)
		MyBase.SelectedCells.Clear()
		m_SelectedRect = Grid.Rect(x, y)
		m_Selected = True
		m_SetFocus = False
	End Sub

	Public Event AppointmentContextMenu(cell As CalendarCell, e As MouseEventArgs)
	Public Event AppointmentCreate()
	Public Event AppointmentDoubleClick(value As Object)
	Public Event CellToolTip(cell As CalendarCell)
	Public Event CellUpdate(cell As CalendarCell)
	Public Event HeightChanged(value As Integer)
	Public Event ScrollReset()
	Public Event Scrolled()
	Public Event ScrollSet(value As Integer)
	Public Event SelectedIndexChanged(sender As CalendarBase, value As Object)

	''' <summary>
	''' MyBase.OnClick is not called, so a click only moves focus as described for Focus.
	''' </summary>
	Protected Overrides Sub OnClick(e As EventArgs)
		Focus()
	End Sub

	Protected Overrides Sub OnGotFocus(e As EventArgs)
		RaiseEvent ScrollReset()
	End Sub

	Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
		MyBase.OnMouseDown(e)
		' A press on a grid slot drops any appointment selection and selects that slot instead.
		' Presses on appointment cells go to the cell controls themselves.
		If Grid IsNot Nothing Then
			'Calculate ColumnIndex
			Dim iColumn As Integer = Grid.ColumnOf(e.X)
			If iColumn >= 0 Then
				Dim iRow As Integer = Grid.Item(iColumn).RowOf(e.Y)
				If iRow >= 0 Then
					SelectedIndex = Nothing
					SetFocus(iColumn, iRow)
					Invalidate()
				End If
			End If
		End If
	End Sub

	Protected Overrides Sub OnPaint(e As PaintEventArgs)
		If Parent IsNot Nothing Then
			' The width always follows the parent, and the height is set by FillGrid.
			Size = New Size(Parent.Width, Height)
		End If
		If m_DesignScrollTop = -1 Then
			m_DesignScrollTop = 0
			' The parent is cast to Panel here and further down, so hosting this control in any
			' other container throws. The initial scroll is applied only when the panel is still
			' at the top.
			If CType(Parent, Panel).AutoScrollPosition.Y = 0 Then
				CType(Parent, Panel).AutoScrollPosition = New Point(CType(Parent, Panel).AutoScrollPosition.X, DefaultAutoScrollPosition)
			End If
		End If
		' Without column data, a placeholder grid is drawn by DesignPaint.
		If ColumnDataTable Is Nothing OrElse Columns = 0 Then
			DesignPaint(e)
			Exit Sub
		End If
		SuspendLayout()
		Dim iTimeScale As Integer = GetTimeScaleBase()
		Dim iPanelHeight As Integer = CType(Parent, Panel).Height
		' The width of a vertical scrollbar is kept free when the control is taller than the
		' panel, so the last column is not hidden under it.
		If Height > iPanelHeight Then
			m_ScrollWidth = SystemInformation.VerticalScrollBarWidth
		Else
			m_ScrollWidth = 0
		End If
		' iTop and iBottom are the visible band in control coordinates. Cells outside it are
		' removed from Controls now and added back at the end of the paint.
		Dim iTop As Integer = 0 - CType(Parent, Panel).AutoScrollPosition.Y
		Dim iBottom As Integer = iTop + iPanelHeight
		' Example: Width 800, no scrollbar, one label column of 50, and 5 columns give (800 - 0 -
		' 50 - 3) / 5 = 149.4, rounded to 149 px.
		ColumnWidth = CInt((Width - m_ScrollWidth - (TimeColumns * LabelWidth) - (Columns \ 2 + 1)) / Columns)  'MidLine is ColumnWidth, every second
		If ColumnWidth <= 0 Then
			ColumnWidth = 1
		End If
		If Cells.Count = 0 Then
			m_Invalid = True
		End If
		If m_Invalid Then
			Clear()
		Else
			If Cells.Count > 0 Then
				For Each Cell As CalendarCell In Cells.Values
					If Cell.Bottom < iTop OrElse Cell.Top > iBottom Then
						If Controls.Contains(Cell) Then
							Controls.Remove(Cell)
						End If
					End If
				Next Cell
			End If
		End If
		Dim g As Graphics = e.Graphics
		Dim ForeBrush As New SolidBrush(ForeColor)
		Dim ForePen As New Pen(ForeColor)
		Dim LightPen As New Pen(Color.LightGray)
		Dim DarkPen As New Pen(Color.Gray)
		If Header IsNot Nothing Then
			Header.ColumnWidth = ColumnWidth
			Header.ScrollWidth = m_ScrollWidth
			Header.Invalidate()
		End If
		g.DrawRectangle(ForePen, 0, 0, LabelWidth, Height - 1)
		If TimeColumns = 2 Then
			g.DrawRectangle(ForePen, LabelWidth + ColumnWidth * Columns, 0, LabelWidth, Height - 1)  'Rightmost border
		End If
		' Pixels per hour are rebuilt from the integer row height, so labels line up with the real
		' rows. HourHeight 50 at scale 15 gives 12 px rows and 48 px hours, not 50.
		m_ColumnRowHeight = (HourHeight * iTimeScale) \ 60
		Dim dblMinuteScale As Double = (m_ColumnRowHeight * 60) / iTimeScale
		For iHourPointer As Integer = 0 To 23
			Dim iTop2 As Integer = CInt(iHourPointer * dblMinuteScale)
			If iHourPointer > 0 Then
				g.DrawLine(DarkPen, 5, iTop2, 45, iTop2)
				If TimeColumns = 2 Then
					g.DrawLine(DarkPen, LabelWidth + ColumnWidth * Columns + 5, iTop2, LabelWidth + ColumnWidth * Columns + 45, iTop2)
				End If
			End If
			g.DrawString(iHourPointer.ToString("00"), Font, ForeBrush, 3, iTop2 + 2)
			g.DrawString("00", m_SmallFont, ForeBrush, 30, iTop2 + 2)
			If TimeColumns = 2 Then
				g.DrawString(iHourPointer.ToString("00"), Font, ForeBrush, LabelWidth + ColumnWidth * Columns + 3, iTop2 + 2)
				g.DrawString("00", m_SmallFont, ForeBrush, LabelWidth + ColumnWidth * Columns + 30, iTop2 + 2)
			End If
		Next iHourPointer
		' Minute ticks sit every dblMinuteScale / iMinuteScale pixels, and hour positions are
		' skipped. With HourHeight 96 that is a tick every 24 px, one per quarter hour, at indexes
		' that are not multiples of 4.
		Dim iMinuteScale As Integer = HourHeight \ 24
		If iMinuteScale > 1 Then
			For iMinutePointer As Integer = 1 To HourHeight - 1
				If iMinutePointer Mod iMinuteScale > 0 Then
					Dim iTop2 As Integer = CInt(Int(iMinutePointer * dblMinuteScale / iMinuteScale + 0.5))
					g.DrawLine(DarkPen, LabelWidth - 18, iTop2, LabelWidth - 8, iTop2)
					If TimeColumns = 2 Then
						g.DrawLine(DarkPen, LabelWidth + ColumnWidth * Columns + 8, iTop2, LabelWidth + ColumnWidth * Columns + 18, iTop2)
					End If
				End If
			Next iMinutePointer
		End If
		Dim hBrushes As New Hashtable
		Dim hPens As New Hashtable
		For iColumn As Integer = 0 To Columns - 1
			With GetColumnInfo(iColumn)
				' Walks from the column's start minute in row steps looking for a full hour. When
				' no row lands on one, iLastStart keeps the minute offset so the hour separators
				' follow the shifted grid.
				Dim bFullHour As Boolean = False
				Dim iLastStart As Integer = 0
				Dim iSt As Integer = .StartMinute
				Dim iCn As Integer = 0
				While iSt < 1440
					If iSt Mod 60 = 0 Then
						bFullHour = True
						Exit While
					End If
					If .Check5In2 Then
						iSt += 20
						iCn += 1
						If iCn Mod 5 <> 1 Then
							iSt += 5
						End If
					Else
						iSt += .TimeScale
					End If
				End While
				If Not bFullHour Then
					iLastStart = .StartMinute Mod 60
				End If
				' Only rows inside the clip rectangle are painted. Their range is stored per
				' column for key navigation and default focus.
				m_FirstColumn = (e.ClipRectangle.Left - (TimeColumns * LabelWidth)) \ ColumnWidth
				m_LastColumn = (e.ClipRectangle.Right - (TimeColumns * LabelWidth)) \ ColumnWidth
				Grid.ResizeWidth(iColumn, LabelWidth + (iColumn * ColumnWidth), ColumnWidth)
				m_FirstRow(iColumn) = Grid.Item(iColumn).RowOf(e.ClipRectangle.Top)
				m_LastRow(iColumn) = Grid.Item(iColumn).RowOf(e.ClipRectangle.Bottom)
				Dim iLastStatus As Integer = -1
				For iCell As Integer = m_FirstRow(iColumn) To m_LastRow(iColumn)
					Dim iLeft As Integer = Grid.Item(iColumn).Left
					Dim iCellTop As Integer = Grid.Item(iColumn).Item(iCell).Top
					Dim iWidth As Integer = Grid.Item(iColumn).Width
					Dim iHeight As Integer = Grid.Item(iColumn).Item(iCell).Height
					Dim currColor As Color = m_TimeStati.GetColor(DefaultTimeStatus)
					Dim iMinute As Integer = Grid.Item(iColumn).Item(iCell).Minute
					Dim iStatus As Integer = 0
					Dim dbSrcDate As Date = Me.StartTime
					dbSrcDate = dbSrcDate.Date
					Dim dbTime As Date = dbSrcDate.AddMinutes(iMinute)
					' The first plan row for the column's weekday that matches its employee, room
					' or device and contains this minute (start inclusive, end exclusive) sets the
					' status and colour. A column with no resource at all takes any plan row of
					' that weekday, and status 201 is drawn with the colour of status 501.
					For Each row As DataRow In PlanDataTable.Rows
						Dim dMinute As Double = dbTime.TimeOfDay.TotalMinutes
						Dim dPlanStartTime As Date = DataConvert.ReadDateTime(row.Item(PlanStartTimeMember))
						Dim dPlanEndTime As Date = DataConvert.ReadDateTime(row.Item(PlanEndTimeMember))
						Dim dPlanStartMinute As Double = dPlanStartTime.TimeOfDay.TotalMinutes
						Dim dPlanEndMinute As Double = dPlanEndTime.TimeOfDay.TotalMinutes
						If .WeekDay = DataConvert.ReadInteger(row.Item(PlanWeekDayMember)) Then
							If (.Employee IsNot DBNull.Value AndAlso row.Item(PlanEmployeeMember) IsNot DBNull.Value AndAlso .Employee.ToString = row.Item(PlanEmployeeMember).ToString) OrElse (.Room IsNot DBNull.Value AndAlso row.Item(PlanRoomMember) IsNot DBNull.Value AndAlso .Room.ToString = row.Item(PlanRoomMember).ToString) OrElse (.Device IsNot DBNull.Value AndAlso row.Item(m_PlanDeviceMember) IsNot DBNull.Value AndAlso .Device.ToString = row.Item(m_PlanDeviceMember).ToString) Then
								If dMinute >= dPlanStartMinute AndAlso dMinute < dPlanEndMinute Then
									iStatus = DataConvert.ReadInteger(row.Item(m_PlanTimeStatusMember))
									currColor = TimeStati.GetColor(iStatus)
									Exit For
								End If
							ElseIf .Employee Is DBNull.Value AndAlso .Room Is DBNull.Value AndAlso .Device Is DBNull.Value Then
								If dMinute >= dPlanStartMinute AndAlso dMinute < dPlanEndMinute Then
									iStatus = DataConvert.ReadInteger(row.Item(m_PlanTimeStatusMember))
									If iStatus = 201 Then
										currColor = TimeStati.GetColor(501)
									Else
										currColor = TimeStati.GetColor(iStatus)
									End If
									Exit For
								End If
							End If
						End If
					Next row
					' A transparent status colour is painted as white. Holiday and then vacation
					' override the plan colour, so vacation wins when both are set.
					If currColor.ToArgb = Color.Transparent.ToArgb Then
						currColor = Color.White
					End If
					If .IsHoliday Then
						currColor = HolidayColor
					End If
					If .IsVacation Then
						currColor = VacationColor
					End If
					Dim BackBrush As Brush = m_GripBrush(iColumn)
					' The last row is filled one pixel taller so no gap is left above the bottom
					' edge.
					If iCell = Grid.Item(iColumn).Count - 1 Then
						g.FillRectangle(BackBrush, iLeft + ForePen.Width, iCellTop, iWidth - ForePen.Width, iHeight + 1)
					Else
						g.FillRectangle(BackBrush, iLeft + ForePen.Width, iCellTop, iWidth - ForePen.Width, iHeight)
					End If
					Dim currBrush As Brush
					' Brushes and pens are cached by colour for this paint only and disposed after
					' all columns are drawn, so each colour is created once per paint.
					If hBrushes.Contains(currColor) Then
						currBrush = DirectCast(hBrushes.Item(currColor), Brush)
					Else
						currBrush = New SolidBrush(currColor)
						hBrushes.Add(currColor, currBrush)
					End If
					Dim currPen As Pen
					If hPens.Contains(currColor) Then
						currPen = DirectCast(hPens.Item(currColor), Pen)
					Else
						currPen = New Pen(currColor)
						hPens.Add(currColor, currPen)
					End If
					' Darker shades of the slot colour at 80% and 60%: (200,100,50) becomes
					' (160,80,40) and (120,60,30).
					Dim clColor5 As Color = Color.FromArgb(CInt(Math.Round(0.8 * CInt(currColor.R), 0)), CInt(Math.Round(0.8 * CInt(currColor.G), 0)), CInt(Math.Round(0.8 * CInt(currColor.B), 0)))
					Dim iPen05 As Pen
					If hPens.Contains(clColor5) Then
						iPen05 = CType(hPens.Item(clColor5), Pen)
					Else
						iPen05 = New Pen(clColor5)
						hPens.Add(clColor5, iPen05)
					End If
					Dim clColor10 As Color = Color.FromArgb(CInt(Math.Round(0.6 * CInt(currColor.R), 0)), CInt(Math.Round(0.6 * CInt(currColor.G), 0)), CInt(Math.Round(0.6 * CInt(currColor.B), 0)))
					Dim iPen10 As Pen
					If hPens.Contains(clColor10) Then
						iPen10 = CType(hPens.Item(clColor10), Pen)
					Else
						iPen10 = New Pen(clColor10)
						hPens.Add(clColor10, iPen10)
					End If
					g.FillRectangle(currBrush, iLeft + GripWidth, iCellTop, ColumnWidth - GripWidth, iHeight)
					g.DrawRectangle(ForePen, iLeft + GripWidth, iCellTop, ColumnWidth - GripWidth, iHeight)
					' Inside an hour, the top border drawn above is painted over. When this row's
					' status and the previous one are both below 200, the slot's own colour is
					' used, so rows blend together. Otherwise a darker shade is used: 80% on fine
					' regular grids of 10 minutes or less, else 60%. Rows on the hour keep the
					' outline colour.
					If (iMinute - iLastStart) Mod 60 > 0 Then
						If iStatus < 200 And iLastStatus < 200 Then
							g.DrawLine(currPen, iLeft + GripWidth + 1, iCellTop, iLeft + ColumnWidth - 1, iCellTop)
						Else
							If Not .Check5In2 AndAlso .TimeScale <= 10 Then
								g.DrawLine(iPen05, iLeft + GripWidth + 1, iCellTop, iLeft + ColumnWidth - 1, iCellTop)
							Else
								g.DrawLine(iPen10, iLeft + GripWidth + 1, iCellTop, iLeft + ColumnWidth - 1, iCellTop)
							End If
						End If
					End If
					iLastStatus = iStatus
				Next												'iCell
				' Cells for a column are created only after its background is painted, and only
				' during a paint that found m_Invalid set.
				If m_Invalid Then
					CreateCells(iColumn)
				End If
			End With
		Next
		Dim iEnumerator As IDictionaryEnumerator = hBrushes.GetEnumerator
		While iEnumerator.MoveNext
			Dim Entry As DictionaryEntry = iEnumerator.Current
			CType(Entry.Value, Brush).Dispose()
		End While
		iEnumerator = hPens.GetEnumerator
		While iEnumerator.MoveNext
			Dim entry As DictionaryEntry = iEnumerator.Current
			CType(entry.Value, Pen).Dispose()
		End While
		ForeBrush.Dispose()
		ForeBrush = Nothing
		' An appointment selection cancels any slot selection. Without either, a pending Focus
		' request selects the first visible slot of column 0.
		If SelectedIndex IsNot Nothing Then
			m_Selected = False
		ElseIf m_SetFocus And Not m_Selected Then
			SetFocus(0, m_FirstRow(0))
		End If
		If Cells.Count > 0 Then
			For Each Cell As CalendarCell In Cells.Values
				If Cell.Bottom >= iTop AndAlso Cell.Top <= iBottom AndAlso Not Controls.Contains(Cell) Then
					Controls.Add(Cell)
				End If
			Next Cell
		End If
		m_Invalid = False
		If m_Selected Then
			Try
				Dim iColumn As Integer = Grid.ColumnOf(m_SelectedRect.Left)
				Dim iRow As Integer = Grid(iColumn).RowOf(m_SelectedRect.Top)
				' The stored rectangle is snapped back to the grid, because column widths may have
				' changed. If it no longer maps to a slot, the selection is dropped and the host
				' is asked to scroll to this control's Top.
				m_SelectedRect = Grid.Rect(iColumn, iRow)
				g.FillRectangle(CursorBrush, m_SelectedRect.Left + m_GripWidth + 1, m_SelectedRect.Top + 1, m_SelectedRect.Width - m_GripWidth - 1, m_SelectedRect.Height - 1)
			Catch
				m_Selected = False
				Invalidate(m_SelectedRect)
				RaiseEvent ScrollSet(Top)
			End Try
		End If
		ResumeLayout()
		RaiseEvent Scrolled()
		If NewSelectedIndex IsNot Nothing Then
			' Reading SelectedCells fills the base list through the lazy getter before the pending
			' selection is reported. The pending index is then cleared.
			Dim currentCells As ArrayList = SelectedCells
			RaiseEvent SelectedIndexChanged(Me, NewSelectedIndex)
			NewSelectedIndex = Nothing
		End If
		' Selected cells are raised above overlapping cells in the same lanes.
		For Each Cell As CalendarCell In SelectedCells
			Cell.BringToFront()
		Next
		LightPen.Dispose()
		DarkPen.Dispose()
		ForePen.Dispose()
		ForePen = Nothing
	End Sub

	''' <summary>
	''' Draws a placeholder of labels and uniform slots for the designer, or for when no column data
	''' exists, using a 15-minute scale when the base scale is 0.
	''' </summary>
	Private Sub DesignPaint(e As System.Windows.Forms.PaintEventArgs)
		SuspendLayout()
		Clear()
		Dim iPanelHeight As Integer = CType(Parent, Panel).Height
		If Height > iPanelHeight Then
			m_ScrollWidth = SystemInformation.VerticalScrollBarWidth
		Else
			m_ScrollWidth = 0
		End If
		Dim iTop As Integer = 0 - CType(Parent, Panel).AutoScrollPosition.Y
		Dim iBottom As Integer = iTop + iPanelHeight

		Dim g As Graphics = e.Graphics
		Dim ForeBrush As New SolidBrush(ForeColor)
		Dim ForePen As New Pen(ForeColor)
		Dim DarkPen As New Pen(Color.Gray)
		If Columns > 0 Then
			ColumnWidth = CInt((Width - m_ScrollWidth - (TimeColumns * LabelWidth) - (Columns \ 2 + 1)) / Columns)  'MidLine is ColumnWidth, every second
		Else
			ColumnWidth = Width - m_ScrollWidth - (TimeColumns * LabelWidth) - 1
		End If
		If Header IsNot Nothing Then
			Header.ColumnWidth = ColumnWidth
			Header.ScrollWidth = m_ScrollWidth
			Header.Invalidate()
		End If
		g.DrawRectangle(ForePen, 0, 0, LabelWidth, Height - 1)
		Dim iTimeScale As Integer = GetTimeScaleBase()
		If iTimeScale = 0 Then iTimeScale = 15
		If iTimeScale > 0 Then
			m_ColumnRowHeight = (HourHeight * iTimeScale) \ 60
			Dim dblMinuteScale As Double = (m_ColumnRowHeight * 60) / iTimeScale
			For iHourPointer As Integer = 0 To 23
				Dim iTop2 As Integer = CInt(iHourPointer * dblMinuteScale)
				If iHourPointer > 0 Then
					g.DrawLine(DarkPen, 5, iTop2, 45, iTop2)
				End If
				g.DrawString(iHourPointer.ToString("00"), Font, ForeBrush, 3, iTop2 + 2)
				g.DrawString("00", m_SmallFont, ForeBrush, 30, iTop2 + 2)
			Next iHourPointer
			Dim iMinuteScale As Integer = HourHeight \ 24
			If iMinuteScale > 1 Then
				For iMinutePointer As Integer = 1 To HourHeight - 1
					If iMinutePointer Mod iMinuteScale > 0 Then
						Dim iTop2 As Integer = CInt(Int(iMinutePointer * dblMinuteScale / iMinuteScale + 0.5))
						g.DrawLine(DarkPen, 32, iTop2, 42, iTop2)
					End If
				Next iMinutePointer
			End If
			Dim currColor As Color = TimeStati.GetColor(DefaultTimeStatus)
			Dim currBrush As New SolidBrush(currColor)
			If Columns > 0 Then
				For iColumn As Integer = 0 To Columns - 1
					m_FirstColumn = (e.ClipRectangle.Left - (TimeColumns * LabelWidth)) \ ColumnWidth
					m_LastColumn = (e.ClipRectangle.Right - (TimeColumns * LabelWidth)) \ ColumnWidth
					' Without row collections, rows are taken straight from the clip rectangle,
					' using the fixed row height.
					Dim iFirst As Integer = e.ClipRectangle.Top \ m_ColumnRowHeight
					Dim iLast As Integer = e.ClipRectangle.Bottom \ m_ColumnRowHeight
					For iRow As Integer = iFirst To iLast
						Dim iX As Integer = LabelWidth + iColumn * ColumnWidth
						Dim iY As Integer = iRow * m_ColumnRowHeight
						Dim iWidth As Integer = ColumnWidth
						Dim iHeight As Integer = m_ColumnRowHeight
						Dim BackBrush As Brush = New SolidBrush(m_GripColor)
						If iRow = Height \ m_ColumnRowHeight Then
							g.FillRectangle(BackBrush, iX + ForePen.Width, iY, iWidth - ForePen.Width, iHeight + 1)
						Else
							g.FillRectangle(BackBrush, iX + ForePen.Width, iY, iWidth - ForePen.Width, iHeight)
						End If
						BackBrush.Dispose()
						g.FillRectangle(currBrush, iX + GripWidth, iY, ColumnWidth - GripWidth, iHeight)
						g.DrawRectangle(ForePen, iX + GripWidth, iY, ColumnWidth - GripWidth, iHeight)
					Next												'iCell
				Next
			Else
				g.FillRectangle(currBrush, LabelWidth, 1, Width - (TimeColumns * LabelWidth) - m_ScrollWidth - 1, Height - 2)
				g.DrawRectangle(ForePen, LabelWidth, 0, Width - (TimeColumns * LabelWidth) - m_ScrollWidth - 1, Height - 1)
			End If
			currBrush.Dispose()
			currBrush = Nothing
		End If
		ForeBrush.Dispose()
		ForeBrush = Nothing
		ForePen.Dispose()
		ForePen = Nothing
		ResumeLayout()
		RaiseEvent Scrolled()
	End Sub

	Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
		' With no slot selected, Enter on a selected appointment is handled like a double click.
		' Other keys go to the base class.
		If Not m_Selected Then
			If SelectedIndex IsNot Nothing AndAlso keyData = Keys.Enter Then
				RaiseEvent AppointmentDoubleClick(SelectedIndex)
				Return True
			Else
				Return MyBase.ProcessDialogKey(keyData)
			End If
		Else
			Dim iFirstRow As Integer = -1
			Dim iLastRow As Integer = -1
			Dim iX As Integer = m_SelectedRect.X
			Dim iY As Integer = m_SelectedRect.Y
			Dim iWidth As Integer = m_SelectedRect.Width
			Dim iHeight As Integer = m_SelectedRect.Height
			Dim iColumn As Integer = Grid.ColumnOf(iX)
			Select Case keyData
				' Left and Right move by one column width, and Up and Down by one row height.
				Case Keys.Left
					iX -= iWidth
				Case Keys.Right
					iX += iWidth
				Case Keys.Up
					iY -= iHeight
					If iColumn >= 0 Then
						iFirstRow = Grid.Column(iX).RowOf(iY)
					End If
					' Moving above the first visible row asks the host to scroll to the new top.
					' Moving below the last visible row sends the negated position, and the
					' visible row range is updated.
					If iFirstRow >= 0 AndAlso iFirstRow <= m_FirstRow(iColumn) Then
						RaiseEvent ScrollSet(iY)
						m_FirstRow(iColumn) = iFirstRow
					End If
				Case Keys.Down
					iY += iHeight
					If iColumn >= 0 Then
						iLastRow = Grid.Column(iX).RowOf(iY)
					End If
					If iLastRow >= 0 AndAlso iLastRow >= m_LastRow(iColumn) Then
						RaiseEvent ScrollSet(0 - iY)
						m_LastRow(iColumn) = iLastRow
					End If
				Case Keys.Enter
					' Enter on an empty slot asks the host to create an appointment there.
					RaiseEvent AppointmentCreate()
					Return True
				Case Else
					Return MyBase.ProcessDialogKey(keyData)
			End Select
			' The moved point is snapped to a slot. A move off the grid throws, the exception is
			' swallowed, and the old selection stays. Returning True stops arrow keys from moving
			' focus to another control.
			Try
				iX = Grid.ColumnOf(iX)
				iY = Grid.Item(iX).RowOf(iY)
				m_SelectedRect = Grid.Rect(iX, iY)
				MyBase.Refresh()
			Catch
			End Try
			Return True
		End If
	End Function

	Protected Overrides Sub OnResize(e As EventArgs)
		m_Invalid = True
		SuspendLayout()
		MyBase.OnResize(e)
		' A real size change drops the slot selection, because its rectangle no longer matches the
		' grid. Cells are rebuilt on the next paint in either case.
		If Not Size.Equals(m_SaveSize) Then
			m_SelectedRect = Nothing
		End If
		m_SaveSize = Size
		ResumeLayout()
		RaiseEvent ScrollReset()
	End Sub

	Private Sub CellContextMenuHandler(cell As CalendarCell, e As MouseEventArgs)
		RaiseEvent AppointmentContextMenu(cell, e)
	End Sub

	Private Sub CellDoubleClickHandler(cell As CalendarCell)
		RaiseEvent AppointmentDoubleClick(cell.IndexValue)
	End Sub

	Private Sub CellSelectHandler(cell As CalendarCell)
		' Collects the other cells that still show focus, so they can be redrawn after
		' SelectedIndex moves to the clicked appointment.
		Dim drawCells As New ArrayList
		For Each c As CalendarCell In Me.Cells.Values
			If c.HasFocus AndAlso c.IndexValue.ToString <> cell.IndexValue.ToString Then
				drawCells.Add(c)
			End If
		Next c
		SelectedIndex = cell.IndexValue
		For Each c As CalendarCell In drawCells
			c.Draw()
		Next c
		drawCells = Nothing
		Invalidate(False)
	End Sub

	Private Sub CellToolTipHandler(cell As CalendarCell)
		RaiseEvent CellToolTip(cell)
	End Sub

	Private Sub CellUpdateHandler(cell As CalendarCell)
		RaiseEvent CellUpdate(cell)
	End Sub

	Private Sub CalendarGrid_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove
		If UhrzeitToolTip OrElse m_ToolTip IsNot Nothing Then
			If Form.ActiveForm IsNot Nothing Then
				GridTimeTip()
			End If
		End If
	End Sub

	Protected Overrides Sub OnDragOver(drgevent As DragEventArgs)
		' Any drag effect the source allows is accepted. Drop handling is not defined in this
		' class.
		drgevent.Effect = drgevent.AllowedEffect
	End Sub
End Class
