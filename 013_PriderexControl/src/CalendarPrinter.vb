' Lays out a multi-column appointment calendar on printed pages and shows it in a print preview
' form with toolbar and keyboard commands. Most of the data-binding properties pass column names
' through to an inner CalendarBase, which holds the data source, the appointment table and the
' column table. PrintPreview first filters every appointment and places it in side-by-side lanes
' per column (CreateCells). Initialize then derives fonts, page geometry and the page count, and
' only after that is the document handed to the preview control. Each PrintPage event advances a
' window of hours and, once the hours are used up, a window of columns, and DrawPage renders that
' window in points.
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Priderex.Common

Public Class CalendarPrinter
	Inherits System.Windows.Forms.Form
#Region "Constructor"
    Public Sub New()

        MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()

        'Add any initialization after the InitializeComponent() call


        'Set initial DialogResult.
        ' This is changed to OK if printing succeeds.
        Me.DialogResult = DialogResult.Cancel
	End Sub

#End Region

    ''' <summary>
    ''' Read fresh from the printer settings on every access, so each margin and paper property
    ''' below follows the printer settings current at that moment.
    ''' </summary>
    Private ReadOnly Property PageSettings() As Printing.PageSettings
        Get
            Return PrintSettings.PrinterSettings.DefaultPageSettings
        End Get
    End Property

#Region "Public Properties"
    <DefaultValue(CType(Nothing, String))> _
    Public Property ActivityDisplayMember() As String
        Get
            Return m_ActivityDisplayMember
        End Get
        Set(ByVal Value As String)
            m_ActivityDisplayMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property CalendarName() As String
        Get
            Return m_CalendarName
        End Get
        Set(ByVal Value As String)
            m_CalendarName = Value
            Me.Text = "Seitenansicht"
            ' Comparing with the empty string treats Nothing like "", so a missing name leaves the
            ' title without the suffix.
            If m_CalendarName > "" Then
                Me.Text &= " - " & m_CalendarName
            End If
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property ColorMember() As String
        Get
            Return m_ColorMember
        End Get
        Set(ByVal Value As String)
            m_ColorMember = Value
        End Set
    End Property

    ''' <summary>
    ''' This property and the other column-table members from here on pass straight through to the
    ''' inner calendar, which keeps the values; this form stores nothing for them.
    ''' </summary>
    <DefaultValue(CType(Nothing, String))> _
    Public Property ColumnDataMember() As String
        Get
            Return m_Calendar.ColumnDataMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.ColumnDataMember = Value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property ColumnDataTable() As DataTable
        Get
            Return m_Calendar.ColumnDataTable
        End Get
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property ColumnDateMember() As String
        Get
            Return m_Calendar.ColumnDateMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.ColumnDateMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property ColumnDeviceMember() As String
        Get
            Return m_Calendar.ColumnDeviceMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.ColumnDeviceMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property ColumnEmployeeMember() As String
        Get
            Return m_Calendar.ColumnEmployeeMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.ColumnEmployeeMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property ColumnNameMember() As String
        Get
            Return m_Calendar.ColumnNameMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.ColumnNameMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property ColumnRoomMember() As String
        Get
            Return m_Calendar.ColumnRoomMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.ColumnRoomMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property ColumnShortMember() As String
        Get
            Return m_Calendar.ColumnShortMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.ColumnShortMember = Value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property Columns() As Integer
        Get
            Return m_Calendar.Columns
        End Get
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property ColumnTimeScaleMember() As String
        Get
            Return m_Calendar.ColumnTimeScaleMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.ColumnTimeScaleMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property ColumnWeekDayMember() As String
        Get
            Return m_Calendar.ColumnWeekDayMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.ColumnWeekDayMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property DataMember() As String
        Get
            Return m_Calendar.DataMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.DataMember = Value
        End Set
    End Property

    <Browsable(False), _
        DefaultValue(GetType(Object), "")> _
    Public Property DataSource() As Object
        Get
            ' DataTable and ColumnDataTable are read back from the same inner calendar that
            ' receives this source.
            Return m_Calendar.DataSource
        End Get
        Set(ByVal Value As Object)
            m_Calendar.DataSource = Value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property DataTable() As DataTable
        Get
            Return m_Calendar.DataTable
        End Get
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property DeviceMember() As String
        Get
            Return m_Calendar.DeviceMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.DeviceMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property DurationMember() As String
        Get
            Return m_Calendar.DurationMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.DurationMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property EmployeeMember() As String
        Get
            Return m_Calendar.EmployeeMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.EmployeeMember = Value
        End Set
    End Property

    ''' <summary>
    ''' Initialize overwrites this from the earliest and latest column dates, so a value set before
    ''' previewing does not reach the page header.
    ''' </summary>
    Public Property EndDate() As Date
        Get
            Return m_EndDate
        End Get
        Set(ByVal Value As Date)
            m_EndDate = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property EndTimeMember() As String
        Get
            Return m_Calendar.EndTimeMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.EndTimeMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property FollowUpMember() As String
        Get
            Return m_Calendar.FollowUpMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.FollowUpMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property GroupMember() As String
        Get
            Return m_GroupMember
        End Get
        Set(ByVal Value As String)
            m_GroupMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property HomeMember() As String
        Get
            Return m_Calendar.HomeMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.HomeMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property IndexMember() As String
        Get
            Return m_Calendar.IndexMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.IndexMember = Value
        End Set
    End Property

    ''' <summary>
    ''' When zero, DrawCells labels each appointment with patient names; any other value switches
    ''' the label to the group name or the text.
    ''' </summary>
    <DefaultValue(CType(Nothing, String))> _
    Public Property Patient() As Integer
        Get
            Return m_Calendar.Patient
        End Get
        Set(ByVal Value As Integer)
            m_Calendar.Patient = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property PatientFirstNameMember() As String
        Get
            Return m_PatientFirstNameMember
        End Get
        Set(ByVal Value As String)
            m_PatientFirstNameMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property PatientLastNameMember() As String
        Get
            Return m_PatientLastNameMember
        End Get
        Set(ByVal Value As String)
            m_PatientLastNameMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property PatientMember() As String
        Get
            Return m_PatientMember
        End Get
        Set(ByVal Value As String)
            m_PatientMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property PreparationMember() As String
        Get
            Return m_Calendar.PreparationMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.PreparationMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property RoomMember() As String
        Get
            Return m_Calendar.RoomMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.RoomMember = Value
        End Set
    End Property

    ''' <summary>
    ''' Set together with EndDate by Initialize and read by DrawPageHeader to build the date range.
    ''' </summary>
    Public Property StartDate() As Date
        Get
            Return m_StartDate
        End Get
        Set(ByVal Value As Date)
            m_StartDate = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property StartTimeMember() As String
        Get
            Return m_Calendar.StartTimeMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.StartTimeMember = Value
        End Set
    End Property

    ''' <summary>
    ''' Keyed by a row's raw TER_STATUS value and holding Brush objects; DrawCells falls back to
    ''' black when a status has no entry.
    ''' </summary>
    <Browsable(False)> _
    Public Property StatusColors() As Hashtable
        Get
            Return m_StatusColors
        End Get
        Set(ByVal Value As Hashtable)
            m_StatusColors = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property StatusMember() As String
        Get
            Return m_Calendar.StatusMember
        End Get
        Set(ByVal Value As String)
            m_Calendar.StatusMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property TextMember() As String
        Get
            Return m_TextMember
        End Get
        Set(ByVal Value As String)
            m_TextMember = Value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property TypeMember() As String
        Get
            Return m_TypeMember
        End Get
        Set(ByVal Value As String)
            m_TypeMember = Value
        End Set
    End Property

    ''' <summary>
    ''' SetStatusToSkip fills this list and HasStatusToSkip checks it while CreateCells filters
    ''' rows.
    ''' </summary>
    <DefaultValue(CType(Nothing, String))> _
    Public Property StatusToSkip() As ArrayList
        Get
            Return m_StatusToSkip
        End Get
        Set(ByVal Value As ArrayList)
            m_StatusToSkip = Value
        End Set
    End Property
    ''' <summary>
    ''' Shared, so the value applies to every printer form; when False, SetStatusToSkip adds
    ''' ABGESAGT to the skip list and such appointments are not placed.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "True")> _
    Public Shared Property ShowAbgesagt() As Boolean
        Get
            Return m_ShowAbgesagt
        End Get
        Set(ByVal Value As Boolean)
            m_ShowAbgesagt = Value
        End Set
    End Property
    ''' <summary>
    ''' Shared like ShowAbgesagt; when False, AUSGEFALLEN appointments are skipped.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "True")> _
    Public Shared Property ShowAusgefallen() As Boolean
        Get
            Return m_ShowAusgefallen
        End Get
        Set(ByVal Value As Boolean)
            m_ShowAusgefallen = Value
        End Set
    End Property
    <Browsable(False)> _
    Public ReadOnly Property MarginsBottom() As Integer
        Get
            ' Page settings give margins in hundredths of an inch, and multiplying by 72/100 turns
            ' them into points; e.g. a margin of 100 becomes 72.
            Return CInt(PageSettings.Margins.Bottom * 72 / 100)
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property MarginsLeft() As Integer
        Get
            Return CInt(PageSettings.Margins.Left * 72 / 100)
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property MarginsRight() As Integer
        Get
            Return CInt(PageSettings.Margins.Right * 72 / 100)
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property MarginsTop() As Integer
        Get
            Return CInt(PageSettings.Margins.Top * 72 / 100)
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property MaxHeight() As Integer
        Get
            ' Printable height in points; e.g. a paper height of 842 with 72 at top and bottom
            ' leaves 698.
            Return PaperHeight - MarginsTop - MarginsBottom
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property MaxWidth() As Integer
        Get
            ' E.g. a paper width of 595 minus two margins of 72 leaves 451 for the hour box and
            ' the columns.
            Return PaperWidth - MarginsLeft - MarginsRight
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property PaperHeight() As Integer
        Get
            ' PaperSize is treated as portrait, so width and height are swapped here for
            ' landscape.
            If PageSettings.Landscape = True Then
                Return CInt(PageSettings.PaperSize.Width * 72 / 100)
            Else
                Return CInt(PageSettings.PaperSize.Height * 72 / 100)
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property PaperWidth() As Integer
        Get
            If PageSettings.Landscape = True Then
                Return CInt(PageSettings.PaperSize.Height * 72 / 100)
            Else
                Return CInt(PageSettings.PaperSize.Width * 72 / 100)
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public Property Settings() As CalendarPrinterSettings
        Get
            Return m_Settings
        End Get
        Set(ByVal Value As CalendarPrinterSettings)
            m_Settings = Value
        End Set
    End Property

#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Default column names for the members kept on this form rather than in the inner calendar.
    ''' </summary>
    Private m_ActivityDisplayMember As String = "TER_LEI_KURZ"
    ''' <summary>
    ''' Inner calendar behind every forwarded property; GetColumnInfo also asks it for each column's
    ''' date, resource ids and time offset.
    ''' </summary>
    Private m_Calendar As New CalendarBase
    Private m_CalendarName As String
    Private m_ColorMember As String = "TER_LEI_FARBE"
    Private m_EndDate As Date
    Private m_GroupMember As String = "TER_GRU_NAME"
    Private m_PatientFirstNameMember As String = "TER_PAT_VORNAME"
    Private m_PatientLastNameMember As String = "TER_PAT_NACHNAME"
    Private m_PatientMember As String = "TER_PAT_ID"
    Private m_StartDate As Date
    Private m_StatusColors As Hashtable
    Private m_TextMember As String = "TER_TEXT"
    Private m_TypeMember As String = "TER_TYP"
    ''' <summary>
    ''' Initialize reads columns, rows, hours, fonts and display flags from this object and may
    ''' lower its Columns value.
    ''' </summary>
    Private m_Settings As New CalendarPrinterSettings
#End Region

#Region "Private Classes"

    ''' <summary>
    ''' Layout of one appointment in one calendar column: Beginn and Ende are the first and last
    ''' minute of the day it covers, both inclusive; Position is its lane, Count the number of lanes
    ''' its overlap group needs, and Width how many lanes it may span.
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
#End Region

#Region "Private Constants"

    ''' <summary>
    ''' Layout sizes in points: the status bar strip at the left of each item, the footer band, and
    ''' the hour box with its large hour number and small 00.
    ''' </summary>
    Private Const c_BarWidth As Integer = 4
    Private Const c_FooterHeight As Integer = 12
    Private Const c_HourBoxLeft As Integer = 2
    Private Const c_HourBoxTop As Integer = 2
    Private Const c_HourBoxWidth As Integer = 42
    Private Const c_HourBox00Top As Integer = 5
    Private Const c_HourBox00Width As Integer = 15
    Private Const c_SeparatorHeight As Integer = 7

#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Placed appointments of all columns; PrintPreview rebuilds it, and DrawCells picks out those
    ''' whose ColumnIndex lies in the current column window.
    ''' </summary>
    Private m_Cells As New ArrayList
    Private m_FooterFont As Font
    Private m_HeaderFont As Font
    Private m_HourBoxFont As Font
    Private m_HourBox00Font As Font
    Private m_LabelFont As Font
    Private m_ItemFont As Font
    ''' <summary>
    ''' Pens and fonts are in page units, that is points, so the 0.8 item outline is heavier than
    ''' the 0.2 grid and header lines.
    ''' </summary>
    Private m_ItemPen As New Pen(Color.Black, 0.8F)
    Private m_HeaderPen As New Pen(Color.Black, 0.2F)
    Private m_HourBoxPen As New Pen(Color.Black, 0.2F)
    Private m_ColumnWidth As Integer
    Private m_ContainerHeight As Integer
    Private m_ContainerWidth As Integer
    ''' <summary>
    ''' Current page window, a range of columns and a range of hours. Initialize resets it, and
    ''' SetHourInterval and PrintPageHandler advance it. An end hour of 0 marks that no hour range
    ''' has been picked yet.
    ''' </summary>
    Private m_CurrentEndColumn As Integer
    Private m_CurrentEndHour As Integer
    Private m_CurrentPage As Integer
    Private m_CurrentStartColumn As Integer
    Private m_CurrentStartHour As Integer
    Private m_HeaderHeight As Integer
    Private m_HeaderLeft As Integer
    Private m_HeaderText1 As String
    Private m_HeaderText2 As String
    Private m_Header1Top As Integer
    Private m_Header2Top As Integer
    Private m_LabelHeight As Integer
    Private m_Label1Top As Integer
    Private m_Label2Top As Integer
    ''' <summary>
    ''' Number of hour windows times number of column windows; Initialize computes it and the footer
    ''' shows it.
    ''' </summary>
    Private m_PageCount As Integer
    Private m_RowHeight As Integer
    Private m_SeparatorHeight As Integer
    Private m_StatusToSkip As New ArrayList
    Private Shared m_ShowAbgesagt As Boolean
    Private Shared m_ShowAusgefallen As Boolean
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Collects the appointments of one calendar column and gives each a lane so that overlapping
    ''' ones sit side by side. It works in three passes: first-fit lane assignment in table row
    ''' order, then spreading the largest concurrent count along chains of overlapping appointments,
    ''' then widening each cell into free lanes to its right. Results are appended to m_Cells, which
    ''' the caller clears first.
    ''' </summary>
    Private Sub CreateCells(ByVal columnIndex As Integer)
        Dim row As DataRow
        Dim im As Integer
        Dim ie As Integer
        Dim ib As Integer
        Dim ix As Integer
        Dim ic As Integer
        Dim un As Boolean
        Dim info As CalendarColumnInfo

        ' Column info supplies the column's date, resource ids and the TimeDiff offset in minutes;
        ' with TimeScale forced to 1, all slot arithmetic below counts in minutes.
        info = GetColumnInfo(columnIndex)
        ' Determine time scale.
        info.TimeScale = 1
        ' Assign source values to a column of target possibilities.
        Dim employee As Integer = Priderex.Common.DataConvert.ReadInteger(info.Employee)
        Dim room As Integer = Priderex.Common.DataConvert.ReadInteger(info.Room)
        Dim device As Integer = Priderex.Common.DataConvert.ReadInteger(info.Device)
        Dim patientId As Integer = Priderex.Common.DataConvert.ReadInteger(info.Patient)
        ' positions holds, for each lane, the Ende of the last cell placed in it; columnCounts
        ' maps a minute to the number of appointments covering it.
        Dim positions As New ArrayList
        Dim columnCounts As New Hashtable
        Dim cells As New ArrayList
        Dim bt As Date
        Dim et As Date
        Dim du As Integer
        Dim st As String
        ' Loop through each row.
        For Each row In Me.DataTable.Rows
            bt = Priderex.Common.DataConvert.ReadDateTime(row.Item(Me.StartTimeMember))
            et = Priderex.Common.DataConvert.ReadDateTime(row.Item(Me.EndTimeMember))
            du = Priderex.Common.DataConvert.ReadInteger(row.Item(Me.DurationMember))
            ' The test that follows keeps a row only if it starts on or after the column's date,
            ' ends no later than the midnight after it, lasts at most 1440 minutes and has no
            ' status to skip.
            st = Priderex.Common.DataConvert.ReadString(row.Item(Me.StatusMember))
            ' Does the record lie within the current column (day)?
            If bt >= info.Date AndAlso et <= info.Date.AddDays(1) AndAlso du <= 1440 AndAlso Not HasStatusToSkip(st) Then

                ' Does appointment belong to this column?
                Dim em As Integer = Priderex.Common.DataConvert.ReadInteger(row.Item(Me.EmployeeMember))
                Dim rm As Integer = Priderex.Common.DataConvert.ReadInteger(row.Item(Me.RoomMember))
                Dim dm As Integer = Priderex.Common.DataConvert.ReadInteger(row.Item(Me.DeviceMember))
                Dim pm As Integer = Priderex.Common.DataConvert.ReadInteger(row.Item(Me.PatientMember))
                ' A row belongs to this column when any one of its employee, room, device or
                ' patient ids is positive and equals the column's. A row can therefore land in
                ' several columns, e.g. one for its employee and one for its room. Ids of zero
                ' never match.
                If (em > 0 AndAlso em = employee) OrElse (rm > 0 AndAlso rm = room) OrElse (dm > 0 AndAlso dm = device) OrElse (pm > 0 AndAlso pm = patientId) Then
                    Dim cell As New CellInfo ' Assign default values to cell information.
                    cell.Row = row
                    cell.ColumnIndex = columnIndex
                    ' Beginn is the rounded start minute of the day shifted by TimeDiff; e.g.
                    ' 09:00 with TimeDiff 0 gives 540.
                    im = CType(Math.Round(bt.TimeOfDay.TotalMinutes), Integer) + info.TimeDiff : ib = im \ info.TimeScale
                    ie = CType(Math.Round(et.TimeOfDay.TotalMinutes), Integer)
                    ' An end exactly at midnight, or on a later date than the start, counts as
                    ' minute 1440, the end of the day.
                    If ie = 0 OrElse et.Date > bt.Date Then ie = 1440

                    ix = (ie + info.TimeDiff) \ info.TimeScale
                    ' With a scale of 1 the remainder is always zero, so Ende becomes the last
                    ' occupied minute. E.g. 09:00 to 09:30 gives 540 to 569, and a following
                    ' appointment starting at 570 does not overlap it.
                    If (ie + info.TimeDiff) Mod info.TimeScale = 0 Then ix -= 1
                    cell.Beginn = ib
                    cell.Ende = ix
                    cell.Count = 0
                    cell.Position = -1
                    cell.Width = 1
                    ' Add cell appointments to column list for calculating number of columns.
                    For ic = cell.Beginn To cell.Ende
                        ' Counts every minute the cell covers; e.g. A from 09:00 to 10:00 and B
                        ' from 09:30 to 10:30 give 1 for minutes 540 to 569 and 2 for 570 to 599.
                        If columnCounts.ContainsKey(ic) Then
                            columnCounts.Item(ic) = CType(columnCounts.Item(ic), Integer) + 1
                        Else
                            columnCounts.Add(ic, 1)
                        End If
                    Next
                    ' Assign new position to appointment.
                    For ic = 0 To positions.Count - 1
                        ' First fit: the cell takes the lowest lane whose last Ende lies before
                        ' its Beginn, with rows taken in DataTable order rather than sorted by
                        ' time. With A 540-599, B 570-629 and C 600-659, A gets lane 0, B opens
                        ' lane 1, and C reuses lane 0 because 600 > 599.
                        If cell.Beginn > CType(positions.Item(ic), Integer) Then
                            cell.Position = ic
                            positions.Item(ic) = cell.Ende
                            Exit For
                        End If
                    Next
                    ' If no position provided, make a position for it.
                    If cell.Position < 0 Then
                        ' No lane is free, so a new lane is opened and records this cell's Ende.
                        cell.Position = positions.Count
                        positions.Add(cell.Ende)
                    End If
                    cells.Add(cell)
                End If
            End If
        Next
        ' Continue to loop until no changes occur.
        un = True
        ' Counts only ever grow and cannot exceed the largest minute count, so the loop ends. Each
        ' cell then carries the largest count found along its chain of overlaps. In the A, B, C
        ' example every cell's span already reaches 2; the middle pass then raises minutes 540-569
        ' and 630-659 to 2, so any cell touching only those minutes also gets Count 2.
        Do While un
            un = False
            ' Calculate maximum number of columns where appointment determines number of continuous columns.
            For Each cell As CellInfo In cells
                For ic = cell.Beginn To cell.Ende
                    Dim k As Integer = 0
                    If columnCounts.ContainsKey(ic) Then k = CType(columnCounts.Item(ic), Integer)
                    If k > cell.Count Then cell.Count = k : un = True
                Next
            Next
            ' Assign maximum number of columns to each column of existing appointment.
            For Each cell As CellInfo In cells
                For ic = cell.Beginn To cell.Ende
                    Dim k As Integer = 0
                    If columnCounts.ContainsKey(ic) Then k = CType(columnCounts.Item(ic), Integer)
                    If cell.Count > k Then
                        If columnCounts.ContainsKey(ic) Then columnCounts.Item(ic) = cell.Count Else columnCounts.Add(ic, cell.Count)
                        un = True
                    End If
                Next
            Next
            ' Recalculate maximum number of columns after the update.
            For Each cell As CellInfo In cells
                For ic = cell.Beginn To cell.Ende
                    Dim k As Integer = 0
                    If columnCounts.ContainsKey(ic) Then k = CType(columnCounts.Item(ic), Integer)
                    If k > cell.Count Then cell.Count = k : un = True
                Next
            Next
        Loop
        ' Set real width of cell.
        For Each cell As CellInfo In cells
            ' A cell widens into the lanes to its right, up to Count, until it meets a lane used
            ' by another cell whose minutes overlap it. In the example B occupies lane 1 for both
            ' A and C, so both keep Width 1. A cell in lane 0 of a three-lane group with no
            ' overlapping cell in lanes 1 and 2 gets Width 3.
            If cell.Position + cell.Width < cell.Count Then
                Dim flag As Boolean = False
                For ic = cell.Position + cell.Width To cell.Count - 1
                    For Each item As CellInfo In cells
                        If item IsNot cell AndAlso item.Beginn <= cell.Ende AndAlso item.Ende >= cell.Beginn AndAlso item.Position = ic Then flag = True : Exit For
                    Next
                    If flag Then Exit For
                    cell.Width += 1
                Next
            End If
        Next
        ' Appended rather than replaced, so the results of every column called by PrintPreview
        ' pile up in m_Cells.
        For Each cell As CellInfo In cells : Me.m_Cells.Add(cell) : Next
    End Sub

    ''' <summary>
    ''' Shared by CreateCells and DrawCells so both read a column's date and resource ids the same
    ''' way.
    ''' </summary>
    Private Function GetColumnInfo(ByVal columnIndex As Integer) As CalendarColumnInfo
        Return m_Calendar.GetColumnInfo(columnIndex)
    End Function

    ''' <summary>
    ''' Derives fonts, the date range, the grid geometry and the page count from Settings and the
    ''' current page settings, and resets the page window. PrintPreview and PrintDocument call it
    ''' before rendering because PrintPageHandler leaves the window counters past the last page.
    ''' </summary>
    Private Sub Initialize()
        ' Initialize variables and properties.
        ' The fonts are sized in world units, the page's points: libgdiplus sizes a font given in
        ' points as if the page were in hundredths of an inch.
        m_FooterFont = New Font(Settings.LabelFont.Name, 8, FontStyle.Regular, GraphicsUnit.World)
        m_HeaderFont = New Font(Settings.HeaderFont.Name, Settings.HeaderFont.SizeInPoints, FontStyle.Bold, GraphicsUnit.World)
        m_HourBoxFont = New Font(Settings.LabelFont.Name, 20, FontStyle.Regular, GraphicsUnit.World)
        m_HourBox00Font = m_FooterFont
        m_LabelFont = New Font(Settings.LabelFont.FontFamily, Settings.LabelFont.SizeInPoints, Settings.LabelFont.Style, GraphicsUnit.World)
        m_ItemFont = New Font(Settings.ItemFont.FontFamily, Settings.ItemFont.SizeInPoints, Settings.ItemFont.Style, GraphicsUnit.World)

        ' StartDate and EndDate become the earliest and latest column dates; with no column rows,
        ' both are today.
        If (ColumnDataTable.Rows.Count > 0) Then
            StartDate = Date.MaxValue
            EndDate = Date.MinValue
            For Each row As DataRow In ColumnDataTable.Rows
                ' A negative difference in minutes means d is earlier than the current start, or
                ' the current end is earlier than d.
                Dim d As Date = Priderex.Common.DataConvert.ReadDateTime(row(ColumnDateMember))
                If d.Subtract(StartDate).TotalMinutes < 0 Then StartDate = d
                If EndDate.Subtract(d).TotalMinutes < 0 Then EndDate = d
            Next

        Else
            StartDate = Today.Date
            EndDate = Today.Date
        End If


        ' Columns per page: 0 means all columns, and a value above the column count is lowered to
        ' it.
        If Settings.Columns = 0 Then Settings.Columns = Columns
        If Columns > 0 AndAlso Settings.Columns > Columns Then Settings.Columns = Columns
        m_CurrentStartColumn = 0
        ' The window starts with the first group of columns and, through end hour 0, with no hour
        ' range yet picked.
        m_CurrentEndColumn = Settings.Columns - 1
        m_CurrentStartHour = Settings.StartHour
        m_CurrentEndHour = 0
        If Settings.ShowName OrElse Settings.ShowDate Then
            If Settings.ShowName AndAlso Settings.ShowDate Then
                ' Two header lines: the height is 2.75 times the font size, e.g. 12 gives 33, with
                ' text inset by 3 and the second line starting at 17.
                m_HeaderHeight = CType(m_HeaderFont.Size * 11 / 4, Integer)
                m_HeaderLeft = m_HeaderHeight \ 11
                m_Header1Top = m_HeaderLeft
                m_Header2Top = m_HeaderHeight \ 2 + 1
            Else
                ' One header line: 1.5 times the font size, e.g. 12 gives 18 with an inset of 3.
                m_HeaderHeight = CType(m_HeaderFont.Size * 3 / 2, Integer)
                m_HeaderLeft = m_HeaderHeight \ 6
                m_Header1Top = m_HeaderLeft
            End If


            m_SeparatorHeight = c_SeparatorHeight
        Else
            m_HeaderHeight = 0
            m_SeparatorHeight = 0
        End If
        ' Column labels always take two lines, date and name, sized like the two-line header; e.g.
        ' an 8 point label font gives 22, with the lines starting at 2 and 12.
        m_LabelHeight = CType(m_LabelFont.Size * 11 / 4, Integer)
        m_Label1Top = m_LabelHeight \ 11
        m_Label2Top = m_LabelHeight \ 2 + 1
        m_ContainerWidth = MaxWidth - c_HourBoxWidth
        ' Columns share the width beside the hour box, and the container is trimmed to an exact
        ' multiple: 451 - 42 = 409 over 5 columns gives 81 each and a container 405 wide.
        m_ColumnWidth = m_ContainerWidth \ Settings.Columns
        m_ContainerWidth = m_ColumnWidth * Settings.Columns
        m_ContainerHeight = MaxHeight - m_HeaderHeight - m_SeparatorHeight - m_LabelHeight - c_FooterHeight
        m_RowHeight = m_ContainerHeight \ Settings.Rows
        ' Row height is kept even so the half-hour line DrawContainer draws at half a row falls
        ' exactly in the middle. E.g. 698 - 33 - 7 - 22 - 12 = 624 over 10 rows gives 62, and the
        ' container becomes 620.
        If m_RowHeight Mod 2 = 1 Then m_RowHeight -= 1
        m_ContainerHeight = m_RowHeight * Settings.Rows
        ' Ceiling of the printed hours over rows per page, times the ceiling of all columns over
        ' columns per page. Hours 7 to 20 with 10 rows give 2, and 7 columns with 5 per page give
        ' 2, so 4 pages.
        If (Settings.EndHour - Settings.StartHour + 1) Mod Settings.Rows > 0 Then
            m_PageCount = ((Settings.EndHour - Settings.StartHour + 1) \ Settings.Rows) + 1
        Else
            m_PageCount = (Settings.EndHour - Settings.StartHour + 1) \ Settings.Rows
        End If
        If Columns Mod Settings.Columns > 0 Then
            m_PageCount *= (Columns \ Settings.Columns) + 1
        Else
            m_PageCount *= Columns \ Settings.Columns
        End If
        m_CurrentPage = 1
        ' PageSelectHandler parses this text, taking its first character as preview rows and its
        ' fifth as preview columns; five or more pages all use the 2 x 3 layout.
        Select Case m_PageCount
            Case 1 : cboPageLayout.Text = "1 x 1 Seiten"
            Case 2 : cboPageLayout.Text = "1 x 2 Seiten"
            Case 3 : cboPageLayout.Text = "1 x 3 Seiten"
            Case 4 : cboPageLayout.Text = "2 x 2 Seiten"
            Case Else : cboPageLayout.Text = "2 x 3 Seiten"
        End Select
        PPC1.AutoZoom = True


    End Sub

    ''' <summary>
    ''' Advances the hour window by Settings.Rows and reports whether more hour windows follow for
    ''' the current column group. E.g. hours 7 to 20 with 10 rows: the first call gives 7-16 and
    ''' True, the second gives 17-20 after truncation and keeps hasMorePages at its default False.
    ''' Once the start runs past EndHour, the window rewinds to StartHour.
    ''' </summary>
    Private Function SetHourInterval() As Boolean
        Dim hasMorePages As Boolean
        ' Sets the current hour interval to be shown on page.

        ' Check for first time through since initialization.
        If m_CurrentEndHour = 0 Then
            m_CurrentEndHour = m_CurrentStartHour + Settings.Rows - 1
        Else
            m_CurrentStartHour += Settings.Rows
            m_CurrentEndHour = m_CurrentStartHour + Settings.Rows - 1
        End If
        If m_CurrentStartHour > Settings.EndHour Then
            m_CurrentStartHour = Settings.StartHour
            m_CurrentEndHour = m_CurrentStartHour + Settings.Rows - 1
            hasMorePages = False
        ElseIf m_CurrentEndHour >= Settings.EndHour Then
            ' Truncate end hour to last hour.
            m_CurrentEndHour = Settings.EndHour
        Else
            hasMorePages = True
        End If

        Return hasMorePages
    End Function

    ''' <summary>
    ''' The grid is drawn before the cells so appointments cover its lines, and the footer comes
    ''' last because it advances the page number.
    ''' </summary>
    Public Sub DrawPage(ByVal g As Graphics)
        DrawPageHeader(g)
        DrawColumnHeaders(g)
        DrawHourBox(g)
        DrawContainer(g)
        DrawCells(g)
        DrawPageFooter(g)
    End Sub

    ''' <summary>
    ''' Draws every placed appointment of the current column window that overlaps the current hour
    ''' window: a filled box, a status strip to its left and a text label, all clipped to the rows
    ''' on the page.
    ''' </summary>
    Private Sub DrawCells(ByVal g As Graphics)
        Dim l As Integer
        Dim t As Integer
        Dim h As Integer
        Dim w As Integer
        Dim iGruppenCount As Integer
        ' coordinates for container.
        l = MarginsLeft + c_HourBoxWidth + c_BarWidth
        t = MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight

        Dim it As DateTime
        Dim iz As DateTime

        For Each cell As CellInfo In Me.m_Cells
            If cell.ColumnIndex >= m_CurrentStartColumn AndAlso cell.ColumnIndex <= m_CurrentEndColumn Then

                it = Priderex.Common.DataConvert.ReadDateTime(cell.Row.Item(Me.StartTimeMember))
                iz = Priderex.Common.DataConvert.ReadDateTime(cell.Row.Item(Me.EndTimeMember))
                Dim ite As Double = iz.TimeOfDay.TotalMinutes
                ' An end at midnight is moved to the next day so the duration below reaches 24:00;
                ' e.g. 23:00 to 00:00 gives 60 minutes.
                If (ite = 0) Then iz = it.Date.AddDays(1) : ite = 1440
                ' Drawn when it ends after the window's first hour begins and starts before its
                ' last hour ends; Count > 0 also keeps the divisions below from dividing by zero.
                If ite > m_CurrentStartHour * 60 AndAlso it.TimeOfDay.TotalMinutes < (m_CurrentEndHour + 1) * 60 AndAlso cell.Count > 0 Then
                    ' The cell's share of the column: a column width of 81, Width 1 and Count 2
                    ' give 81 \ 2 = 40, less 2 for a gap, so 38.
                    w = m_ColumnWidth * cell.Width \ cell.Count - 2
                    ' The left edge below is the column's offset plus the lane's share, already
                    ' shifted by the bar width. The top is the start's hour and minute scaled to
                    ' the row height: 09:30 on a page starting at 7 with 62-point rows lies 2*62 +
                    ' 30*62\60 = 155 below the grid top, and a 60 minute item is 62 high.
                    Dim d As Integer = CType(iz.Subtract(it).TotalMinutes, Integer)
                    ' Determine default left coordinate.
                    l = MarginsLeft + c_HourBoxWidth + c_BarWidth _
                        + (cell.ColumnIndex - m_CurrentStartColumn) * m_ColumnWidth _
                        + cell.Position * (m_ColumnWidth \ cell.Count)
                    ' Determine default top coordinate.
                    t = MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight _
                        + (it.Hour - m_CurrentStartHour) * m_RowHeight _
                        + it.Minute * m_RowHeight \ 60
                    ' Determine default height.
                    h = (d * m_RowHeight) \ 60
                    ' Adjust default values for clipping bounds.
                    If t < MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight Then
                        ' An item starting before the window, e.g. 06:00 on a page starting at 7,
                        ' gets a negative offset; the part above is cut from its height and its
                        ' top moved to the grid edge.
                        h -= (MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight - t)
                        t = MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight
                    End If
                    ' Clip items that overlap bottom and adjust other items.
                    If t + h > MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight + Settings.Rows * m_RowHeight Then
                        ' Clips to the full grid of Settings.Rows rows.
                        h = MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight + Settings.Rows * m_RowHeight - t
                    End If

                    ' Adjust height for odd time intervals.
                    Dim r As Integer = m_CurrentEndHour - m_CurrentStartHour + 1
                    If t + h >= MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight + r * m_RowHeight Then
                        ' A last page with fewer hours, e.g. 17 to 20 giving r = 4, cuts items at
                        ' the bottom of its last drawn row instead of the full grid.
                        h = MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight + r * m_RowHeight - t
                    End If

                    ' The box starts at l and is one bar width narrower; the status strip then
                    ' goes in the c_BarWidth gap to its left.
                    Dim itemRect As New Rectangle(l, t, w - c_BarWidth, h)
                    If Settings.ShowColors Then
                        Dim itemColor As Color
                        If (Priderex.Common.DataConvert.ReadBoolean(cell.Row.Item(Me.HomeMember))) Then
                            itemColor = CalendarBase.HomeColor ' color for home call
                        Else
                            itemColor = System.Drawing.Color.FromArgb(Priderex.Common.DataConvert.ReadInteger(cell.Row.Item(Me.ColorMember)))
                        End If
                        ' A stored colour of 0 or the transparent value has zero alpha and would
                        ' not show on paper, so it is printed white.
                        If itemColor.ToArgb = 0 OrElse itemColor.ToArgb = Color.Transparent.ToArgb Then itemColor = Color.White
                        g.FillRectangle(New SolidBrush(itemColor), itemRect)
                    Else
                        g.FillRectangle(Brushes.White, itemRect)
                    End If
                    g.DrawRectangle(m_ItemPen, itemRect)
                    itemRect = New Rectangle(l - c_BarWidth, t, c_BarWidth, h)
                    If Settings.ShowColors Then
                        ' The brush is looked up by the row's TER_STATUS value; a Hashtable
                        ' returns Nothing for a missing key, which falls back to black.
                        Dim b As Brush = CType(StatusColors.Item(cell.Row.Item("TER_STATUS")), Brush)
                        If Not b Is Nothing Then g.FillRectangle(b, itemRect) Else g.FillRectangle(Brushes.Black, itemRect)
                    Else
                        g.FillRectangle(Brushes.Black, itemRect)
                    End If
                    g.DrawRectangle(m_HeaderPen, itemRect)

                    Dim pl As String = Priderex.Common.DataConvert.ReadString(cell.Row.Item(Me.PatientLastNameMember))
                    Dim pf As String = Priderex.Common.DataConvert.ReadString(cell.Row.Item(Me.PatientFirstNameMember))
                    Dim st As DateTime = Priderex.Common.DataConvert.ReadDateTime(cell.Row.Item(Me.StartTimeMember))
                    Dim sa As String = Priderex.Common.DataConvert.ReadString(cell.Row.Item(Me.ActivityDisplayMember))
                    Dim s1 As String = ""
                    Dim s2 As String = ""
                    ' When a row is both, the home label wins over the preparation label because
                    ' it is assigned later.
                    If (Priderex.Common.DataConvert.ReadBoolean(cell.Row.Item(Me.PreparationMember))) Then
                        ' Preparation task
                        s2 = Settings.Preparation
                    End If
                    If (Priderex.Common.DataConvert.ReadBoolean(cell.Row.Item(Me.HomeMember))) Then
                        ' home task
                        s2 = Settings.Home
                    End If
                    ' Patient names are used only when no single patient is set and a last name
                    ' exists; otherwise the label is the group name, or else the first line of the
                    ' text.
                    If (Me.Patient = 0 AndAlso pl > "") Then
                        If Settings.ShowLastName Then s1 &= pl
                        ' The comma goes in only when a first name follows and the label already
                        ' has text, so both names give "Last, First".
                        If (Settings.ShowFirstName AndAlso pf > "") Then If (s1 > "") Then s1 &= ", "
                        If (Settings.ShowFirstName AndAlso pf > "") Then s1 &= pf

                    Else
                        s1 = Priderex.Common.DataConvert.ReadString(cell.Row.Item(Me.GroupMember))
                        If (s1 <= "") Then
                            s1 = Priderex.Common.DataConvert.ReadString(cell.Row.Item(Me.TextMember))
                            If (s1 > "") Then
                                Dim p As Integer = s1.IndexOf(ControlChars.CrLf)
                                If (p >= 0) Then s1 = s1.Substring(0, p)
                            End If
                        End If
                    End If

                    ' Add time info.
                    If Settings.ShowTime Then
                        ' The time goes on its own line below the name; the activity then follows
                        ' the time after a space, or takes its own line when no time is shown.
                        If s1 > "" Then s1 &= ControlChars.CrLf
                        s1 &= st.ToString("HH:mm")
                    End If
                    ' Add activity info.
                    If Settings.ShowActivity AndAlso sa > "" Then
                        If (Settings.ShowTime) Then
                            s1 &= " "
                        ElseIf s1 > "" Then
                            s1 &= ControlChars.CrLf
                        End If
                        s1 &= sa
                    End If
                    ' Add text info to label if blank.
                    If s1.Length = 0 Then s1 = Priderex.Common.DataConvert.ReadString(cell.Row.Item(Me.TextMember))
                    ' The preparation or home prefix is added in front after any fallback to the
                    ' text.
                    If s2 > "" Then
                        s1 = s2 & " " & s1
                    End If
                    ' Add resource info.
                    Dim textRect As New RectangleF(l + 2, t + 1, w - c_BarWidth - c_BarWidth, h - 2)
                    ' Resource codes are added only for resources the column itself is not defined
                    ' by, that is where its info value is DBNull; in a column for an employee, the
                    ' room and device codes show but the employee code does not.
                    If Settings.ShowResources Then
                        Dim info As CalendarColumnInfo = GetColumnInfo(cell.ColumnIndex)
                        Dim employeeRoomDevice As String = " "
                        Dim employee As String
                        Dim room As String
                        Dim device As String
                        employee = Priderex.Common.DataConvert.ReadString(cell.Row.Item("TER_MIT_KURZ"))
                        room = Priderex.Common.DataConvert.ReadString(cell.Row.Item("TER_RAU_KURZ"))
                        device = Priderex.Common.DataConvert.ReadString(cell.Row.Item("TER_GER_KURZ"))
                        If info.Employee Is System.DBNull.Value AndAlso employee > "" Then employeeRoomDevice &= employee & " "
                        If info.Room Is System.DBNull.Value AndAlso room > "" Then employeeRoomDevice &= room & " "
                        If info.Device Is System.DBNull.Value AndAlso device > "" Then employeeRoomDevice &= device & " "
                        employeeRoomDevice = employeeRoomDevice.Trim
                        If employeeRoomDevice > "" Then s1 = employeeRoomDevice & " " & s1
                    End If
                    Dim status As String
                    status = Priderex.Common.DataConvert.ReadString(cell.Row.Item(Me.StatusMember))
                    ' ABGESAGT and AUSGEFALLEN appointments are drawn in strike-out text, using a
                    ' new font built from the item font with that style.
                    If status = "ABGESAGT" OrElse status = "AUSGEFALLEN" Then
                        Dim FontStyleStrikeOut As FontStyle
                        FontStyleStrikeOut = New FontStyle()
                        FontStyleStrikeOut = FontStyle.Strikeout
                        Dim newFont As Font = New Font(m_ItemFont, FontStyleStrikeOut)
                        g.DrawString(s1, newFont, Brushes.Black, textRect)
                    Else
                        g.DrawString(s1, m_ItemFont, Brushes.Black, textRect)
                    End If
                    Dim newSb As System.String = String.Empty
                    ' Builds a count over ST_TERMIN_GRUPPE for the appointment's TER_ID and runs
                    ' it as a scalar command.
                    If (Priderex.Common.DataConvert.ReadInteger(cell.Row.Item("TER_ID")).ToString <> "") Then
                        newSb = "select count(*) " _
                        & " from ST_TERMIN_GRUPPE where ter_id = " & Priderex.Common.DataConvert.ReadInteger(cell.Row.Item("TER_ID")).ToString
                        Dim GruppenCommand = New DbCommand() With {
                            .CommandText = newSb
                        }
                        iGruppenCount = Priderex.Common.DataConvert.ReadInteger(GruppenCommand.ExecuteScalar())
                        GruppenCommand.Dispose()
                    End If
                    ' A positive count is drawn at the top right of the text area on a white
                    ' patch; when the number is taller than the area, both patch and text are
                    ' limited to the area's height.
                    If iGruppenCount > 0 Then
                        Dim x As Single
                        Dim y As Single
                        Dim countSize As New SizeF()
                        countSize = g.MeasureString(iGruppenCount.ToString, m_ItemFont)
                        x = textRect.X + textRect.Width - countSize.Width
                        y = textRect.Y
                        If countSize.Height < textRect.Height Then
                            g.FillRectangle(Brushes.White, x, y, countSize.Width, countSize.Height)
                            g.DrawString(iGruppenCount.ToString, m_ItemFont, Brushes.Black, x, y)
                        Else
                            g.FillRectangle(Brushes.White, x, y, countSize.Width, textRect.Height)
                            Dim newRectangleF As New RectangleF(x, y, countSize.Width, textRect.Height)
                            g.DrawString(iGruppenCount.ToString, m_ItemFont, Brushes.Black, newRectangleF)
                        End If
                    End If
                    Dim itemType As Integer
                    Dim itemText As String
                    itemType = Priderex.Common.DataConvert.ReadInteger(cell.Row.Item(Me.TypeMember))
                    itemText = Priderex.Common.DataConvert.ReadString(cell.Row.Item(Me.TextMember))
                    ' With ShowText the appointment text is appended to the label on one line. For
                    ' types 3 and 5 its first line is dropped first, and nothing is left when it
                    ' has no line break.
                    If Settings.ShowText Then
                        If itemType = 3 OrElse itemType = 5 Then
                            Dim p As Integer = itemText.IndexOf(ControlChars.CrLf)
                            If p >= 0 Then itemText = itemText.Substring(p + 2) Else itemText = ""
                        End If
                        itemText = itemText.Replace(ControlChars.CrLf, " ")
                        s1 &= " " & itemText
                    End If
                    ' The label is drawn again over the same rectangle, now with any appended
                    ' text, under the same strike-out rule.
                    status = Priderex.Common.DataConvert.ReadString(cell.Row.Item(Me.StatusMember))
                    If status = "ABGESAGT" OrElse status = "AUSGEFALLEN" Then
                        Dim FontStyleStrikeOut As FontStyle
                        FontStyleStrikeOut = New FontStyle()
                        FontStyleStrikeOut = FontStyle.Strikeout
                        Dim newFont As Font = New Font(m_ItemFont, FontStyleStrikeOut)
                        g.DrawString(s1, newFont, Brushes.Black, textRect)
                    Else
                        g.DrawString(s1, m_ItemFont, Brushes.Black, textRect)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws the empty corner above the hour box and, for each column in the current window, a box
    ''' holding the date on the first label line and the column name on the second.
    ''' </summary>
    Private Sub DrawColumnHeaders(ByVal g As Graphics)
        Dim l As Integer
        Dim t As Integer

        l = MarginsLeft
        t = MarginsTop + m_HeaderHeight + m_SeparatorHeight
        g.DrawRectangle(m_HourBoxPen, l, t, c_HourBoxWidth, m_LabelHeight)
        l += c_HourBoxWidth
        Dim df As Integer = 0
        Dim sf As New SizeF()
        ' Picks the longest date format whose fixed sample text fits the column width, stepping
        ' from df 0 (long date) down to 5 (day and month as numbers, e.g. 31.12).
        sf = g.MeasureString("Donnerstag, 31. September 2003", m_LabelFont)
        If sf.Width > m_ColumnWidth Then
            df = 1
            sf = g.MeasureString("Donnerstag, 31. September", m_LabelFont)
            If sf.Width > m_ColumnWidth Then
                df = 2
                sf = g.MeasureString("Donnerstag, 31. Sep", m_LabelFont)
                If sf.Width > m_ColumnWidth Then
                    df = 3
                    sf = g.MeasureString("Mo, 31. Sep", m_LabelFont)
                    If sf.Width > m_ColumnWidth Then
                        df = 4
                        sf = g.MeasureString("Mo, 31", m_LabelFont)
                        If sf.Width > m_ColumnWidth Then
                            df = 5
                        End If
                    End If
                End If
            End If
        End If
        Dim sn As Integer = 0
        ' Test to see if column name can be contained within a column width.
        For Each row As DataRow In Me.ColumnDataTable.Rows
            ' One name that is too wide switches every column to its short name, which keeps the
            ' headers uniform.
            sf = g.MeasureString(Priderex.Common.DataConvert.ReadString(row.Item(Me.ColumnNameMember)), m_LabelFont)
            If sf.Width > m_ColumnWidth Then sn = 1 : Exit For
        Next
        Dim sf2 As New StringFormat
        sf2.Alignment = StringAlignment.Center
        Dim r As DataRow
        Dim sw As Date
        Dim sa As String
        For ci As Integer = m_CurrentStartColumn To m_CurrentEndColumn
            ' A column index with no row, or a value that fails to read, falls back to today's
            ' date and an empty name rather than stopping the page.
            Try
                r = Me.ColumnDataTable.Rows(ci)
                sw = Priderex.Common.DataConvert.ReadDateTime(r.Item(Me.ColumnDateMember))
                If sn > 0 Then
                    sa = Priderex.Common.DataConvert.ReadString(r.Item(Me.ColumnShortMember))
                Else
                    sa = Priderex.Common.DataConvert.ReadString(r.Item(Me.ColumnNameMember))
                End If
            Catch
                sw = Date.Today
                sa = ""
            End Try
            g.DrawRectangle(m_HourBoxPen, l, t, m_ColumnWidth, m_LabelHeight)
            Dim sd As String
            Select Case df
                Case 0
                    sd = sw.ToLongDateString
                Case 1
                    sd = sw.ToString("dddd") & ", " & sw.Day & ". " & sw.ToString("MMMM")
                Case 2
                    sd = sw.ToString("dddd") & ", " & sw.Day & ". " & sw.ToString("MMM")
                Case 3
                    sd = sw.ToString("ddd") & ", " & sw.Day & ". " & sw.ToString("MMM")
                Case 4
                    sd = sw.ToString("ddd") & ", " & sw.Day
                Case Else
                    sd = sw.Day & "." & sw.Month
            End Select
            ' The centered string format aligns both lines on the column's middle, at the label
            ' tops computed in Initialize.
            g.DrawString(sd, m_LabelFont, Brushes.Black, l + (m_ColumnWidth \ 2), t + m_Label1Top, sf2)
            g.DrawString(sa, m_LabelFont, Brushes.Black, l + (m_ColumnWidth \ 2), t + m_Label2Top, sf2)
            l += m_ColumnWidth

        Next

    End Sub

    ''' <summary>
    ''' Draws the hour grid: for each column and hour, one half-height box and one full-height box,
    ''' which together give a half-hour line. The boxes start c_BarWidth into the column and are
    ''' c_BarWidth narrower, leaving the strip where status bars sit.
    ''' </summary>
    Private Sub DrawContainer(ByVal g As Graphics)
        Dim l As Integer
        Dim t As Integer
        Dim ci As Integer
        Dim ch As Integer

        l = MarginsLeft + c_HourBoxWidth + c_BarWidth
        t = MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight
        For ci = 0 To m_CurrentEndColumn - m_CurrentStartColumn
            For ch = 0 To m_CurrentEndHour - m_CurrentStartHour
                l = MarginsLeft + c_HourBoxWidth + c_BarWidth + ci * m_ColumnWidth
                t = MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight + ch * m_RowHeight
                g.DrawRectangle(m_HourBoxPen, l, t, m_ColumnWidth - c_BarWidth, m_RowHeight \ 2)
                g.DrawRectangle(m_HourBoxPen, l, t, m_ColumnWidth - c_BarWidth, m_RowHeight)
            Next
        Next
    End Sub

    ''' <summary>
    ''' One box per hour of the window, with the hour as two digits in the large font, e.g. 7 as 07,
    ''' and a small 00 near its top right.
    ''' </summary>
    Private Sub DrawHourBox(ByVal g As Graphics)
        Dim l As Integer
        Dim t As Integer

        l = MarginsLeft
        t = MarginsTop + m_HeaderHeight + m_SeparatorHeight + m_LabelHeight
        For ch As Integer = m_CurrentStartHour To m_CurrentEndHour
            g.DrawRectangle(m_HourBoxPen, l, t, c_HourBoxWidth, m_RowHeight)
            g.DrawString(ch.ToString("00"), m_HourBoxFont, Brushes.Black, l + c_HourBoxLeft, t + c_HourBoxTop)
            g.DrawString("00", m_HourBox00Font, Brushes.Black, l + c_HourBoxWidth - c_HourBox00Width, t + c_HourBox00Top)

            t += m_RowHeight

        Next

    End Sub

    ''' <summary>
    ''' Prints the current date and time at the left and the page number near the container's right
    ''' edge. It also advances m_CurrentPage, and DrawPage calls it once per drawn page.
    ''' </summary>
    Private Sub DrawPageFooter(ByVal g As Graphics)
        Dim s As String
        Dim t As String
        Dim sz As SizeF

        s = Format(Now, "dd.MM.yyyy HH:mm")
        g.DrawString(s, m_FooterFont, Brushes.Black, MarginsLeft, PaperHeight - MarginsBottom - c_FooterHeight)
        ' Show page of pages.
        t = "Seite " & m_CurrentPage.ToString & " von " & m_PageCount.ToString
        sz = g.MeasureString(t, m_ItemFont)
        g.DrawString(t, m_FooterFont, Brushes.Black, MarginsLeft + c_HourBoxWidth + m_ContainerWidth - sz.Width, PaperHeight - MarginsBottom - c_FooterHeight)
        m_CurrentPage += 1
    End Sub

    ''' <summary>
    ''' With ShowName, the calendar name is line one and the date range line two; with only
    ''' ShowDate, the range is line one. The range drops repeated parts: different years print both
    ''' full dates, different months leave out the start's year, and the same month prints only the
    ''' start's day before the full end date. Nothing is drawn when line one is empty.
    ''' </summary>
    Private Sub DrawPageHeader(ByVal g As Graphics)
        m_HeaderText2 = ""
        If Settings.ShowName Then
            m_HeaderText1 = CalendarName
            If Settings.ShowDate Then
                If StartDate <> EndDate Then
                    If StartDate.Year <> EndDate.Year Then
                        m_HeaderText2 = Format(StartDate, "dd. MMMM yyyy") & " - " & Format(EndDate, "dd. MMMM yyyy")
                    ElseIf StartDate.Month <> EndDate.Month Then
                        m_HeaderText2 = Format(StartDate, "dd. MMMM") & " - " & Format(EndDate, "dd. MMMM yyyy")
                    Else
                        m_HeaderText2 = Format(StartDate, "dd.") & " - " & Format(EndDate, "dd. MMMM yyyy")
                    End If
                Else
                    m_HeaderText2 = Format(StartDate, "dd. MMMM yyyy")
                End If
            End If
        ElseIf Settings.ShowDate Then
            If StartDate <> EndDate Then
                If StartDate.Year <> EndDate.Year Then
                    m_HeaderText1 = Format(StartDate, "dd. MMMM yyyy") & " - " & Format(EndDate, "dd. MMMM yyyy")
                ElseIf StartDate.Month <> EndDate.Month Then
                    m_HeaderText1 = Format(StartDate, "dd. MMMM") & " - " & Format(EndDate, "dd. MMMM yyyy")
                Else
                    m_HeaderText1 = Format(StartDate, "dd.") & " - " & Format(EndDate, "dd. MMMM yyyy")
                End If
            Else
                m_HeaderText1 = Format(StartDate, "dd. MMMM yyyy")
            End If
        Else
            m_HeaderText1 = ""
        End If
        If m_HeaderText1 > "" Then
            ' The header box spans the hour box and the container width.
            g.DrawRectangle(m_HeaderPen, MarginsLeft, MarginsTop, c_HourBoxWidth + m_ContainerWidth, m_HeaderHeight)
            g.DrawString(m_HeaderText1, m_HeaderFont, Brushes.Black, MarginsLeft + m_HeaderLeft, MarginsTop + m_Header1Top)
            If m_HeaderText2 > "" Then
                g.DrawString(m_HeaderText2, m_HeaderFont, Brushes.Black, MarginsLeft + m_HeaderLeft, MarginsTop + m_Header2Top)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the form closes with DialogResult OK, which PrintDocument sets after
    ''' printing; the Cancel set in the constructor covers every other way of closing.
    ''' </summary>
    Public Function Print() As Boolean
        ' Shows the preview dialog if the calendar has appointments and columns.

        If DataTable Is Nothing Then
            MessageBox.Show("Der ausgewählte Kalender enthält keinen Termin.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
            Print = False
        ElseIf ColumnDataTable.Rows.Count = 0 Then
            MessageBox.Show("Der ausgewählte Kalender enthält keine Spalten.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
            Print = False
        Else
            Print = ShowDialog() = Windows.Forms.DialogResult.OK
        End If
    End Function

    ''' <summary>
    ''' Entries are appended on each call without clearing, so repeated previews add repeats;
    ''' HasStatusToSkip needs only one match. GELOESCHT is added on every call, whatever the shared
    ''' flags say.
    ''' </summary>
    Private Sub SetStatusToSkip()
        StatusToSkip.Add("GELOESCHT")
        If Not ShowAbgesagt Then StatusToSkip.Add("ABGESAGT")
        If Not ShowAusgefallen Then StatusToSkip.Add("AUSGEFALLEN")
    End Sub

    ''' <summary>
    ''' Linear search over the skip list by string equality.
    ''' </summary>
    Private Function HasStatusToSkip(ByVal s As String) As Boolean
        Dim st As String
        For Each st In StatusToSkip
            If st = s Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Opens the settings dialog on the form's Settings and, on OK, rebuilds the preview so cells
    ''' and layout follow the current settings.
    ''' </summary>
    Private Sub PrintConfig()
        Dim printDlg As CalendarPrinterDialog
        printDlg = New CalendarPrinterDialog With {
            .Settings = Me.Settings
        }
        If printDlg.ShowDialog = DialogResult.OK Then
            PrintPreview()
        End If
    End Sub

    Private Sub PrintDocument()
        ' Lets the user choose a printer and prints the document.

        Dim printDlg As PrintDialog
        printDlg = New PrintDialog
        printDlg.PrinterSettings = PrintSettings.PrinterSettings

        If printDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.PPC1.Document.DocumentName = Me.CalendarName
            Me.PPC1.Document.PrinterSettings = printDlg.PrinterSettings
            ' Resets the page window and page counter, which the preview run left past its last
            ' page, before the real print run.
            Me.Initialize()
            ' Mono's preview control leaves its own controller on the document, which would print
            ' into the preview again.
            Me.PPC1.Document.PrintController = New Printing.StandardPrintController
            Me.PPC1.Document.Print()
            ' OK is what makes Print report success.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub PrintPageDown()
        ' Steps the preview's first shown page by one, bounded by the page count when moving down
        ' and by zero when moving up.
        If PPC1.StartPage < Me.m_PageCount Then PPC1.StartPage += 1
    End Sub

    Private Sub PrintPageUp()
        If PPC1.StartPage > 0 Then PPC1.StartPage -= 1
    End Sub

    ''' <summary>
    ''' SetStatusToSkip must come before CreateCells, which filters rows by it, and m_Cells is
    ''' cleared because CreateCells only appends. Initialize follows and resets the page window, and
    ''' the document is attached last so the preview renders from the prepared state.
    ''' </summary>
    Private Sub PrintPreview()
        ' Makes sure that calendar is formatted correctly before previewing.
        'Perform last-minute configuration of document
        PD1.DocumentName = CalendarName
        PD1.PrinterSettings = PrintSettings.PrinterSettings
        PD1.DefaultPageSettings = PageSettings

        SetStatusToSkip()
        m_Cells.Clear()
        For columnIndex As Integer = 0 To Columns - 1
            ' Calculate position and size of each item.
            CreateCells(columnIndex)
        Next
        Initialize()

        PPC1.Document = PD1
    End Sub

    Private Sub PrintZoomIn()
        ' Zooms in preview by 5%
        PPC1.Zoom += 0.05
    End Sub

    Private Sub PrintZoomOut()
        ' Zooms out preview by 5%
        If PPC1.Zoom > 0.05 Then PPC1.Zoom -= 0.05
    End Sub

#End Region

#Region "Event Overrides"
    ''' <summary>
    ''' The preview is built once the form loads and its components exist.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        PrintPreview()
    End Sub
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Dispatches toolbar clicks by the button's image index. Printing is followed by Close whether
    ''' or not the printer dialog was confirmed, and a clicked item that is not a toolbar button is
    ''' ignored through the caught cast exception.
    ''' </summary>
    Private Sub CommandButtonClickHandler(ByVal sender As Object, ByVal e As DotNetWidgets.DotNetToolbarItemClickEventArgs) Handles barCommand.ButtonClick
        Dim btn As DotNetWidgets.DotNetToolbarButtonItem
        Try
            btn = CType(e.Button, DotNetWidgets.DotNetToolbarButtonItem)
            Select Case btn.ImageIndex
                Case 0
                    PrintDocument()
                    Me.Close()
                Case 1 'btnZoomOut_Click
                    PrintZoomOut()
                Case 2 'btnZoomIn_Click
                    PrintZoomIn()
                Case 3 'btnPageUp_Click
                    PrintPageUp()
                Case 4 'btnPageDown_Click
                    PrintPageDown()
                Case 5 'btnPageSettings_Click
                    PrintConfig()
                Case 6
                    Me.Close()
            End Select
        Catch newException As InvalidCastException

        End Try
    End Sub

    ''' <summary>
    ''' Alt+d, Alt+e and Alt+s go through the toolbar handler with the matching button, so they
    ''' share its image-index dispatch.
    ''' </summary>
    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
        ' Handle Alt shortcuts for the toolbar buttons.
        If ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "d"c
                    Dim e As DotNetWidgets.DotNetToolbarItemClickEventArgs = New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnPrint)
                    CommandButtonClickHandler(Me, e)
                    Return True

                Case "e"c
                    Dim e As DotNetWidgets.DotNetToolbarItemClickEventArgs = New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnPageSettings)
                    CommandButtonClickHandler(Me, e)
                    Return True

                Case "s"c
                    Dim e As DotNetWidgets.DotNetToolbarItemClickEventArgs = New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnClose)
                    CommandButtonClickHandler(Me, e)
                    Return True

            End Select
        End If

        Return MyBase.ProcessDialogChar(charCode)
    End Function

    ''' <summary>
    ''' Enter prints and closes but is not marked as handled, so it still reaches the base
    ''' processing; Escape closes and is consumed.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        Select Case keyData
            Case Keys.Enter
                PrintDocument()
                Me.Close()
            Case Keys.Escape
                Me.Close()
                Return True
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub PrintPageHandler(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PD1.PrintPage
        Dim hasMorePages As Boolean
        ' Sets whether there are more pages by calling SetHourInterval function.
        ' Based on results of SetHourInterval, kicks column past last displayed one if necessary.
        hasMorePages = SetHourInterval()
        ' Points match the *72/100 conversions of margins and paper size, so every drawing
        ' coordinate is in points. libgdiplus places text by the world transform alone, in the
        ' page's own unit (a printer's points, a preview's hundredths of an inch).
        If PD1.PrintController.IsPreview Then e.Graphics.ScaleTransform(100 / 72, 100 / 72) Else e.Graphics.PageUnit = GraphicsUnit.Point
        ' Draws the hour and column window that SetHourInterval and the previous page left in
        ' place.
        DrawPage(e.Graphics)

        If Not hasMorePages AndAlso m_CurrentEndColumn < Me.Columns Then
            ' All hours have been printed for this group of columns.
            ' Set the current start hour back to the beginning of the printing day and
            ' set the end hour to zero in order to start printing the hours again from
            ' the top for the next group of columns. Then move the column start and end
            ' to the next group of columns.
            m_CurrentStartHour = Settings.StartHour
            m_CurrentEndHour = 0
            m_CurrentStartColumn = m_CurrentEndColumn + 1
            If m_CurrentStartColumn < Me.Columns Then
                hasMorePages = True
            End If
            m_CurrentEndColumn = m_CurrentStartColumn + Settings.Columns - 1
            ' E.g. 7 columns with 5 per page: the first group is 0-4 and the next is 5-6 after
            ' clamping 9. After that the start becomes 7, so no further page follows.
            If m_CurrentEndColumn > Me.Columns - 1 Then m_CurrentEndColumn = Me.Columns - 1
        End If
        ' True makes the print controller raise PrintPage again for the next window.
        e.HasMorePages = hasMorePages
    End Sub

    Private Sub PageSelectHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPageLayout.SelectedIndexChanged
        ' Occurs when user selects new page layout from drop-down list.

        Try
            ' Change PrintPreviewControl to reflect new number of rows and columns.
            PPC1.Rows = Integer.Parse(cboPageLayout.Text.Substring(0, 1))
            ' For a text like "2 x 3 Seiten", character 0 gives 2 preview rows and character 4
            ' gives 3 preview columns.
            PPC1.Columns = Integer.Parse(cboPageLayout.Text.Substring(4, 1))
            PPC1.AutoZoom = True
        Catch
            ' Ignore invalid values and leave previous values intact.
        End Try
    End Sub
#End Region

End Class
