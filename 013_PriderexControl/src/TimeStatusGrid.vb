' Shows a week as a grid of colored cells, one row per weekday and one column per time slot, and
' lets the user paint a value into a dragged rectangle of cells. Fill loads rows from a DataSet or
' DataTable: it sizes the columns from StartTime, EndTime and TimeScale and writes each row's
' weekday, start, end and value into the Values array. GetValues turns the array back into one row
' per run of equal cells. Reset and SetBlockedTimes build the TimeBlock list whose cells hold
' BlockedValue, and mouse painting and loaded rows both skip those cells. With Check5In2 set,
' columns follow a repeating 20, 25, 25, 25, 25 minute pattern kept in m_TimeMap instead of fixed
' TimeScale steps. TimeScale changes only through Reset, so Reset must come before Fill when
' another scale is wanted.
Imports Priderex.Common
Imports System.Data
Imports System.ComponentModel

Public Class TimeStatusGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' A blocked span for one weekday; Weekday is 1-based and matches grid row + 1, and a cell is
    ''' blocked when its time range overlaps StartTime to EndTime.
    ''' </summary>
    Protected Class TimeBlock
        Public Weekday As Integer
        Public StartTime As DateTime
        Public EndTime As DateTime
    End Class

    Private m_BlockedValue As Integer = 0
    ''' <summary>
    ''' TimeBlock entries built by Reset and SetBlockedTimes; InitializeValue and ApplyBlockedValues
    ''' compare every cell against them.
    ''' </summary>
    Private m_BlockedTimes As New ArrayList
    Private m_Check5In2 As Boolean
    Private m_DataMember As String
    Private m_DefaultValue As Integer = 0
    ''' <summary>
    ''' With m_StartTime at 7:00 this default gives 780 minutes, which at the default TimeScale of
    ''' 20 is 39 columns, matching m_Columns. Only the time of day matters here; Fill moves loaded
    ''' times onto this same date.
    ''' </summary>
    Private m_EndTime As DateTime = New DateTime(1900, 1, 1, 20, 0, 0)
    Private m_EndTimeMember As String
    Private m_Columns As Integer = 39
    Private m_ColumnWidth As Integer = 15
    Private m_DataSource As Object
    Private m_DataTable As DataTable
    Private m_HasChanges As Boolean
    Private m_LabelSize As Size = New Size(60, 20)
    ''' <summary>
    ''' Pointer X recorded after the last auto-scroll step during a drag; 0 means no step has been
    ''' recorded yet.
    ''' </summary>
    Private m_LastScrollX As Integer
    Private m_NewValue As Integer = 0
    ''' <summary>
    ''' End time fixed by the last Fill; the StartTime setter fits the new end to it, or to
    ''' m_EndTime while it still holds the default DateTime.
    ''' </summary>
    Private m_OriginalEndTime As DateTime
    Private m_RowLabels As New ArrayList
    Private m_RowHeight As Integer = 30
    Private m_Rows As Integer = 7
    ''' <summary>
    ''' Parent's scroll position, saved on losing focus and restored on getting it back.
    ''' </summary>
    Private m_SaveScrollPosition As Point = New Point(0, 0)
    ''' <summary>
    ''' Set on a left-button press while the parent auto-scrolls and is narrower than the grid;
    ''' cleared on release.
    ''' </summary>
    Private m_Scrollable As Boolean
    Private m_SelectionFrameColor As Color = Color.Navy
    Private m_SelectionFrameWidth As Integer = 3
    ''' <summary>
    ''' Pixel rectangle of the selection frame, drawn by OnPaint while m_SelectionVisible is set.
    ''' </summary>
    Private m_SelectionRect As Rectangle
    ''' <summary>
    ''' Cell column and row where the drag began, not pixels.
    ''' </summary>
    Private m_SelectionStart As Point
    Private m_SelectionVisible As Boolean
    Private m_StartTime As DateTime = New DateTime(1900, 1, 1, 7, 0, 0)
    Private m_StartTimeMember As String
    ''' <summary>
    ''' In Check5In2 mode, the start time of each column; rebuilt by CalcColumns and indexed by
    ''' column in InitializeValue, ApplyBlockedValues and ProcessValue.
    ''' </summary>
    Private m_TimeMap As New ArrayList
    Private m_TimeScale As Integer = 20
    ''' <summary>
    ''' Maps a cell value to its paint color; m_ValueNames maps a value to its display name.
    ''' </summary>
    Private m_ValueColors As New Hashtable
    Private m_ValueMember As String
    Private m_ValueNames As New Hashtable
    ''' <summary>
    ''' Indexed (row, column). VB array bounds are upper bounds, so this first array is 8 by 40, one
    ''' more than Rows and Columns in each dimension; because the lengths differ, ResetValues
    ''' reallocates it on its first run.
    ''' </summary>
    Private m_Values(m_Rows, m_Columns) As Integer
    Private m_WeekDayMember As String

    ''' <summary>
    ''' Double-buffered user painting draws each frame off screen, and ResizeRedraw repaints the
    ''' whole grid on resize. The seven labels name rows 0 to 6, which hold weekday values 1 to 7.
    ''' </summary>
    Public Sub New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        Me.RowLabels.Add("Montag")
        Me.RowLabels.Add("Dienstag")
        Me.RowLabels.Add("Mittwoch")
        Me.RowLabels.Add("Donnerstag")
        Me.RowLabels.Add("Freitag")
        Me.RowLabels.Add("Samstag")
        Me.RowLabels.Add("Sonntag")
    End Sub 'New

    ''' <summary>
    ''' The DataSource setter only calls Fill for a non-Nothing value, so clearing it here just
    ''' drops the reference.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose (ByVal disposing as Boolean)
        If disposing Then
            Me.DataSource = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Public Definitions "

#Region " Properties "

    ''' <summary>
    ''' Cell value that marks blocked time. Mouse drawing and ProcessValue leave cells holding it
    ''' unchanged, and loaded spans carrying it are written as 204.
    ''' </summary>
    <DefaultValue(GetType(Integer), "0")> _
    Public Property BlockedValue() As Integer
        Get
            Return m_BlockedValue
        End Get
        Set(ByVal Value As Integer)
            m_BlockedValue = Value
        End Set
    End Property 'BlockedValue

    ''' <summary>
    ''' Switches the column layout from fixed TimeScale steps to the 20/25-minute map; it takes
    ''' effect on the next Fill or Reset, which build the columns, and painting and GetValues read
    ''' it directly.
    ''' </summary>
    Public Property Check5In2() As Boolean
        Get
            Return m_Check5In2
        End Get
        Set(ByVal Value As Boolean)
            m_Check5In2 = Value
        End Set
    End Property 'Check5In2

    ''' <summary>
    ''' A changed count reallocates and reinitializes Values and resizes the control; assigning the
    ''' same count does nothing, which ForceReset works around by storing -1.
    ''' </summary>
    <DefaultValue(GetType(Integer), "39")> _
        Public Property Columns() As Integer
        Get
            Return m_Columns
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_Columns Then
                m_Columns = Value
                ResetValues()
                RecalcWidth()
            End If
        End Set
    End Property 'Columns

    ''' <summary>
    ''' Width of one cell in pixels; changing it resizes the control through RecalcWidth.
    ''' </summary>
    <DefaultValue(GetType(Integer), "15")> _
    Public Property ColumnWidth() As Integer
        Get
            Return m_ColumnWidth
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_ColumnWidth Then
                m_ColumnWidth = Value
                RecalcWidth()
            End If
        End Set
    End Property 'ColumnWidth

    ''' <summary>
    ''' Table name looked up in a DataSet source by Fill and SetBlockedTimes, and given to the table
    ''' GetValues returns; when empty, the first table is used.
    ''' </summary>
    <DefaultValue(CType(Nothing, String))> _
    Public Property DataMember() As String
        Get
            Return m_DataMember
        End Get
        Set(ByVal Value As String)
            m_DataMember = Value
        End Set
    End Property 'DataMember

    ''' <summary>
    ''' Value given to every unblocked cell when InitializeValue resets the grid.
    ''' </summary>
    <DefaultValue(GetType(Integer), "0")> _
    Public Property DefaultValue() As Integer
        Get
            Return m_DefaultValue
        End Get
        Set(ByVal Value As Integer)
            m_DefaultValue = Value
        End Set
    End Property 'DefaultValue

    ''' <summary>
    ''' Column names for the four fields a row carries; when a name is empty, Fill, SetBlockedTimes
    ''' and GetValues use positions 0 to 3 in the order weekday, start, end, value.
    ''' </summary>
    <DefaultValue(CType(Nothing, String))> _
    Public Property EndTimeMember() As String
        Get
            Return m_EndTimeMember
        End Get
        Set(ByVal Value As String)
            m_EndTimeMember = Value
        End Set
    End Property 'EndTimeMember

    ''' <summary>
    ''' Assigning a DataSet or DataTable loads it at once through Fill; other types are stored, but
    ''' Fill ignores them.
    ''' </summary>
    <Browsable(False), _
     DefaultValue(GetType(Object), "")> _
   Public Property DataSource() As Object
        Get
            Return m_DataSource
        End Get
        Set(ByVal Value As Object)
            m_DataSource = Value
            If Not m_DataSource Is Nothing Then
                Fill()
            End If
        End Set
    End Property 'DataSource

    ''' <summary>
    ''' Height of the time header row; changing it neither resizes nor repaints on its own.
    ''' </summary>
    <DefaultValue(GetType(Integer), "20")> _
    Public Property LabelHeight() As Integer
        Get
            Return m_LabelSize.Height
        End Get
        Set(ByVal Value As Integer)
            m_LabelSize.Height = Value
        End Set
    End Property 'LabelHeight

    ''' <summary>
    ''' Width of the row-label column; cells start at this x offset, so the control width is
    ''' recalculated.
    ''' </summary>
    <DefaultValue(GetType(Integer), "60")> _
    Public Property LabelWidth() As Integer
        Get
            Return m_LabelSize.Width
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_LabelSize.Width Then
                m_LabelSize.Width = Value
                RecalcWidth()
            End If
        End Set
    End Property 'LabelWidth

    ''' <summary>
    ''' Value written into the selected cells when a mouse drag is released.
    ''' </summary>
    <Browsable(False), _
     DefaultValue(GetType(Integer), "0")> _
    Public Property NewValue() As Integer
        Get
            Return m_NewValue
        End Get
        Set(ByVal Value As Integer)
            m_NewValue = Value
        End Set
    End Property 'NewValue

    ''' <summary>
    ''' No resize or repaint follows; the next paint and mouse hit test use the new height.
    ''' </summary>
    <DefaultValue(GetType(Integer), "30")> _
    Public Property RowHeight() As Integer
        Get
            Return m_RowHeight
        End Get
        Set(ByVal Value As Integer)
            m_RowHeight = Value
        End Set
    End Property 'RowHeight

    ''' <summary>
    ''' Labels drawn in the left column, one per row in order; rows beyond the list get no text.
    ''' </summary>
    Public ReadOnly Property RowLabels() As ArrayList
        Get
            Return m_RowLabels
        End Get
    End Property 'RowLabels

    ''' <summary>
    ''' A changed count reallocates Values but does not change the control's height.
    ''' </summary>
    <DefaultValue(GetType(Integer), "7")> _
    Public Property Rows() As Integer
        Get
            Return m_Rows
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_Rows Then
                m_Rows = Value
                ResetValues()
            End If
        End Set
    End Property 'Rows

    Protected ReadOnly Property Scrollable() As Boolean
        Get
            Return m_Scrollable
        End Get
    End Property 'Scrollable

    <DefaultValue(GetType(Color), "Navy")> _
    Public Property SelectionFrameColor() As Color
        Get
            Return m_SelectionFrameColor
        End Get
        Set(ByVal Value As Color)
            m_SelectionFrameColor = Value
        End Set
    End Property 'SelectionFrameColor

    <DefaultValue(GetType(Integer), "3")> _
    Public Property SelectionFrameWidth() As Integer
        Get
            Return m_SelectionFrameWidth
        End Get
        Set(ByVal Value As Integer)
            m_SelectionFrameWidth = Value
        End Set
    End Property 'SelectionFrameWidth

    ''' <summary>
    ''' A new start is rounded down to 5 minutes. The end is then stepped forward from it in
    ''' TimeScale steps as far as the earlier end allows, and the grid is reloaded. Example: 7:13
    ''' becomes 7:10; with end 20:00 and scale 20 the end becomes 7:10 + 38 × 20 = 19:50.
    ''' </summary>
    <Browsable(False)> _
   Public Property StartTime() As DateTime
        Get
            Return m_StartTime
        End Get
        Set(ByVal Value As DateTime)
            If Value <> m_StartTime Then
                m_StartTime = Value
                ' Auf ein 5-Minuten-Intervall runden!
                Dim minutes As Integer = CType(m_StartTime.TimeOfDay.TotalMinutes, Integer)
                If (minutes Mod 5) > 0 Then
                    minutes -= minutes Mod 5
                    m_StartTime = m_StartTime.Date.AddMinutes(minutes)
                End If

                ' A DateTime compared with Nothing is compared with its default value, so before
                ' the first Fill the target is the current m_EndTime.
                Dim endTime As DateTime = m_OriginalEndTime
                If endTime = Nothing Then
                    endTime = m_EndTime
                End If
                m_EndTime = m_StartTime
                ' Only whole TimeScale steps are added, so the end never passes the target.
                Do While m_EndTime.AddMinutes(TimeScale) <= endTime
                    m_EndTime = m_EndTime.AddMinutes(TimeScale)
                Loop
                ' Reloads with the new columns; Fill returns at once when no DataSource is set.
                Fill()
            End If
        End Set
    End Property 'StartTime

    <DefaultValue(CType(Nothing, String))> _
    Public Property StartTimeMember() As String
        Get
            Return m_StartTimeMember
        End Get
        Set(ByVal Value As String)
            m_StartTimeMember = Value
        End Set
    End Property 'StartTimeMember

    ''' <summary>
    ''' Minutes per column outside Check5In2 mode; only Reset changes it.
    ''' </summary>
    <Browsable(False)> _
    ReadOnly Property TimeScale() As Integer
        Get
            Return m_TimeScale
        End Get
    End Property 'TimeScale

    <DefaultValue(CType(Nothing, String))> _
      Public Property ValueMember() As String
        Get
            Return m_ValueMember
        End Get
        Set(ByVal Value As String)
            m_ValueMember = Value
        End Set
    End Property 'ValueMember

    ''' <summary>
    ''' Exposes the live array, indexed (row, column); changes made through it show on the next
    ''' paint and do not set HasChanges. An assigned array must be at least Rows by Columns, since
    ''' every loop runs to those bounds.
    ''' </summary>
    <Browsable(False)> _
    Public Property Values() As Integer(,)
        Get
            Return m_Values
        End Get
        Set(ByVal Value As Integer(,))
            m_Values = Value
        End Set
    End Property 'Values

    <DefaultValue(CType(Nothing, String))> _
    Public Property WeekDayMember() As String
        Get
            Return m_WeekDayMember
        End Get
        Set(ByVal Value As String)
            m_WeekDayMember = Value
        End Set
    End Property 'WeekDayMember

#End Region

#Region " Methods "

    ''' <summary>
    ''' Clears the change flag that mouse edits, ForceUpdate and ProcessValue's substitution set;
    ''' Fill clears it too.
    ''' </summary>
    Public Sub AcceptChanges()
        m_HasChanges = False
    End Sub 'AcceptChanges

    ''' <summary>
    ''' Hashtable.Add throws when the value already has a color or name; SetValue replaces instead.
    ''' An empty or Nothing name is not stored, because VB compares Nothing equal to an empty
    ''' string.
    ''' </summary>
    Public Sub AddValue(ByVal value As Integer, ByVal color As Color, Optional ByVal name As String = Nothing)
        m_ValueColors.Add(value, color)
        If name > "" Then
            m_ValueNames.Add(value, name)
        End If
    End Sub 'AddValue

    ''' <summary>
    ''' Marks one cell as blocked if any TimeBlock of its weekday overlaps it and leaves other cells
    ''' as they are, unlike InitializeValue, which also sets DefaultValue. Overlap is half-open: a
    ''' block from 8:10 to 8:30 touches cells 8:00–8:20 and 8:20–8:40, but a block ending at 8:00
    ''' does not touch 8:00–8:20.
    ''' </summary>
    Private Sub ApplyBlockedValues(ByVal y As Integer, ByVal x As Integer)
        Dim cellStart As DateTime
        Dim endTime As DateTime
        ' In Check5In2 mode a cell runs from its own map entry to the next one, and the last cell
        ' runs to m_EndTime.
        If Check5In2 Then
            cellStart = CType(m_TimeMap.Item(x), DateTime)
            If x < Columns - 1 Then
                endTime = CType(m_TimeMap.Item(x + 1), DateTime)
            Else
                endTime = m_EndTime
            End If
        Else
            cellStart = StartTime.AddMinutes(x * TimeScale)
            endTime = cellStart.AddMinutes(TimeScale)
        End If
        For Each block As TimeBlock In m_BlockedTimes
            If block.Weekday = (y + 1) AndAlso block.StartTime < endTime AndAlso block.EndTime > cellStart Then
                Values(y, x) = BlockedValue
                Exit For
            End If
        Next
    End Sub 'ApplyBlockedValues

    ''' <summary>
    ''' Returns the column count for a time range and, in Check5In2 mode, rebuilds m_TimeMap with
    ''' each column's start. Steps repeat 20, 25, 25, 25, 25 minutes, so five columns span two
    ''' hours: 7:00 to 9:00 gives starts 7:00, 7:20, 7:45, 8:10, 8:35. Otherwise whole minutes are
    ''' divided by the scale and any remainder is dropped, so 7:00 to 20:00 at 20 gives 39. Unset
    ''' times fall through to the division, and a scale of 0 gives 0.
    ''' </summary>
    Private Function CalcColumns(ByVal fromTime As DateTime, ByVal endtime As DateTime) As Integer
        If Check5In2 AndAlso fromTime > Nothing AndAlso endtime > Nothing Then
            ' Berechnung basiert auf der 5-in-2-Zeiteinteilung
            m_TimeMap = New ArrayList
            Dim halfHours As Integer = 0
            Dim time As DateTime = fromTime
            Do While time < endtime
                m_TimeMap.Add(time)
                halfHours += 1
                ' halfHours counts the entries added so far, so the first step of each group of
                ' five is 20 minutes and the other four are 25.
                If halfHours Mod 5 = 1 Then
                    time = time.AddMinutes(20)
                Else
                    time = time.AddMinutes(25)
                End If
            Loop
            Return m_TimeMap.Count
        ElseIf m_TimeScale > 0 Then
            Return CType(endtime.Subtract(fromTime).TotalMinutes, Integer) \ m_TimeScale
        End If
        Return 0
    End Function 'CalcColumns

    ''' <summary>
    ''' Picks the table, recomputes the columns and the end time, then writes each row's span into
    ''' Values. Cells keep their old contents unless the Columns setter ran ResetValues, which
    ''' happens only when the count changed or ForceReset was called.
    ''' </summary>
    Public Sub Fill()
        Dim rowStart As DateTime
        Dim endTime As DateTime
        Dim value As Integer
        Dim weekDay As Integer
        m_HasChanges = False
        m_DataTable = Nothing
        If Not DataSource Is Nothing Then
            If TypeOf (DataSource) Is DataSet Then
                Dim dataSet As DataSet = CType(DataSource, DataSet)
                If DataMember > "" Then
                    m_DataTable = dataSet.Tables(DataMember)
                Else
                    m_DataTable = dataSet.Tables(0)
                End If
            ElseIf TypeOf (DataSource) Is DataTable Then
                m_DataTable = CType(DataSource, DataTable)
            Else
                ' Other source types leave the grid untouched.
                Exit Sub
            End If
            ' CalcColumns must run before the Columns setter, because ResetValues reads the
            ' freshly built m_TimeMap through InitializeValue.
            Columns = CalcColumns(m_StartTime, m_EndTime)
            ' The end snaps to the last full column. In Check5In2 mode it is the last start plus
            ' that column's length, which is 20 when Count mod 5 is 1; for example, last start
            ' 8:35 with Count 5 gives 9:00. Otherwise it is start plus Columns × scale, so 7:00 to
            ' 20:10 at 20 minutes ends at 20:00.
            If Check5In2 Then
                m_EndTime = CType(m_TimeMap.Item(m_TimeMap.Count - 1), DateTime)
                If m_TimeMap.Count Mod 5 = 1 Then
                    m_EndTime = m_EndTime.AddMinutes(20)
                Else
                    m_EndTime = m_EndTime.AddMinutes(25)
                End If
            Else
                m_EndTime = m_StartTime.AddMinutes(Columns * TimeScale)
            End If
            ' Kept for the StartTime setter, which fits later end times to it.
            m_OriginalEndTime = m_EndTime
            For Each row As DataRow In m_DataTable.Rows
                If WeekDayMember > "" Then
                    weekDay = CType(row(WeekDayMember), Integer)
                Else
                    weekDay = CType(row(0), Integer)
                End If
                If StartTimeMember > "" Then
                    rowStart = CType(row(StartTimeMember), DateTime)
                Else
                    rowStart = CType(row(1), DateTime)
                End If
                ' Only the time of day of each stored time is kept, moved onto the grid's date, so
                ' stored dates do not affect the comparisons in ProcessValue.
                rowStart = m_StartTime.Date.Add(rowStart.TimeOfDay)
                If EndTimeMember > "" Then
                    endTime = CType(row(EndTimeMember), DateTime)
                Else
                    endTime = CType(row(2), DateTime)
                End If
                endTime = m_StartTime.Date.Add(endTime.TimeOfDay)
                If ValueMember > "" Then
                    value = CType(row(ValueMember), Integer)
                Else
                    value = CType(row(3), Integer)
                End If
                ' Spans shorter than one TimeScale step are skipped; this test uses TimeScale even
                ' in Check5In2 mode.
                If CType(endTime.Subtract(rowStart).TotalMinutes, Integer) >= TimeScale Then
                    ProcessValue(weekDay, rowStart, endTime, value)
                End If
            Next
            ' Refresh repaints at once instead of waiting for the next paint message.
            Me.Refresh()
        End If
    End Sub 'Fill

    ''' <summary>
    ''' Marks the grid as changed without editing it, so HasChanges reports true until the next Fill
    ''' or AcceptChanges.
    ''' </summary>
    Public Sub ForceUpdate()
        m_HasChanges = True
    End Sub 'ForceUpdate

    ''' <summary>
    ''' Values with no registered color paint as Transparent, so the control's background shows
    ''' through.
    ''' </summary>
    Public Function GetValueColor(ByVal value As Integer) As Color
        If m_ValueColors.ContainsKey(value) Then
            Return CType(m_ValueColors.Item(value), Color)
        Else
            Return Color.Transparent
        End If
    End Function 'GetValueColor

    ''' <summary>
    ''' Sums the minutes of all cells holding the value. In Check5In2 mode the column at each
    ''' multiple of 5 counts 20 and the rest count 25, matching CalcColumns, so a value in columns 0
    ''' and 1 gives 45. Otherwise each cell counts TimeScale, so six cells at 20 give 120.
    ''' </summary>
    Public Function GetValueMinutes(ByVal value As Integer) As Integer
        Dim minutes As Integer = 0
        For row As Integer = 0 To Rows - 1
            For col As Integer = 0 To Columns - 1
                If Values(row, col) = value Then
                    If Check5In2 Then
                        minutes += 20
                        If col Mod 5 <> 0 Then
                            minutes += 5
                        End If
                    Else
                        minutes += TimeScale
                    End If
                End If
            Next
        Next
        Return minutes
    End Function 'GetValueMinutes

    ''' <summary>
    ''' Returns Nothing for values registered without a name.
    ''' </summary>
    Public Function GetValueName(ByVal value As Integer) As String
        If m_ValueNames.ContainsKey(value) Then
            Return CType(m_ValueNames.Item(value), String)
        Else
            Return Nothing
        End If
    End Function 'GetValueName

    ''' <summary>
    ''' Converts each grid row into one DataRow per run of equal neighbouring cells, with weekday
    ''' (row + 1), run start, run end and value. For example, at 7:00 with scale 20 and row values
    ''' 0, 0, 5 it writes 7:00–7:40 with 0 and 7:40–8:00 with 5. Blocked and default cells are
    ''' returned as runs too.
    ''' </summary>
    Public Function GetValues() As DataTable
        Dim table As DataTable
        If Not m_DataTable Is Nothing Then
            ' Clone copies the loaded table's schema without its rows, so the result keeps the
            ' source column names and types. The loaded rows' key (PLA_ID) is not one of the new
            ' segments' values: it is dropped, and its columns may stay empty.
            table = m_DataTable.Clone
            Dim keys As DataColumn() = table.PrimaryKey
            table.PrimaryKey = Nothing
            For Each key As DataColumn In keys : key.AllowDBNull = True : Next
        Else
            ' Without loaded data, a new table gets the member names, or fallback names, in the
            ' order weekday, start, end, value, matching the positional writes below.
            table = New DataTable
            If WeekDayMember > "" Then
                table.Columns.Add(WeekDayMember, GetType(System.Int32))
            Else
                table.Columns.Add("weekday", GetType(System.Int32))
            End If
            If StartTimeMember > "" Then
                table.Columns.Add(StartTimeMember, GetType(System.DateTime))
            Else
                table.Columns.Add("starttime", GetType(System.DateTime))
            End If
            If EndTimeMember > "" Then
                table.Columns.Add(EndTimeMember, GetType(System.DateTime))
            Else
                table.Columns.Add("endtime", GetType(System.DateTime))
            End If
            If ValueMember > "" Then
                table.Columns.Add(ValueMember, GetType(System.Int32))
            Else
                table.Columns.Add("value", GetType(System.Int32))
            End If
        End If
        If DataMember > "" Then
            table.TableName = DataMember
        End If

        ' lastValue starts at -1, so a first cell with any other value opens a run; a row that
        ' starts with -1 opens none, and its leading -1 cells are not written.
        For row As Integer = 0 To Rows - 1
            Dim col As Integer = 0
            Dim segmentStart As DateTime = DateTime.MinValue
            Dim lastValue As Integer = -1
            Dim time As DateTime = StartTime
            For column As Integer = 0 To Columns - 1
                Dim value As Integer = Values(row, column)
                If value <> lastValue Then
                    ' A change of value closes the previous run at the current column's start
                    ' time.
                    If segmentStart > DateTime.MinValue Then
                        Dim newRow As DataRow = table.NewRow
                        If WeekDayMember > "" Then
                            newRow.Item(WeekDayMember) = row + 1
                        Else
                            newRow.Item(0) = row + 1
                        End If
                        If StartTimeMember > "" Then
                            newRow.Item(StartTimeMember) = segmentStart
                        Else
                            newRow.Item(1) = segmentStart
                        End If
                        If EndTimeMember > "" Then
                            newRow.Item(EndTimeMember) = time
                        Else
                            newRow.Item(2) = time
                        End If
                        If ValueMember > "" Then
                            newRow.Item(ValueMember) = lastValue
                        Else
                            newRow.Item(3) = lastValue
                        End If
                        table.Rows.Add(newRow)
                    End If
                    segmentStart = time
                    lastValue = value
                End If
                ' time advances by the column's length, using the same 20/25 pattern as
                ' CalcColumns, so after the loop it holds the end of the last column.
                If Check5In2 Then
                    col += 1
                    If col Mod 5 = 1 Then
                        time = time.AddMinutes(20)
                    Else
                        time = time.AddMinutes(25)
                    End If
                Else
                    time = time.AddMinutes(TimeScale)
                End If
            Next column
            ' The row's final run is written after the loop and ends at the grid's end time.
            If segmentStart > DateTime.MinValue Then
                Dim newRow As DataRow = table.NewRow
                If WeekDayMember > "" Then
                    newRow.Item(WeekDayMember) = row + 1
                Else
                    newRow.Item(0) = row + 1
                End If
                If StartTimeMember > "" Then
                    newRow.Item(StartTimeMember) = segmentStart
                Else
                    newRow.Item(1) = segmentStart
                End If
                If EndTimeMember > "" Then
                    newRow.Item(EndTimeMember) = time
                Else
                    newRow.Item(2) = time
                End If
                If ValueMember > "" Then
                    newRow.Item(ValueMember) = lastValue
                Else
                    newRow.Item(3) = lastValue
                End If
                table.Rows.Add(newRow)
            End If
        Next
        Return table
    End Function 'GetValues

    ''' <summary>
    ''' Stores a count that the next Columns assignment from Fill or Reset will differ from, so
    ''' Values is rebuilt even when the computed count is unchanged.
    ''' </summary>
    Public Sub ForceReset()
        m_Columns = -1
    End Sub 'ForceReset

    Public Function HasChanges() As Boolean
        Return m_HasChanges
    End Function 'HasChanges

    ''' <summary>
    ''' Sets one cell to BlockedValue if a TimeBlock of its weekday overlaps it, otherwise to
    ''' DefaultValue; ResetValues calls it for every cell.
    ''' </summary>
    Private Sub InitializeValue(ByVal y As Integer, ByVal x As Integer)
        Dim cellStart As DateTime
        Dim endTime As DateTime
        If Check5In2 Then
            cellStart = CType(m_TimeMap.Item(x), DateTime)
            If x < Columns - 1 Then
                endTime = CType(m_TimeMap.Item(x + 1), DateTime)
            Else
                endTime = m_EndTime
            End If
        Else
            cellStart = StartTime.AddMinutes(x * TimeScale)
            endTime = cellStart.AddMinutes(TimeScale)
        End If
        For Each block As TimeBlock In m_BlockedTimes
            If block.Weekday = (y + 1) AndAlso block.StartTime < endTime AndAlso block.EndTime > cellStart Then
                Values(y, x) = BlockedValue
                Exit Sub
            End If
        Next
        Values(y, x) = DefaultValue
    End Sub 'InitializeValue

    ''' <summary>
    ''' Draws the header row, the label column and every cell that fits inside the control, then
    ''' draws the selection frame on top. Cell (r, c) sits at x = LabelWidth + c × ColumnWidth and y
    ''' = LabelHeight + r × RowHeight, so with the defaults cell (0, 2) starts at (90, 20). Loop row
    ''' 0 is the header and columns count from 1 here, so data cells use both indexes minus one.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaint(ByVal pea As PaintEventArgs)
        Dim greyBrush As New SolidBrush(Me.ForeColor)
        Dim gra As Graphics = pea.Graphics
        Dim pen As New Pen(Me.ForeColor)
        For rowIndex As Integer = 0 To Rows
            If rowIndex > 0 Then
                ' Zeilenkopf
                If RowLabels.Count > rowIndex - 1 Then
                    gra.DrawString(CType(RowLabels.Item(rowIndex - 1), String), Me.Font, greyBrush, 0, LabelHeight + (rowIndex - 1) * RowHeight)
                End If
                gra.DrawRectangle(pen, 0, LabelHeight + (rowIndex - 1) * m_RowHeight, LabelWidth, m_RowHeight)
            Else
                ' Raster oben
                gra.DrawRectangle(pen, 0, 0, LabelWidth, LabelHeight)
            End If
            For colIndex As Integer = 1 To m_Columns
                ' Columns and rows that reach past the control's width or height are not drawn.
                If colIndex * m_ColumnWidth < Me.Width AndAlso rowIndex * m_RowHeight < Me.Height Then
                    If rowIndex = 0 Then
                        ' Spaltenkopf
                        If (Not Check5In2 AndAlso ((TimeScale > 30 AndAlso colIndex Mod 2 = 1) OrElse (TimeScale <= 30 AndAlso colIndex Mod (60 \ TimeScale) = 1))) OrElse (Check5In2 AndAlso colIndex Mod 5 = 1) Then
                            ' Nur zur vollen Stunde die Uhrzeit ausgeben
                            Dim minutes As Integer
                            ' In Check5In2 mode each group of five columns spans two hours, so
                            ' 1-based column 6 is labelled start + 120 minutes.
                            If Check5In2 Then
                                minutes = (colIndex \ 5) * 120
                                If colIndex Mod 5 > 1 Then
                                    minutes += ((colIndex Mod 5) - 1) * 25
                                End If
                                gra.DrawString(StartTime.AddMinutes(minutes).ToShortTimeString, Me.Font, greyBrush, LabelWidth + (colIndex - 1) * ColumnWidth, 0)
                            Else
                                ' With scale 20 the label test holds every 60 \ 20 = 3 columns, so
                                ' columns 1, 4 and 7 show start + 0, 60 and 120 minutes; scales
                                ' above 30 label every other column.
                                gra.DrawString(StartTime.AddMinutes((colIndex - 1) * TimeScale).ToShortTimeString, Me.Font, greyBrush, LabelWidth + (colIndex - 1) * ColumnWidth, 0)
                            End If
                            ' A labelled column gets a tick from half the header height down;
                            ' other columns get a shorter tick from three quarters down.
                            gra.DrawLine(pen, LabelWidth + (colIndex - 1) * ColumnWidth, LabelHeight \ 2, LabelWidth + (colIndex - 1) * ColumnWidth, LabelHeight)
                        Else
                            gra.DrawLine(pen, LabelWidth + (colIndex - 1) * ColumnWidth, LabelHeight * 3 \ 4, LabelWidth + (colIndex - 1) * ColumnWidth, LabelHeight)
                        End If
                    Else
                        ' Wert
                        Dim brush As New SolidBrush(GetValueColor(Values(rowIndex - 1, colIndex - 1)))
                        ' Each cell is filled with its value's registered color before the grid
                        ' line is drawn over it.
                        gra.FillRectangle(brush, LabelWidth + (colIndex - 1) * ColumnWidth, LabelHeight + (rowIndex - 1) * RowHeight, ColumnWidth, RowHeight)
                        brush.Dispose()
                        gra.DrawRectangle(pen, LabelWidth + (colIndex - 1) * ColumnWidth, LabelHeight + (rowIndex - 1) * m_RowHeight, ColumnWidth, RowHeight)
                    End If
                End If
            Next
        Next
        ' Outline around the whole header strip.
        gra.DrawRectangle(pen, LabelWidth, 0, Columns * ColumnWidth, LabelHeight)
        ' The frame is drawn last so it lies over the cells; it reuses the grid pen, which is
        ' disposed afterwards.
        If m_SelectionVisible Then
            pen.Color = SelectionFrameColor
            pen.Width = SelectionFrameWidth
            gra.DrawRectangle(pen, m_SelectionRect)
        End If
        pen.Dispose()
        greyBrush.Dispose()
    End Sub 'OnPaint

    ''' <summary>
    ''' Turns a mouse position into a cell and spans the rectangle between that cell and
    ''' m_SelectionStart. On a move it only sets the selection frame. On release it writes NewValue
    ''' into every non-blocked cell of the rectangle and raises ValuesChanged if any cell changed.
    ''' With the defaults, X = 100 gives column (100 − 60) \ 15 = 2; rectangles reaching outside the
    ''' grid are ignored.
    ''' </summary>
    Private Sub ProcessDraw(ByVal mea As MouseEventArgs, ByVal setValue As Boolean)
        If mea.Button = Windows.Forms.MouseButtons.Left Then
            Dim x1 As Integer = (mea.X - LabelWidth) \ ColumnWidth
            Dim x2 As Integer = x1
            If m_SelectionStart.X < x1 Then
                x1 = m_SelectionStart.X
            End If
            If m_SelectionStart.X > x2 Then
                x2 = m_SelectionStart.X
            End If
            Dim y1 As Integer = (mea.Y - LabelHeight) \ RowHeight
            Dim y2 As Integer = y1
            If m_SelectionStart.Y < y1 Then
                y1 = m_SelectionStart.Y
            End If
            If m_SelectionStart.Y > y2 Then
                y2 = m_SelectionStart.Y
            End If
            ' Hidden first, so a rejected rectangle or a release leaves no frame.
            m_SelectionVisible = False
            Dim changed As Boolean = False
            If x1 >= 0 AndAlso y1 >= 0 AndAlso x2 < m_Columns AndAlso y2 < Rows Then
                If setValue Then
                    For x As Integer = x1 To x2
                        For y As Integer = y1 To y2
                            If Values(y, x) <> BlockedValue Then
                                Values(y, x) = NewValue
                                changed = True
                            End If
                        Next
                    Next
                Else
                    m_SelectionRect = New Rectangle(LabelWidth + x1 * ColumnWidth, LabelHeight + y1 * RowHeight, (x2 - x1 + 1) * ColumnWidth, (y2 - y1 + 1) * RowHeight)
                    m_SelectionVisible = True
                End If
            End If
            If changed Then
                m_HasChanges = True
                RaiseEvent ValuesChanged()
            End If
            ' Repaints in every left-button case to show the frame or the new values.
            Me.Invalidate()
        End If
    End Sub 'ProcessDraw

    ''' <summary>
    ''' Writes one loaded span into its weekday row; cells already holding BlockedValue are never
    ''' overwritten. In Check5In2 mode only cells lying wholly inside the span are set. Otherwise
    ''' the first column is (start − StartTime) minutes \ TimeScale, and whole steps are walked from
    ''' the span's own start: at 7:00 with scale 20, a span 8:10–9:00 writes columns 3 and 4 and
    ''' stops with 10 minutes left.
    ''' </summary>
    Private Sub ProcessValue(ByVal weekDay As Integer, ByVal valueStart As DateTime, ByVal endTime As DateTime, ByVal value As Integer)
        Dim row As Integer = weekDay - 1
        If Check5In2 Then
            For i As Integer = 0 To m_TimeMap.Count - 1
                Dim beginTime As DateTime = CType(m_TimeMap.Item(i), DateTime)
                Dim finishTime As DateTime = beginTime.AddMinutes(20)
                If i Mod 5 <> 0 Then
                    finishTime = finishTime.AddMinutes(5)
                End If
                If beginTime >= valueStart AndAlso finishTime <= endTime AndAlso Values(row, i) <> BlockedValue Then
                    ' An incoming BlockedValue is stored as 204 and flagged as a change. After
                    ' that, value no longer equals BlockedValue unless BlockedValue is itself 204,
                    ' so the rest of the span follows without another event.
                    If value = BlockedValue Then
                        value = 204
                        m_HasChanges = True
                        RaiseEvent ValuesChanged()
                    End If
                    Values(row, i) = value
                End If
            Next
        Else
            Dim column As Integer = CType(valueStart.Subtract(StartTime).TotalMinutes, Integer) \ TimeScale
            Do While CType(endTime.Subtract(valueStart).TotalMinutes, Integer) >= TimeScale
                ' Steps before StartTime or reaching past m_EndTime write nothing but still
                ' advance the column.
                If valueStart >= StartTime AndAlso valueStart.AddMinutes(TimeScale) <= m_EndTime AndAlso Values(row, column) <> BlockedValue Then
                    If value = BlockedValue Then
                        value = 204
                        m_HasChanges = True
                        RaiseEvent ValuesChanged()
                    End If
                    Values(row, column) = value
                End If
                valueStart = valueStart.AddMinutes(TimeScale)
                column += 1
            Loop
        End If
    End Sub 'ProcessValue

    ''' <summary>
    ''' Swaps every cell holding value for newValue, including blocked cells when value is
    ''' BlockedValue; no repaint, change flag or event follows.
    ''' </summary>
    Public Sub ReplaceValues(ByVal value As Integer, ByVal newValue As Integer)
        For row As Integer = 0 To Rows - 1
            For col As Integer = 0 To Columns - 1
                If Me.Values(row, col) = value Then
                    Me.Values(row, col) = newValue
                End If
            Next
        Next
    End Sub 'ReplaceValues

    ''' <summary>
    ''' Sets every cell not holding value to newValue, which also rewrites blocked cells unless
    ''' value is BlockedValue; no repaint or change flag follows.
    ''' </summary>
    Public Sub ReplaceNotValues(ByVal value As Integer, ByVal newValue As Integer)
        For row As Integer = 0 To Rows - 1
            For col As Integer = 0 To Columns - 1
                If Me.Values(row, col) <> value Then
                    Me.Values(row, col) = newValue
                End If
            Next
        Next
    End Sub 'ReplaceNotValues

    ''' <summary>
    ''' Sets the time frame and scale, rebuilds the blocked list with the time outside start to end
    ''' for all seven weekdays, and recomputes the columns. The start is taken as given, without the
    ''' StartTime setter's rounding or reload. Values are rebuilt only if the column count changes,
    ''' so calling ForceReset first makes the new blocks show in the cells.
    ''' </summary>
    Public Sub Reset(ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal timeScale As Integer)
        m_TimeScale = timeScale
        m_StartTime = startTime
        m_EndTime = endTime
        m_BlockedTimes.Clear()
        For weekday As Integer = 0 To 6
            If m_StartTime.TimeOfDay.TotalMinutes > 0 Then
                Dim block As New TimeBlock
                block.Weekday = weekday + 1
                ' The before-start block begins at midnight of 1900-01-01, the date the grid's
                ' default times use.
                block.StartTime = New DateTime(1900, 1, 1, 0, 0, 0)
                block.EndTime = m_StartTime
                m_BlockedTimes.Add(block)
            End If
            ' The after-end block runs to the following midnight.
            If m_EndTime.TimeOfDay.TotalMinutes < 24 * 60 Then
                Dim block As New TimeBlock
                block.Weekday = weekday + 1
                block.StartTime = m_EndTime
                block.EndTime = m_EndTime.Date.AddDays(1)
                m_BlockedTimes.Add(block)
            End If
        Next
        Columns = CalcColumns(m_StartTime, m_EndTime)
    End Sub 'Reset

    ''' <summary>
    ''' Reallocates only when the size does not match, then recomputes every cell from the blocked
    ''' list; in Check5In2 mode m_TimeMap must already hold at least Columns entries.
    ''' </summary>
    Public Sub ResetValues()
        If m_Values.GetLength(0) <> Rows OrElse m_Values.GetLength(1) <> Columns Then
            ReDim m_Values(Rows - 1, Columns - 1)
        End If
        For row As Integer = 0 To Rows - 1
            For col As Integer = 0 To Columns - 1
                InitializeValue(row, col)
            Next
        Next
    End Sub 'ResetValues

    ''' <summary>
    ''' The extra pixel keeps the right border, drawn at LabelWidth + Columns × ColumnWidth, inside
    ''' the control; with the defaults the width is 60 + 39 × 15 + 1 = 646.
    ''' </summary>
    Private Sub RecalcWidth()
        Dim newWidth As Integer = LabelWidth + Columns * ColumnWidth + 1
        If Not newWidth = Me.Width Then
            Me.Width = newWidth
        End If
    End Sub 'RecalcWidth

    ''' <summary>
    ''' Adds the rows whose value equals BlockedValue to the blocked list, keeps the existing
    ''' blocks, and marks the overlapping cells while other cells keep their values. Row times are
    ''' compared with their stored date, unlike Fill, which moves them onto the grid's date.
    ''' </summary>
    Public Sub SetBlockedTimes(ByVal dataSource As Object)
        If Not dataSource Is Nothing Then
            Dim table As DataTable
            If TypeOf (dataSource) Is DataSet Then
                Dim dataSet As DataSet = CType(dataSource, DataSet)
                If DataMember > "" Then
                    table = dataSet.Tables(DataMember)
                Else
                    table = dataSet.Tables(0)
                End If
            ElseIf TypeOf (dataSource) Is DataTable Then
                table = CType(dataSource, DataTable)
            Else
                Exit Sub
            End If

            For Each row As DataRow In table.Rows
                Dim block As New TimeBlock
                If WeekDayMember > "" Then
                    block.Weekday = CType(row(WeekDayMember), Integer)
                Else
                    block.Weekday = CType(row(0), Integer)
                End If
                If StartTimeMember > "" Then
                    block.StartTime = CType(row(StartTimeMember), DateTime)
                Else
                    block.StartTime = CType(row(1), DateTime)
                End If
                If EndTimeMember > "" Then
                    block.EndTime = CType(row(EndTimeMember), DateTime)
                Else
                    block.EndTime = CType(row(2), DateTime)
                End If
                Dim value As Integer
                If ValueMember > "" Then
                    value = CType(row(ValueMember), Integer)
                Else
                    value = CType(row(3), Integer)
                End If
                If value = BlockedValue Then
                    m_BlockedTimes.Add(block)
                End If
            Next
            For row As Integer = 0 To Rows - 1
                For col As Integer = 0 To Columns - 1
                    ApplyBlockedValues(row, col)
                Next
            Next
        End If
    End Sub 'SetBlockedTimes

    ''' <summary>
    ''' Adds or replaces the color and, when given, the name, then repaints so the cells pick up the
    ''' new color.
    ''' </summary>
    Public Sub SetValue(ByVal value As Integer, ByVal color As Color, Optional ByVal name As String = Nothing)
        If m_ValueColors.ContainsKey(value) Then
            m_ValueColors.Item(value) = color
        Else
            m_ValueColors.Add(value, color)
        End If
        If name > "" Then
            If m_ValueNames.ContainsKey(value) Then
                m_ValueNames.Item(value) = name
            Else
                m_ValueNames.Add(value, name)
            End If
        End If
        Me.Refresh()
    End Sub 'SetValue

#End Region

#End Region

#Region " Protected Definitions "

    ''' <summary>
    ''' These handlers take only the MouseEventArgs, without a sender, and the events declared with
    ''' them shadow the inherited mouse events.
    ''' </summary>
    Public Delegate Sub MouseDownEventHandler(ByVal e As MouseEventArgs)
    Public Delegate Sub MouseMoveEventHandler(ByVal e As MouseEventArgs)
    Public Delegate Sub MouseUpEventHandler(ByVal e As MouseEventArgs)
    Public Delegate Sub ValuesChangedEventHandler()

#Region " Events "

    Public Shadows Event MouseDown As MouseDownEventHandler

    Public Shadows Event MouseMove As MouseMoveEventHandler

    Public Shadows Event MouseUp As MouseUpEventHandler

    ''' <summary>
    ''' Raised when a mouse release changes cells, and when a loaded span's BlockedValue is
    ''' replaced.
    ''' </summary>
    Public Event ValuesChanged As ValuesChangedEventHandler

#End Region

    ''' <summary>
    ''' Restores the parent's scroll position saved on losing focus, so the view returns to where it
    ''' was.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        If Not Me.Parent Is Nothing Then
            If TypeOf (Me.Parent) Is ScrollableControl AndAlso CType(Me.Parent, ScrollableControl).AutoScroll Then
                CType(Me.Parent, ScrollableControl).AutoScrollPosition = m_SaveScrollPosition
            End If
        End If
    End Sub 'OnGotFocus

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        If Not Me.Parent Is Nothing Then
            If TypeOf (Me.Parent) Is ScrollableControl AndAlso CType(Me.Parent, ScrollableControl).AutoScroll Then
                m_SaveScrollPosition = CType(Me.Parent, ScrollableControl).AutoScrollPosition
            End If
        End If
        MyBase.OnLostFocus(e)
    End Sub 'OnLostFocus

    ''' <summary>
    ''' Raises the shadowing event first, then, for the left button, records the start cell and
    ''' decides whether dragging may auto-scroll the parent.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseDown(ByVal mea As MouseEventArgs)
        RaiseEvent MouseDown(mea)
        If mea.Button = Windows.Forms.MouseButtons.Left Then
            If Not Me.Parent Is Nothing Then
                If TypeOf (Me.Parent) Is ScrollableControl AndAlso CType(Me.Parent, ScrollableControl).AutoScroll Then
                    m_Scrollable = Me.Parent.Width < Me.Width
                    m_LastScrollX = 0
                End If
            End If
            m_SelectionStart.X = (mea.X - LabelWidth) \ ColumnWidth
            m_SelectionStart.Y = (mea.Y - LabelHeight) \ RowHeight
        End If
    End Sub 'OnMouseDown

    ''' <summary>
    ''' While a drag may scroll, a pointer past the parent's visible right or left edge scrolls it
    ''' by 10 pixels per move, and ProcessDraw then updates the frame. AutoScrollPosition reads back
    ''' as a negative offset, hence the sign change.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseMove(ByVal mea As MouseEventArgs)
        RaiseEvent MouseMove(mea)
        ' A step is taken when none has been recorded yet or when the pointer has moved off the
        ' recorded X.
        If Scrollable AndAlso (m_LastScrollX = 0 Or m_LastScrollX <> mea.X) Then
            Dim scrollLeft As Integer = -(CType(Me.Parent, ScrollableControl).AutoScrollPosition.X)
            If mea.X > Me.Parent.Width + scrollLeft Then
                CType(Me.Parent, ScrollableControl).AutoScrollPosition = New Point(scrollLeft + 10, 0)
                m_LastScrollX = mea.X + 10
            ElseIf mea.X < scrollLeft Then
                CType(Me.Parent, ScrollableControl).AutoScrollPosition = New Point(scrollLeft - 10, 0)
                m_LastScrollX = mea.X - 10
            End If
        End If
        ProcessDraw(mea, False)
    End Sub 'OnMouseMove

    ''' <summary>
    ''' Ends auto-scrolling and commits the rectangle from the press to this point.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseUp(ByVal mea As MouseEventArgs)
        RaiseEvent MouseUp(mea)
        m_Scrollable = False
        ProcessDraw(mea, True)
    End Sub 'OnMouseUp

#End Region

End Class 'TimeStatusGrid
