' Provides a scrollable-panel base for a day or week calendar that is bound to a DataSet holding
' an appointment table and a table of calendar columns. Setting DataSource calls Fill, which picks
' both tables, counts the columns and calls InitializeColumns to build one CalendarColumnInfo per
' column row with its time grid, start offset and holiday and vacation flags. The many Member
' properties name the fields read from those tables. Cells are kept both in the Cells collection
' and as child controls, and Clear and Dispose tear them down together. The Holidays and Vacations
' lists are shared by every instance.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Priderex.Common

Public Class CalendarBase
    Inherits Panel

    Public Sub New()

        ' Selectable lets the panel take focus. DoubleBuffer, AllPaintingInWmPaint and UserPaint
        ' together make all drawing happen in the paint handler to an off-screen buffer, which
        ' avoids flicker. ResizeRedraw repaints the whole control whenever its size changes.
        SetStyle(ControlStyles.Selectable, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
        ' Until data is bound there is one column with a 15-minute grid, matching m_Columns = 1,
        ' so GetTimeScaleBase and GetColumnInfo(0) work before Fill. ReDim yields a usable element
        ' only because CalendarColumnInfo is a value type.
        ReDim m_ColumnInfo(0)
        m_ColumnInfo(0).TimeScale = 15
    End Sub

    ''' <summary>
    ''' Cells are removed and disposed before the table references are dropped. Setting DataSource
    ''' to Nothing skips Fill but still calls Refresh. The cursor brush is owned by the control and
    ''' is released here.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            Me.Clear()
            m_LastChange = Date.MinValue
            m_ColumnDataTable = Nothing
            Me.DataSource = Nothing
            Me.ClearCategoryIcons()
            Me.m_CursorBrush.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Designer"
    ''' <summary>
    ''' Only the time of day is used. InitializeColumns falls back to it when a column row has no
    ''' start time, so the default 07:00 gives StartMinute 420.
    ''' </summary>
    Private m_StartTime As New Date(1900, 1, 1, 7, 0, 0)
    <DefaultValue(GetType(Date), "01.01.1900 07:00:00")>
    Public Overridable Property StartTime() As Date
        Get
            Return m_StartTime
        End Get
        Set
            m_StartTime = value
        End Set
    End Property

    ''' <summary>
    ''' Initialised with today's date when the control is created, not when the property is read.
    ''' </summary>
    Private m_Datum As Date = Today.Date
    <Browsable(False)>
    Public Property Datum() As Date
        Get
            Return m_Datum
        End Get
        Set
            m_Datum = value
        End Set
    End Property

    Private m_DefaultTimeStatus As Integer
    <DefaultValue(GetType(Integer), "0")>
    Public Property DefaultTimeStatus As Integer
        Get
            Return m_DefaultTimeStatus
        End Get
        Set
            m_DefaultTimeStatus = value
        End Set
    End Property

    Private m_OrderLabel As String = "Verordnung"
    <DefaultValue(CType(Nothing, String))>
    Public Property OrderLabel() As String
        Get
            Return m_OrderLabel
        End Get
        Set
            m_OrderLabel = value
        End Set
    End Property

    Private m_PreparationMember As String = "TER_VORBEREITUNG"
    <DefaultValue(CType(Nothing, String))>
    Public Property PreparationMember() As String
        Get
            Return m_PreparationMember
        End Get
        Set
            m_PreparationMember = value
        End Set
    End Property

    Private m_CursorColor As Color = Color.LightSteelBlue
    ''' <summary>
    ''' Field initialisers run in declaration order, so m_CursorColor is already set when this brush
    ''' is created.
    ''' </summary>
    Private m_CursorBrush As New SolidBrush(m_CursorColor)
    <DefaultValue(GetType(Color), "LightSteelBlue")>
    Public Property CursorColor() As Color
        Get
            Return m_CursorColor
        End Get
        Set
            ' The old brush is disposed and a new one is created, so a reference fetched from
            ' CursorBrush before a colour change points to a disposed brush. Read the property
            ' again each time you paint.
            Me.m_CursorColor = value
            Me.m_CursorBrush.Dispose()
            Me.m_CursorBrush = New SolidBrush(Me.m_CursorColor)
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property CursorBrush() As SolidBrush
        Get
            ' The returned brush stays owned by the control and is disposed in Dispose and on
            ' colour changes. Callers must not dispose it.
            Return m_CursorBrush
        End Get
    End Property

    Private m_Icons As New CalendarIconCollection()
    ''' <summary>
    ''' Content serialisation makes the designer write out the items of the collection rather than a
    ''' new collection instance, and CollectionEditor supplies the item editor in the property grid.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
    Editor(GetType(CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Icons() As CalendarIconCollection
        Get
            Return m_Icons
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property CategoryIcons() As CalendarIconCollection
        Get
            Return m_CategoryIcons
        End Get
    End Property
    ''' <summary>
    ''' Holds images that ClearCategoryIcons disposes one by one; Dispose calls it, so the control
    ''' owns these images.
    ''' </summary>
    Private m_CategoryIcons As New CalendarIconCollection()

    Private m_AppointmentStati As New AppointmentStatusCollection()
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
    Editor(GetType(CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property AppointmentStati() As AppointmentStatusCollection
        Get
            Return Me.m_AppointmentStati
        End Get
    End Property

#End Region

#Region "Daten"

    ''' <summary>
    ''' Set only in Fill, and only when DataSource is a DataSet. A plain DataTable source leaves the
    ''' previous count in place.
    ''' </summary>
    Private m_Columns As Integer = 1
    <Browsable(False)>
    Public ReadOnly Property Columns() As Integer
        Get
            Return m_Columns
        End Get
    End Property

    ''' <summary>
    ''' One entry per row of ColumnDataTable, in row order. Because the elements are structures, the
    ''' With blocks in InitializeColumns write straight into the array, while GetColumnInfo hands
    ''' out copies.
    ''' </summary>
    Private m_ColumnInfo() As CalendarColumnInfo
    Private m_ColumnHeights As New ArrayList

    Private m_DataMember As String = "ST_TERMIN"
    <DefaultValue(CType(Nothing, String))>
    Public Property DataMember() As String
        Get
            Return m_DataMember
        End Get
        Set
            Me.m_DataMember = value
        End Set
    End Property

    Private m_DataSource As Object
    <DefaultValue(GetType(Object), ""),
    Browsable(False)>
    Public Property DataSource() As Object
        Get
            Return Me.m_DataSource
        End Get
        Set
            ' Any non-null value triggers a full Fill. Assigning Nothing keeps the old tables and
            ' column info but still repaints.
            Me.m_DataSource = value
            If (Me.m_DataSource IsNot Nothing) Then
                Me.Fill()
            End If
            Me.Refresh()
        End Set
    End Property

    Private m_DataTable As DataTable  ' Referenz auf Termin-Tabelle
    <Browsable(False)>
    Public ReadOnly Property DataTable() As DataTable
        Get
            Return Me.m_DataTable
        End Get
    End Property

    ''' <summary>
    ''' Fill resets this to Nothing first, so it stays Nothing unless DataSource is a DataSet. In
    ''' that case InitializeColumns does nothing.
    ''' </summary>
    Private m_ColumnDataTable As DataTable            ' Referenz auf Kalenderspaltentabelle
    <Browsable(False)>
    Public ReadOnly Property ColumnDataTable() As DataTable
        Get
            Return Me.m_ColumnDataTable
        End Get
    End Property

    Private m_StartTimeMember As String = "TER_BEGINN"
    <DefaultValue(CType(Nothing, String))>
    Public Property StartTimeMember() As String
        Get
            Return Me.m_StartTimeMember
        End Get
        Set
            Me.m_StartTimeMember = value
        End Set
    End Property

    Private m_FollowUpMember As String = "TER_NACHBEREITUNG"
    <DefaultValue(CType(Nothing, String))>
    Public Property FollowUpMember() As String
        Get
            Return Me.m_FollowUpMember
        End Get
        Set
            Me.m_FollowUpMember = value
        End Set
    End Property

    Private m_DurationMember As String = "TER_DAUER"
    <DefaultValue(CType(Nothing, String))>
    Public Property DurationMember() As String
        Get
            Return Me.m_DurationMember
        End Get
        Set
            Me.m_DurationMember = value
        End Set
    End Property

    Private m_EndTimeMember As String = "TER_ENDE"
    <DefaultValue(CType(Nothing, String))>
    Public Property EndTimeMember() As String
        Get
            Return Me.m_EndTimeMember
        End Get
        Set
            Me.m_EndTimeMember = value
        End Set
    End Property

    Private m_IndexMember As String = "TER_ID"
    <DefaultValue(CType(Nothing, String))>
    Public Property IndexMember() As String
        Get
            Return Me.m_IndexMember
        End Get
        Set
            Me.m_IndexMember = value
        End Set
    End Property

    Private m_DeviceMember As String = "TER_GER_ID"
    <DefaultValue(CType(Nothing, String))>
    Public Property DeviceMember() As String
        Get
            Return Me.m_DeviceMember
        End Get
        Set
            Me.m_DeviceMember = value
        End Set
    End Property

    Private m_EmployeeMember As String = "TER_MIT_ID"
    <DefaultValue(CType(Nothing, String))>
    Public Property EmployeeMember() As String
        Get
            Return Me.m_EmployeeMember
        End Get
        Set
            Me.m_EmployeeMember = value
        End Set
    End Property

    ''' <summary>
    ''' The Column*Member names are looked up in each row of ColumnDataTable by InitializeColumns. A
    ''' name that is missing from that table makes the DataRow indexer throw during Fill.
    ''' </summary>
    Private m_ColumnDataMember As String = "ST_KALENDERSPALTE"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnDataMember() As String
        Get
            Return Me.m_ColumnDataMember
        End Get
        Set
            Me.m_ColumnDataMember = value
        End Set
    End Property

    Private m_ColumnNameMember As String = "KSP_NAME"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnNameMember() As String
        Get
            Return Me.m_ColumnNameMember
        End Get
        Set
            Me.m_ColumnNameMember = value
        End Set
    End Property

    Private m_ColumnShortMember As String = "KSP_KURZ"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnShortMember() As String
        Get
            Return Me.m_ColumnShortMember
        End Get
        Set
            Me.m_ColumnShortMember = value
        End Set
    End Property

    Private m_ColumnDateMember As String = "KSP_DATUM"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnDateMember() As String
        Get
            Return Me.m_ColumnDateMember
        End Get
        Set
            Me.m_ColumnDateMember = value
        End Set
    End Property

    Private m_ColumnWeekDayMember As String = "KSP_WOCHENTAG"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnWeekDayMember() As String
        Get
            Return Me.m_ColumnWeekDayMember
        End Get
        Set
            Me.m_ColumnWeekDayMember = value
        End Set
    End Property

    Private m_ColumnTimeScaleMember As String = "KSP_TAKT"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnTimeScaleMember() As String
        Get
            Return Me.m_ColumnTimeScaleMember
        End Get
        Set
            Me.m_ColumnTimeScaleMember = value
        End Set
    End Property

    Private m_ColumnStartTimeMember As String = "KSP_BEGINN"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnStartTimeMember() As String
        Get
            Return Me.m_ColumnStartTimeMember
        End Get
        Set
            Me.m_ColumnStartTimeMember = value
        End Set
    End Property

    Private m_Column5In2Member As String = "KSP_5IN2"
    <DefaultValue(CType(Nothing, String))>
    Public Property Column5In2Member() As String
        Get
            Return Me.m_Column5In2Member
        End Get
        Set
            Me.m_Column5In2Member = value
        End Set
    End Property

    Private m_ColumnDeviceMember As String = "KSP_GER_ID"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnDeviceMember() As String
        Get
            Return Me.m_ColumnDeviceMember
        End Get
        Set
            Me.m_ColumnDeviceMember = value
        End Set
    End Property

    Private m_ColumnEmployeeMember As String = "KSP_MIT_ID"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnEmployeeMember() As String
        Get
            Return Me.m_ColumnEmployeeMember
        End Get
        Set
            Me.m_ColumnEmployeeMember = value
        End Set
    End Property

    Private m_ColumnRoomMember As String = "KSP_RAU_ID"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnRoomMember() As String
        Get
            Return Me.m_ColumnRoomMember
        End Get
        Set
            Me.m_ColumnRoomMember = value
        End Set
    End Property

    Private m_ColumnTaskMember As String = "KSP_LEI_ID"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnTaskMember() As String
        Get
            Return Me.m_ColumnTaskMember
        End Get
        Set
            Me.m_ColumnTaskMember = value
        End Set
    End Property

    Private m_ColumnTaskNameMember As String = "KSP_LEI_KURZ"
    <DefaultValue(CType(Nothing, String))>
    Public Property ColumnTaskNameMember() As String
        Get
            Return Me.m_ColumnTaskNameMember
        End Get
        Set
            Me.m_ColumnTaskNameMember = value
        End Set
    End Property

    Private m_PatientMember As String = "TER_PAT_ID"
    <DefaultValue(CType(Nothing, String))>
    Public Property PatientMember() As String
        Get
            Return Me.m_PatientMember
        End Get
        Set
            Me.m_PatientMember = value
        End Set
    End Property

    Private m_RoomMember As String = "TER_RAU_ID"
    <DefaultValue(CType(Nothing, String))>
    Public Property RoomMember() As String
        Get
            Return Me.m_RoomMember
        End Get
        Set
            Me.m_RoomMember = value
        End Set
    End Property

    Private m_StatusMember As String = "TER_STATUS"
    <DefaultValue(CType(Nothing, String))>
    Public Property StatusMember() As String
        Get
            Return Me.m_StatusMember
        End Get
        Set
            Me.m_StatusMember = value
        End Set
    End Property

    Private m_SyncStatusMember As String = "TER_SYNC_STATUS"
    <DefaultValue(CType(Nothing, String))>
    Public Property SyncStatusMember() As String
        Get
            Return Me.m_SyncStatusMember
        End Get
        Set
            Me.m_SyncStatusMember = value
        End Set
    End Property

    Private m_StatusDeletedValue As String = "GELOESCHT"
    <DefaultValue(CType(Nothing, String))>
    Public Property StatusDeletedValue() As String
        Get
            Return Me.m_StatusDeletedValue
        End Get
        Set
            Me.m_StatusDeletedValue = value
        End Set
    End Property

    Private m_StatusAbgesagtValue As String = "ABGESAGT"
    <DefaultValue(CType(Nothing, String))>
    Public Property StatusAbgesagtValue() As String
        Get
            Return Me.m_StatusAbgesagtValue
        End Get
        Set
            Me.m_StatusAbgesagtValue = value
        End Set
    End Property

    Private m_StatusAusgefallenValue As String = "AUSGEFALLEN"
    <DefaultValue(CType(Nothing, String))>
    Public Property StatusAusgefallenValue() As String
        Get
            Return Me.m_StatusAusgefallenValue
        End Get
        Set
            Me.m_StatusAusgefallenValue = value
        End Set
    End Property

    Private m_SyncSentMember As String = "TER_SYNC_SENT"
    <DefaultValue(CType(Nothing, String))>
    Public Property SyncSentMember() As String
        Get
            Return Me.m_SyncSentMember
        End Get
        Set
            Me.m_SyncSentMember = value
        End Set
    End Property

    Private m_TimestampMember As String = "TER_TIMESTAMP"
    <DefaultValue(CType(Nothing, String))>
    Public Property TimestampMember() As String
        Get
            Return Me.m_TimestampMember
        End Get
        Set
            Me.m_TimestampMember = value
        End Set
    End Property

    ''' <summary>
    ''' Shared by every calendar instance. IsHoliday matches entries with ArrayList.Contains, that
    ''' is with Equals on boxed Date values. Column dates are cut to midnight, so only Date entries
    ''' without a time of day can ever match.
    ''' </summary>
    Private Shared m_Holidays As New ArrayList()
    Public Shared Property Holidays() As ArrayList
        Get
            Return m_Holidays
        End Get
        Set
            m_Holidays = value
        End Set
    End Property

    Private Shared m_HomeColor As Color = Color.Orchid
    <DefaultValue(GetType(Color), "Orchid")>
    Public Shared Property HomeColor() As Color
        Get
            Return m_HomeColor
        End Get
        Set
            m_HomeColor = value
        End Set
    End Property

    Private m_HomeMember As String = "TER_HAUSBESUCH"
    <DefaultValue(CType(Nothing, String))>
    Public Property HomeMember() As String
        Get
            Return Me.m_HomeMember
        End Get
        Set
            Me.m_HomeMember = value
        End Set
    End Property

    ''' <summary>
    ''' Set by InitializeColumns: True when at least two columns carry different nonzero weekday
    ''' numbers.
    ''' </summary>
    <DefaultValue(False)>
    Public Property IsWeek() As Boolean

    ''' <summary>
    ''' Shared by every instance. IsVacation looks for strings built as the employee's ToString, a
    ''' space and the date's ToShortDateString, so the entries must be formatted with the same
    ''' current culture.
    ''' </summary>
    Private Shared m_Vacations As New ArrayList()
    Public Shared Property Vacations() As ArrayList
        Get
            Return m_Vacations
        End Get
        Set
            m_Vacations = Value
        End Set
    End Property

#End Region

#Region "Selektion"

    Private m_SelectedCells As New ArrayList()
    <DefaultValue(GetType(CalendarCell), ""),
    Browsable(False)>
    Public Overridable ReadOnly Property SelectedCells() As ArrayList
        Get
            Return Me.m_SelectedCells
        End Get
    End Property

    ''' <summary>
    ''' This class only lowers it around the reset in ClearSelection. Because SelectedIndex is
    ''' Overridable, a derived setter can read it to tell that reset apart from a user selection.
    ''' </summary>
    Private m_NotifySelectedIndexChanged As Boolean = True
    <DefaultValue(GetType(Boolean), "True"),
    Browsable(False)>
    Public Property NotifySelectedIndexChanged() As Boolean
        Get
            Return m_NotifySelectedIndexChanged
        End Get
        Set
            m_NotifySelectedIndexChanged = value
        End Set
    End Property

    Private m_SelectedIndex As Object
    <DefaultValue(GetType(Object), ""),
    Browsable(False)>
    Public Overridable Property SelectedIndex() As Object
        Get
            Return Me.m_SelectedIndex
        End Get
        Set
            Me.m_SelectedIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Copied into every column info when InitializeColumns runs, so it must be set before
    ''' DataSource for the columns to pick it up.
    ''' </summary>
    Private m_Patient As Integer = 0
    <DefaultValue(GetType(Object), ""),
    Browsable(False)>
    Public Property Patient() As Integer
        Get
            Return m_Patient
        End Get
        Set
            m_Patient = value
        End Set
    End Property

    Private m_NewSelectedIndex As Object
    <DefaultValue(GetType(Object), ""),
    Browsable(False)>
    Public Property NewSelectedIndex() As Object
        Get
            Return m_NewSelectedIndex
        End Get
        Set
            m_NewSelectedIndex = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Its Values are CalendarCell controls that are also children of this panel. Clear removes
    ''' them from both places.
    ''' </summary>
    Private m_Cells As New CalendarCellCollection
    <Browsable(False)>
    Public ReadOnly Property Cells() As CalendarCellCollection
        Get
            Return Me.m_Cells
        End Get
    End Property

    ''' <summary>
    ''' Newest change time known to the control: set from the database time in Fill, raised by
    ''' GetLastChange and reset in Dispose.
    ''' </summary>
    Private m_LastChange As DateTime = Date.MinValue

#Region "Methoden"

    Overridable Sub Clear()
        ' Each cell is taken out of Controls before it is disposed, so the panel never holds a
        ' disposed child. The collection itself is emptied only after the loop, because changing
        ' it while its Values are enumerated would throw.
        For Each Cell As CalendarCell In Me.Cells.Values
            Me.Controls.Remove(Cell)
            Cell.Dispose()
        Next
        Me.Cells.Clear()
        Me.SelectedCells.Clear()
    End Sub

    Overridable Sub ClearCategoryIcons()
        For Each Icon As CalendarIcon In CategoryIcons
            ' The With block captures the current image before Icon.Icon is set to Nothing, so
            ' .Dispose acts on that old image and not on the cleared property.
            With Icon.Icon
                Icon.Icon = Nothing
                .Dispose()
            End With
        Next
        CategoryIcons.Clear()
    End Sub

    Overridable Sub ClearSelection()
        Me.NotifySelectedIndexChanged = False
        Me.SelectedIndex = Nothing
        Me.NotifySelectedIndexChanged = True
    End Sub

    ''' <summary>
    ''' Fill resets the column table before it re-reads the source, then hands over to
    ''' InitializeColumns. A DataSource of any other type changes neither table but still re-runs
    ''' InitializeColumns.
    ''' </summary>
    Overridable Sub Fill()

        m_LastChange = Common.DbCommand.GetDate
        m_ColumnDataTable = Nothing
        If Not Me.m_DataSource Is Nothing Then
            If TypeOf Me.m_DataSource Is DataSet Then
                With DirectCast(Me.m_DataSource, DataSet)
                    ' String comparison with "" is True for any non-empty name and False for
                    ' Nothing or "", which falls back to the first table.
                    If Me.m_DataMember > "" Then
                        m_DataTable = .Tables(Me.m_DataMember)
                    Else
                        m_DataTable = .Tables(0)
                    End If
                    ' If ColumnDataMember names no table in the set, the result is Nothing and
                    ' reading Rows throws NullReferenceException.
                    m_ColumnDataTable = .Tables(Me.m_ColumnDataMember)
                    m_Columns = m_ColumnDataTable.Rows.Count
                End With
            ElseIf TypeOf Me.m_DataSource Is DataTable Then
                Me.m_DataTable = DirectCast(Me.m_DataSource, DataTable)
            End If
            Me.InitializeColumns()
        End If

    End Sub

    ''' <summary>
    ''' Row is passed ByRef so a handler can supply the matching DataRow. GetCellInfo returns
    ''' Nothing when no handler assigns one.
    ''' </summary>
    Public Event AppointmentCellInfo(ByVal value As Object, ByRef row As DataRow)

    Overridable Function GetCellInfo(ByVal value As Object) As DataRow

        Dim Row As DataRow = Nothing

        RaiseEvent AppointmentCellInfo(value, Row)

        Return Row

    End Function

    Overridable Function GetLastChange() As Date

        ' Folds the newest LastChange of all cells into m_LastChange, so the result never goes
        ' back until Fill or Dispose resets it. With the field at 10:00 and cells changed at 09:00
        ' and 10:30, it returns 10:30 and keeps it.
        For Each Cell As CalendarCell In Me.Cells.Values
            If Cell.LastChange > m_LastChange Then
                m_LastChange = Cell.LastChange
            End If
        Next

        Return m_LastChange

    End Function

    Function GetTimeScaleBase() As Integer

        ' An empty column table makes Columns 0 and m_ColumnInfo an empty array, so this guard
        ' avoids an index error and returns 0.
        If Columns > 0 Then
            Return Me.m_ColumnInfo(0).TimeScale
        End If

        Return 0
    End Function

    Function GetColumnInfo(columnIndex As Integer) As CalendarColumnInfo

        ' Returns a copy of the structure, so changing the result does not alter the stored
        ' column. An index outside 0 to Columns - 1 throws IndexOutOfRangeException.
        Return (m_ColumnInfo(columnIndex))

    End Function

#End Region

#Region "InitializeColumns"

    Private Sub InitializeColumns()

        Dim WeekDay As Integer = 0
        Me.IsWeek = False
        If Me.ColumnDataTable IsNot Nothing Then
            ' ReDim without Preserve discards all previous column info. Zero rows give ReDim(-1),
            ' which is an empty array.
            ReDim Me.m_ColumnInfo(ColumnDataTable.Rows.Count - 1)
            With ColumnDataTable
                Dim Index As Integer = -1
                For Each Row As DataRow In .Rows
                    Index += 1
                    With Me.m_ColumnInfo(Index)
                        .Date = DataConvert.ReadDateTime(Row(ColumnDateMember)).Date
                    End With
                    With Me.m_ColumnInfo(Index)
                        .WeekDay = DataConvert.ReadInteger(Row(ColumnWeekDayMember))
                    End With
                    ' The first nonzero weekday becomes the reference, and zeros are ignored.
                    ' Weekdays 1, 1, 2 set IsWeek, while 0, 3, 3 leave it False.
                    If WeekDay = 0 Then
                        WeekDay = m_ColumnInfo(Index).WeekDay
                    Else
                        If m_ColumnInfo(Index).WeekDay <> 0 AndAlso m_ColumnInfo(Index).WeekDay <> WeekDay Then
                            Me.IsWeek = True
                        End If
                    End If
                    With Me.m_ColumnInfo(Index)
                        ' Employee, Room, Device and Task keep the raw cell values, so a database
                        ' null arrives as DBNull.Value and not Nothing.
                        .Employee = Row(ColumnEmployeeMember)
                    End With
                    With Me.m_ColumnInfo(Index)
                        .Room = Row(ColumnRoomMember)
                    End With
                    With Me.m_ColumnInfo(Index)
                        .Device = Row(ColumnDeviceMember)
                    End With
                    With Me.m_ColumnInfo(Index)
                        .Patient = Me.Patient
                    End With
                    With Me.m_ColumnInfo(Index)
                        .Task = Row(ColumnTaskMember)
                    End With
                    With Me.m_ColumnInfo(Index)
                        .TimeScale = DataConvert.ReadInteger(Row(Me.ColumnTimeScaleMember))
                        ' A value that ReadInteger returns as 0 falls back to the 15-minute grid,
                        ' so TimeScale is never 0 and the Mod below cannot divide by zero.
                        If .TimeScale = 0 Then .TimeScale = 15
                    End With
                    With Me.m_ColumnInfo(Index)
                        .Check5In2 = DataConvert.ReadBoolean(Row(Me.Column5In2Member))
                    End With
                    If m_ColumnInfo(Index).Check5In2 Then
                        ' A 5-in-2 column always uses 24, whatever its own time-scale field holds.
                        ' Its slots of 25, 25, 25, 25 and 20 minutes average 24, since 120 / 5 =
                        ' 24.
                        m_ColumnInfo(Index).TimeScale = 24
                    End If
                    ' Only the time of day of the row's start is used. A start stored as 08:30
                    ' gives StartMinute 510.
                    If DataConvert.ReadDateTime(Row(Me.ColumnStartTimeMember)) = Date.MinValue Then
                        With Me.m_ColumnInfo(Index)
                            .StartMinute = CInt(StartTime.TimeOfDay.TotalMinutes)
                        End With
                    Else
                        With Me.m_ColumnInfo(Index)
                            .StartMinute = CInt(DataConvert.ReadDateTime(Row(Me.ColumnStartTimeMember)).TimeOfDay.TotalMinutes)
                        End With
                    End If
                    If (m_ColumnInfo(Index).Check5In2) Then
                        Dim countValue As Integer
                        Dim i As Integer
                        Dim counter As Integer

                        i = m_ColumnInfo(Index).StartMinute
                        counter = 0
                        ' Walks back from StartMinute through the 5-in-2 slot pattern until the
                        ' next slot would go below zero, and i is what is left. For 430 the first
                        ' three full cycles remove 360, two more 25-minute slots leave 20, and the
                        ' next 25 no longer fits, so TimeDiff is -20.
                        While (i > 0)
                            counter += 1
                            If (counter Mod 5 = 0) Then
                                If ((i - 20) < 0) Then
                                    Exit While
                                End If
                                i -= 20
                            Else
                                If ((i - 25) < 0) Then
                                    Exit While
                                End If
                                i -= 25
                            End If
                        End While
                        ' A StartMinute of 0 skips the loop and gives TimeDiff 0.
                        countValue = (0 - i)
                        m_ColumnInfo(Index).TimeDiff = countValue
                    Else
                        ' VB Mod keeps the sign of the dividend, so TimeDiff lies in (-TimeScale,
                        ' 0]. For StartMinute 430 and TimeScale 15 it is -10.
                        m_ColumnInfo(Index).TimeDiff = (0 - m_ColumnInfo(Index).StartMinute) Mod m_ColumnInfo(Index).TimeScale
                    End If

                    ' Both flags are computed from the shared lists at Fill time. Later changes to
                    ' Holidays or Vacations show only after the next Fill.
                    m_ColumnInfo(Index).IsHoliday = IsHoliday(m_ColumnInfo(Index).Date)
                    m_ColumnInfo(Index).IsVacation = IsVacation(m_ColumnInfo(Index).Employee, m_ColumnInfo(Index).Date)
                Next

            End With
        End If

    End Sub

#End Region

#Region "Form"

    Private Shared Function IsHoliday(ByVal datum As Date) As Boolean

        Return m_Holidays.Contains(datum)

    End Function

    Private Shared Function IsVacation(ByVal employee As Object, ByVal datum As Date) As Boolean

        ' Only Nothing is rejected. A DBNull employee passes and builds a key from its empty
        ' ToString.
        If employee Is Nothing Then
            Return False
        End If

        Return m_Vacations.Contains(employee.ToString & " " & datum.ToShortDateString)

    End Function

#End Region

End Class
