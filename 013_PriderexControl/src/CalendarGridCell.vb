' Shows one calendar appointment as a control placed on a CalendarGrid column, built from a
' DataRow whose column names come from the overridable *Member properties. The constructor copies
' the row into fields and locates the starting grid row. Draw then sizes and positions the control
' from the column's geometry and its slot values, and OnPaint renders it. OnPaint fills the
' background, calls CreateIcons, and lays out text according to the shared display settings, which
' apply to every cell at once. Mouse handlers raise selection, context menu and tool tip events,
' start drag and drop, and resize the appointment in TimeScale steps before redrawing.
Imports Priderex.Common

''' <summary>
''' Fields not declared here, such as Beginn, Dauer, Ende, Text, Typ, Patient and IndexValue, come
''' from the base class, which the row is passed to first.
''' </summary>
Public Class CalendarGridCell

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        DragDropId = "Termin"

    End Sub

    ''' <summary>
    ''' slotCount, slotPosition and slotWidth place the cell among appointments that overlap in the
    ''' same column. slotPosition is 1-based, and Draw uses these values to compute left and width.
    ''' </summary>
    Public Sub New(calendar As CalendarGrid, row As DataRow, columnIndex As Integer, slotCount As Integer, slotPosition As Integer, slotWidth As Integer)
        MyBase.New(row)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        DragDropId = "Termin"

        Me.Calendar = calendar
        ' The column name properties are read here, during construction, so whatever values they
        ' hold at this point decide which columns are read.
        m_Auftrag = DataConvert.ReadInteger(row(OrderMember))
        ' Colour is stored as an integer ARGB value; the unmodified colour is kept in
        ' m_FarbeOriginal, while m_Farbe may be replaced below.
        m_FarbeOriginal = Color.FromArgb(DataConvert.ReadInteger(row(ColorMember)))
        m_Farbe = m_FarbeOriginal
        ' Compared by ARGB value because Color equality also compares the known-colour name; a
        ' transparent stored colour is painted as white instead.
        If m_Farbe.ToArgb = Color.Transparent.ToArgb Then m_Farbe = Color.White
        m_Geschlecht = DataConvert.ReadString(row(PatientSexMember))
        Gruppe = DataConvert.ReadString(row(GroupMember))
        GruppeIndex = row(GroupIndexMember)
        GruppeMinimum = DataConvert.ReadInteger(row(GroupMinimumMember))
        GruppeMaximum = DataConvert.ReadInteger(row(GroupMaximumMember))
        KategorieIndex = DataConvert.ReadInteger(row(CategoryIndexMember))
        Kategorie = DataConvert.ReadString(row(CategoryMember))
        Leistung = DataConvert.ReadString(row(ActivityDisplayMember))
        Mailed = DataConvert.ReadBoolean(row(MailedMember))
        Nachname = DataConvert.ReadString(row(PatientLastNameMember))
        Hausbesuch = DataConvert.ReadBoolean(row(HomeMember))
        Videobehandlung = DataConvert.ReadBoolean(row(RemoteMember))
        m_Vorbereitung = DataConvert.ReadBoolean(row(PreparationMember))
        m_Nachbereitung = DataConvert.ReadBoolean(row(FollowUpMember))
        Vorname = DataConvert.ReadString(row(PatientFirstNameMember))

        ' A DBNull count becomes -1, which OnPaint treats as "draw no count badge", unlike 0,
        ' which still draws a badge with NullNumber.
        If IsDBNull(row(OrderCountMember)) Then
            Number = -1
        Else
            Number = DataConvert.ReadInteger(row(OrderCountMember))
        End If

        NullNumber = GetActivityNullNumber(row)

        Total = DataConvert.ReadInteger(row(OrderTotalMember))
        m_Blanko = DataConvert.ReadBoolean(row(BlankoMember))
        m_Blanko_Gelb = DataConvert.ReadInteger(row(BlankoGelbMember))
        m_Blanko_Rot = DataConvert.ReadInteger(row(BlankoRotMember))

        Me.ColumnIndex = columnIndex
        ' RowIndex is the grid row containing the start minute of day, e.g. a start of 08:10 gives
        ' minute 490. Beginn must already be set by the base constructor.
        Me.RowIndex = calendar.Grid(columnIndex).RowOfMinute(CInt(Me.Beginn.TimeOfDay.TotalMinutes))
        ' RowHeight and TimeScale are captured once here; the resize handlers convert mouse
        ' movement into minutes with them.
        m_RowHeight = calendar.Grid(columnIndex)(Me.RowIndex).Height
        m_SlotCount = slotCount
        m_SlotPosition = slotPosition
        m_SlotWidth = slotWidth
        m_TimeScale = calendar.Grid(columnIndex).TimeScale

    End Sub

#Region "Members of CalendarGridCell"

#Region "Declarations: Public Members"

    ''' <summary>
    ''' Chooses the text layout in OnPaint; the choice is shared by all cells through DisplayMode.
    ''' </summary>
    Public Enum CellDisplayMode
        ''' <summary>Default appointment display with first or last name</summary>
        Standard
        ''' <summary>Show first and/or last name, time and activity and notes</summary>
        Custom
    End Enum

    ''' <summary>
    ''' Shared setting: changing it affects every cell, but only on each cell's next paint.
    ''' </summary>
    Public Shared Property DisplayMode() As CellDisplayMode
        Get
            Return m_DisplayMode
        End Get
        Set(ByVal Value As CellDisplayMode)
            m_DisplayMode = Value
        End Set
    End Property

    Public Shared Property DisplayLastName() As Boolean
        Get
            Return m_DisplayLastName
        End Get
        Set(ByVal Value As Boolean)
            m_DisplayLastName = Value
        End Set
    End Property

    Public Shared Property DisplayFirstName() As Boolean
        Get
            Return m_DisplayFirstName
        End Get
        Set(ByVal Value As Boolean)
            m_DisplayFirstName = Value
        End Set
    End Property

    Public Shared Property DisplayTime() As Boolean
        Get
            Return m_DisplayTime
        End Get
        Set(ByVal Value As Boolean)
            m_DisplayTime = Value
        End Set
    End Property

    Public Shared Property DisplayActivity() As Boolean
        Get
            Return m_DisplayActivity
        End Get
        Set(ByVal Value As Boolean)
            m_DisplayActivity = Value
        End Set
    End Property

    Public Shared Property DisplayTerminText() As Boolean
        Get
            Return m_DisplayTerminText
        End Get
        Set(ByVal Value As Boolean)
            m_DisplayTerminText = Value
        End Set
    End Property

    Public Shared Property DisplayImage() As Boolean
        Get
            Return m_DisplayImage
        End Get
        Set(ByVal Value As Boolean)
            m_DisplayImage = Value
        End Set
    End Property

#End Region

#Region "Declarations: Private Members"

    ''' <summary>
    ''' DeletedFont replaces StandardFont when Status is "GELOESCHT".
    ''' </summary>
    Private StandardFont As New Font("Microsoft Sans Serif", 8)
    Private DeletedFont As New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
    ''' <summary>
    ''' Pixel height of the bordered content area, excluding the focus panels; set by Draw and read
    ''' by OnPaint and CreateIcons, so Draw must run before painting.
    ''' </summary>
    Private ContentHeight As Integer = 0
    ''' <summary>
    ''' Text shown in the badge when Number is 0.
    ''' </summary>
    Private NullNumber As String = ""
    ''' <summary>
    ''' Order count from OrderCountMember; -1 means none, which hides the badge.
    ''' </summary>
    Private Number As Integer = 0
    Private Total As Integer = 0
    Private m_AllowDrag As Boolean = True
    Private m_Auftrag As Integer
    Private m_CategoryIndexMember As String = "TER_KAT_ID"
    Private m_CategoryMember As String = "TER_KAT_NAME"
    Private m_ColorMember As String = "TER_LEI_FARBE"
    Private m_DataMember As String = "ST_TERMIN"
    Private m_DragDropId As String
    Private m_Farbe As Color
    Private m_FarbeOriginal As Color
    Private m_Geschlecht As String
    Private m_GroupIndexMember As String = "TER_GRU_ID"
    Private m_GroupMember As String = "TER_GRU_NAME"
    Private m_GroupMaximumMember As String = "TER_GRU_MAXIMUM"
    Private m_GroupMinimumMember As String = "TER_GRU_MINIMUM"
    Private m_HomeMember As String = "TER_HAUSBESUCH"
    Private m_Nachbereitung As Boolean
    Private m_OrderMember As String = "TER_AUF_ID"
    Private m_PatientSexMember As String = "TER_PAT_GESCHLECHT"
    Private m_RemoteMember As String = "TER_VIDEOBEHANDLUNG"
    Private m_Resizing As Boolean
    Private m_ResizePosY As Integer
    Private m_RowHeight As Integer
    Private m_SlotCount As Integer
    Private m_SlotPosition As Integer
    Private m_SlotWidth As Integer
    Private m_TimeScale As Integer
    Private m_Vorbereitung As Boolean
    Private m_Blanko As Boolean
    Private m_Blanko_Gelb As Integer
    Private m_Blanko_Rot As Integer

    ''' <summary>
    ''' Defaults: Standard mode with last name and activity shown; the flags only change the Custom
    ''' layout, except DisplayImage, which applies in both modes.
    ''' </summary>
    Private Shared m_DisplayMode As CellDisplayMode = CellDisplayMode.Standard
    Private Shared m_DisplayLastName As Boolean = True
    Private Shared m_DisplayFirstName As Boolean = False
    Private Shared m_DisplayTime As Boolean = False
    Private Shared m_DisplayActivity As Boolean = True
    Private Shared m_DisplayTerminText As Boolean = False
    Private Shared m_DisplayImage As Boolean = False

#End Region

#Region "Declarations: Public Properties"

    ''' <summary>
    ''' When False, MouseMoveHandler never starts a drag.
    ''' </summary>
    Public Overridable Property AllowDrag() As Boolean
        Get
            Return m_AllowDrag
        End Get
        Set(ByVal Value As Boolean)
            m_AllowDrag = Value
        End Set
    End Property

    Public ReadOnly Property Auftrag() As Integer
        Get
            Return m_Auftrag
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base Calendar so callers get the CalendarGrid type; the getter casts the base
    ''' value.
    ''' </summary>
    Public Shadows Property Calendar() As CalendarGrid
        Get
            Return CType(MyBase.Calendar, CalendarGrid)
        End Get
        Set(ByVal Value As CalendarGrid)
            MyBase.Calendar = Value
        End Set
    End Property

    Public Overridable Property CategoryIndexMember() As String
        Get
            Return m_CategoryIndexMember
        End Get
        Set(ByVal Value As String)
            m_CategoryIndexMember = Value
        End Set
    End Property

    Public Overridable Property CategoryMember() As String
        Get
            Return m_CategoryMember
        End Get
        Set(ByVal Value As String)
            m_CategoryMember = Value
        End Set
    End Property

    Public Overridable Property ColorMember() As String
        Get
            Return m_ColorMember
        End Get
        Set(ByVal Value As String)
            m_ColorMember = Value
        End Set
    End Property

    Public Overridable Property DataMember() As String
        Get
            Return m_DataMember
        End Get
        Set(ByVal Value As String)
            m_DataMember = Value
        End Set
    End Property

    ''' <summary>
    ''' Prefix for the drag payload, "Termin" by default, so a drop target receives e.g.
    ''' "Termin=123" for IndexValue 123.
    ''' </summary>
    Public Overridable Property DragDropId() As String
        Get
            Return m_DragDropId
        End Get
        Set(ByVal Value As String)
            m_DragDropId = Value
        End Set
    End Property

    Public ReadOnly Property Farbe() As Color
        Get
            Return m_Farbe
        End Get
    End Property

    Public ReadOnly Property Geschlecht() As String
        Get
            Return m_Geschlecht
        End Get
    End Property

    Public Overridable Property HomeMember() As String
        Get
            Return m_HomeMember
        End Get
        Set(ByVal Value As String)
            m_HomeMember = Value
        End Set
    End Property

    Public ReadOnly Property Nachbereitung() As Boolean
        Get
            Return m_Nachbereitung
        End Get
    End Property

    Public Overridable Property OrderMember() As String
        Get
            Return m_OrderMember
        End Get
        Set(ByVal Value As String)
            m_OrderMember = Value
        End Set
    End Property

    Public Overridable Property GroupIndexMember() As String
        Get
            Return m_GroupIndexMember
        End Get
        Set(ByVal Value As String)
            m_GroupIndexMember = Value
        End Set
    End Property

    Public Overridable Property GroupMember() As String
        Get
            Return m_GroupMember
        End Get
        Set(ByVal Value As String)
            m_GroupMember = Value
        End Set
    End Property

    Public Overridable Property GroupMaximumMember() As String
        Get
            Return m_GroupMaximumMember
        End Get
        Set(ByVal Value As String)
            m_GroupMaximumMember = Value
        End Set
    End Property

    Public Overridable Property GroupMinimumMember() As String
        Get
            Return m_GroupMinimumMember
        End Get
        Set(ByVal Value As String)
            m_GroupMinimumMember = Value
        End Set
    End Property

    Public Overridable Property PatientSexMember() As String
        Get
            Return m_PatientSexMember
        End Get
        Set(ByVal Value As String)
            m_PatientSexMember = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs a query on every read and returns one DictionaryEntry per related patient, with the
    ''' display name as key and the patient id as value, ordered by name.
    ''' </summary>
    Public Overrides ReadOnly Property PrintMenuItems() As ArrayList
        Get

            Dim result As New ArrayList
            Dim TempDS As New DataSet
            ' Builds "Last, First" when the first name is non-empty, otherwise the last name
            ' alone; IndexValue is inserted into the SQL as text.
            Dim TempCommand As New DbCommand("select " _
                                             & PatientMember & ", " _
                                             & "case when " & PatientFirstNameMember & " > '' then  " _
                                             & PatientLastNameMember & " + ', ' + " _
                                             & PatientFirstNameMember & " else " _
                                             & PatientLastNameMember & " end as Patient " _
                                             & "from " & GroupRelationTableName & " " _
                                             & "left join " & PatientTableName & " " _
                                             & "on " & PatientIndexMember & " = " & PatientMember & " " _
                                             & "where " & IndexMember & " = " & IndexValue.ToString & " " _
                                             & "order by Patient")

            TempCommand.Fill(TempDS)

            ' On a query error or no rows the list comes back empty, never Nothing.
            If Not TempCommand.HasErrors AndAlso TempDS.Tables(0).Rows.Count > 0 Then

                For Each TempRow As DataRow In TempDS.Tables(0).Rows

                    result.Add(New DictionaryEntry(DataConvert.ReadString(TempRow("Patient")), DataConvert.ReadInteger(TempRow(PatientMember))))

                Next

            End If

            Return result

        End Get
    End Property

    Public Overridable Property RemoteMember() As String
        Get
            Return m_RemoteMember
        End Get
        Set(ByVal Value As String)
            m_RemoteMember = Value
        End Set
    End Property

    Public ReadOnly Property RowHeight() As Integer
        Get
            Return m_RowHeight
        End Get
    End Property

    Public ReadOnly Property SlotCount() As Integer
        Get
            Return m_SlotCount
        End Get
    End Property

    Public ReadOnly Property SlotPosition() As Integer
        Get
            Return m_SlotPosition
        End Get
    End Property

    Public ReadOnly Property SlotWidth() As Integer
        Get
            Return m_SlotWidth
        End Get
    End Property

    Public ReadOnly Property TimeScale() As Integer
        Get
            Return m_TimeScale
        End Get
    End Property

    Public ReadOnly Property Vorbereitung() As Boolean
        Get
            Return m_Vorbereitung
        End Get
    End Property

#End Region

#Region "Declarations: Private Methods"

    ''' <summary>
    ''' Draws the status icons into the left of the content area and returns the horizontal space
    ''' they take, which OnPaint uses as the text offset (IconWidth + 8). Icons are gathered in a
    ''' fixed order; an entry that GetIcon returns as Nothing is skipped when counting and drawing.
    ''' </summary>
    Private Function CreateIcons(gr As Graphics) As Integer

        Dim Icons As New ArrayList
        Dim WebSyncIsOn As Boolean
        Dim IconCount, IconRowCount, IconX, IconY As Integer

        ' Category icons exist only for positive indexes.
        If KategorieIndex > 0 Then
            Dim CategoryIcon As Image = Calendar.CategoryIcons.GetIcon(KategorieIndex)
            If CategoryIcon IsNot Nothing Then Icons.Add(CategoryIcon)
        End If

        ' Only one preparation icon: a combined one when both flags are set.
        If Vorbereitung AndAlso Nachbereitung Then
            Icons.Add(Calendar.Icons.GetIcon("VORNACHBEREITUNG"))
        ElseIf Vorbereitung Then
            Icons.Add(Calendar.Icons.GetIcon("VORBEREITUNG"))
        ElseIf Nachbereitung Then
            Icons.Add(Calendar.Icons.GetIcon("NACHBEREITUNG"))
        End If

        ' The sex icon is added only when the calendar's Patient is 0.
        If Calendar.Patient = 0 Then
            Select Case Geschlecht
                Case "M"
                    Icons.Add(Calendar.Icons.GetIcon("MAENNLICH"))
                Case "W"
                    Icons.Add(Calendar.Icons.GetIcon("WEIBLICH"))
            End Select
        End If

        ' Added only when Zuzahlung is positive and ZuzahlungStatus is below 3.
        If Zuzahlung > 0 AndAlso ZuzahlungStatus < 3 Then
            Icons.Add(Calendar.Icons.GetIcon("ZUZAHLUNG"))
        End If

        ' At most one of these icons, in priority order: video, group, Typ 5, mailed.
        If Videobehandlung Then
            Icons.Add(Calendar.Icons.GetIcon("VIDEOBEHANDLUNG"))
        ElseIf Gruppe > "" Then
            Icons.Add(Calendar.Icons.GetIcon("GRUPPE"))
        ElseIf Typ = 5 Then
            Icons.Add(Calendar.Icons.GetIcon("BESPRECHUNG"))
        ElseIf Mailed Then
            Icons.Add(Calendar.Icons.GetIcon("MAIL"))
        End If

        ' Serie holds DBNull when the appointment is not part of a series.
        If Serie IsNot DBNull.Value Then

            ' SerieDauer below zero marks series data that has not been loaded yet. It is fetched
            ' once through GetCellInfo, and the values stay cached in the fields for later paints.
            If SerieDauer < 0 Then

                Dim Info As DataRow = GetCellInfo(IndexValue)

                If Info IsNot Nothing Then

                    SerieBeginn = DataConvert.ReadDateTime(Info(SeriesStartTimeMember))
                    SerieEnde = DataConvert.ReadDateTime(Info(SeriesEndTimeMember))
                    SerieDauer = DataConvert.ReadInteger(Info(SeriesDurationMember))
                    SerieMitarbeiter = Info(SeriesEmployeeMember)
                    SerieRaum = Info(SeriesRoomMember)
                    SerieGeraet = Info(SeriesDeviceMember)

                End If

            End If

            ' The cell counts as a plain series occurrence when start and end times of day each
            ' differ from the series by under one minute and Dauer is equal. For Typ 5 nothing
            ' else is compared; otherwise employee, room and device must match, and a series value
            ' of 0 or below counts as a match. Any difference gives the exception icon.
            If Math.Abs(Me.Beginn.TimeOfDay.TotalMinutes - Me.SerieBeginn.TimeOfDay.TotalMinutes) < 1 _
                AndAlso Math.Abs(Me.Ende.TimeOfDay.TotalMinutes - Me.SerieEnde.TimeOfDay.TotalMinutes) < 1 _
                AndAlso Me.Dauer = Me.SerieDauer _
                AndAlso (Me.Typ = 5 _
                         OrElse ((DataConvert.ReadInteger(Me.Mitarbeiter) = DataConvert.ReadInteger(Me.SerieMitarbeiter) OrElse DataConvert.ReadInteger(Me.SerieMitarbeiter) <= 0) _
                                 AndAlso (DataConvert.ReadInteger(Me.Raum) = DataConvert.ReadInteger(Me.SerieRaum) OrElse DataConvert.ReadInteger(Me.SerieRaum) <= 0) _
                                 AndAlso (DataConvert.ReadInteger(Me.Geraet) = DataConvert.ReadInteger(Me.SerieGeraet) OrElse DataConvert.ReadInteger(Me.SerieGeraet) <= 0))) Then

                Icons.Add(Calendar.Icons.GetIcon("SERIE"))

            Else

                Icons.Add(Calendar.Icons.GetIcon("AUSNAHME"))

            End If

        End If

        ' Sync icons are used only when WebSyncActive is at least 3 and SyncStatus is present and
        ' below 4.
        WebSyncIsOn = CInt(DbConnection.WebSyncActive) >= 3 AndAlso Not Me.SyncStatus Is DBNull.Value AndAlso DataConvert.ReadInteger(Me.SyncStatus) < 4

        ' Non-empty Text selects the INFO variants of the same green/red/gray sync icons.
        If Text > "" Then

            If WebSyncIsOn Then

                ' SyncStatus 2 or 3 counts as confirmed (green). Otherwise the age of SyncSent, or
                ' of LastChange if nothing was sent, decides: over 300 seconds gives red, less
                ' gives gray.
                If DataConvert.ReadInteger(Me.SyncStatus) >= 2 Then

                    Icons.Add(Calendar.Icons.GetIcon("INFOGREEN"))

                ElseIf Me.SyncSent IsNot DBNull.Value Then

                    If Date.Now.Subtract(DataConvert.ReadDateTime(Me.SyncSent)).TotalSeconds > 300 Then

                        Icons.Add(Calendar.Icons.GetIcon("INFORED"))

                    Else

                        Icons.Add(Calendar.Icons.GetIcon("INFOGRAY"))

                    End If

                Else

                    If Date.Now.Subtract(Me.LastChange).TotalSeconds > 300 Then

                        Icons.Add(Calendar.Icons.GetIcon("INFORED"))

                    Else

                        Icons.Add(Calendar.Icons.GetIcon("INFOGRAY"))

                    End If

                End If

            Else

                Icons.Add(Calendar.Icons.GetIcon("INFO"))

            End If

        Else

            If WebSyncIsOn Then

                If DataConvert.ReadInteger(Me.SyncStatus) >= 2 Then

                    Icons.Add(Calendar.Icons.GetIcon("GREEN"))

                ElseIf Me.SyncSent IsNot DBNull.Value Then

                    If Date.Now.Subtract(DataConvert.ReadDateTime(Me.SyncSent)).TotalSeconds > 300 Then

                        Icons.Add(Calendar.Icons.GetIcon("RED"))

                    Else

                        Icons.Add(Calendar.Icons.GetIcon("GRAY"))

                    End If

                Else

                    If Date.Now.Subtract(Me.LastChange).TotalSeconds > 300 Then

                        Icons.Add(Calendar.Icons.GetIcon("RED"))

                    Else

                        Icons.Add(Calendar.Icons.GetIcon("GRAY"))

                    End If

                End If

            End If

        End If

        ' Only non-Nothing icons are counted, so the layout matches what is actually drawn.
        IconCount = 0

        For Each TempIcon As Image In Icons

            If TempIcon IsNot Nothing Then IconCount += 1

        Next

        ' Two columns are used when a single column of 16 px per icon would exceed the content
        ' height, e.g. 3 icons need 48 > 40 px.
        IconRowCount = CInt(IIf(IconCount * 16 > ContentHeight, 2, 1))
        ' Icons start right of the grip and are shifted down by the focus panel height when
        ' focused.
        IconX = Me.Calendar.GripWidth + 3 : IconY = 1 + PaintOffset()

        For Each Icon As Image In Icons

            If Icon IsNot Nothing Then

                gr.DrawImage(Icon, IconX, IconY)

                ' In two-column mode X alternates between GripWidth+3 and GripWidth+16, so icons
                ' are drawn in pairs.
                If IconRowCount = 2 Then

                    If IconX = Calendar.GripWidth + 3 Then
                        IconX = Calendar.GripWidth + 16
                    Else
                        IconX = Calendar.GripWidth + 3
                    End If

                End If

                ' Y advances by 14 only after returning to the first column, i.e. after each
                ' single icon in one-column mode or each pair in two-column mode.
                If IconX = Calendar.GripWidth + 3 Then
                    IconY += 14
                End If

            End If

        Next

        ' With no icons the reserved width is 0, so text starts at x 8.
        If IconCount = 0 Then
            IconRowCount = 0
        End If

        ' 17 px per column, e.g. two columns give 34 and text at x 42.
        Return IconRowCount * 17

    End Function

    ''' <summary>
    ''' When focused, panTop is shown above the content, so all drawing is shifted down by its
    ''' height.
    ''' </summary>
    Private Function PaintOffset() As Integer

        If Me.HasFocus Then
            Return Me.panTop.Height
        Else
            Return 0
        End If

    End Function

#End Region

#Region "Procedures: Public Methods"

    ''' <summary>
    ''' Sets bounds from the grid column and row, then repaints. It must be rerun after Beginn,
    ''' Dauer, RowIndex, focus or column geometry change.
    ''' </summary>
    Public Overrides Sub Draw()

        ' Minutes from the top of the start row to the start, e.g. row minute 480 and start 490
        ' give 10.
        Dim LocalMinuteOfDisplay As Integer = CInt(Me.Beginn.TimeOfDay.TotalMinutes) - Me.Calendar.Grid(Me.ColumnIndex)(Me.RowIndex).Minute
        Dim BaseLeft As Integer = Me.Calendar.Grid(Me.ColumnIndex).Left
        Dim BaseWidth As Integer = Me.Calendar.Grid(Me.ColumnIndex).Width
        ' Width covers SlotWidth of SlotCount parts, e.g. BaseWidth 120, border 4, SlotWidth 1,
        ' SlotCount 2 gives (120 - 4) \ 2 = 58.
        Dim LocalWidth As Integer = (BaseWidth * Me.SlotWidth - Me.Calendar.CellRightBorder) \ Me.SlotCount
        ' Left offset is per 1-based slot, e.g. with BaseLeft 100 the same values and SlotPosition
        ' 2 give 100 + 58 = 158.
        Dim LocalLeft As Integer = BaseLeft + (Me.SlotPosition - 1) * ((BaseWidth - Me.Calendar.CellRightBorder) \ Me.SlotCount)
        Dim LocalTop As Integer = Me.Calendar.Grid(Me.ColumnIndex)(Me.RowIndex).Top
        ' HeightOf gives the pixel height from the row top over the offset plus Dauer. The extra
        ' pixel lets the bottom border overlap the next row.
        Dim LocalHeight As Integer = Me.Calendar.Grid(Me.ColumnIndex).HeightOf(Me.RowIndex, (LocalMinuteOfDisplay + Me.Dauer)) + 1
        ' ContentHeight excludes the focus panels added next, so the bordered area keeps its size
        ' and position when focused.
        Me.ContentHeight = LocalHeight - 1

        ' The control grows by both panel heights and moves up by panTop, so the content stays at
        ' the same screen position.
        If Me.HasFocus Then
            LocalTop -= Me.panTop.Height
            LocalHeight += (Me.panTop.Height + Me.panBottom.Height)
            Me.panTop.Visible = True
            Me.panBottom.Visible = True
        Else
            Me.panTop.Visible = False
            Me.panBottom.Visible = False
        End If

        Me.Left = LocalLeft
        Me.Top = LocalTop
        Me.Width = LocalWidth
        Me.Height = LocalHeight

        ' Refresh forces OnPaint immediately so ContentHeight and the new bounds are used at once.
        Me.Refresh()

    End Sub

#End Region

#Region "Declarations: Public Events"

    ''' <summary>
    ''' Raised with the cell so listeners can act on the appointment; CellUpdate follows a finished
    ''' resize.
    ''' </summary>
    Public Event CellContextMenu(ByVal cell As CalendarCell, ByVal e As MouseEventArgs)
    Public Event CellDoubleClick(ByVal cell As CalendarCell)
    Public Event CellSelect(ByVal cell As CalendarCell)
    Public Event CellToolTip(ByVal cell As CalendarCell)
    Public Event CellUpdate(ByVal cell As CalendarCell)

#End Region

#Region "Declarations: Private Events"

    Private Sub DoubleClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent CellDoubleClick(Me)
    End Sub

    ''' <summary>
    ''' Selection is raised only for an unfocused cell, so clicking a focused cell does not reselect
    ''' it.
    ''' </summary>
    Private Sub MouseDownHandler(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown

        If Me.HasFocus = False Then
            RaiseEvent CellSelect(Me)
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            RaiseEvent CellContextMenu(Me, e)
        End If

        Me.Refresh()
        ' Arms the drag start; MouseMoveHandler and MouseUpHandler clear it.
        Me.MouseIsDown = True

    End Sub

    Private Sub MouseEnterHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter

        If Form.ActiveForm IsNot Nothing AndAlso "" >= Me.m_ToolTip Then

            Me.tipText.SetToolTip(Me, Me.ToolTip)

            RaiseEvent CellToolTip(Me)

        End If

    End Sub

    ''' <summary>
    ''' A drag starts on the first left-button move after a press on the cell.
    ''' </summary>
    Private Sub MouseMoveHandler(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove

        Dim CellId As Object

        If Me.AllowDrag AndAlso e.Button = Windows.Forms.MouseButtons.Left Then

            If Me.MouseIsDown Then

                CellId = Me.IndexValue
                If CellId IsNot Nothing Then
                    ' With an empty DragDropId the payload is the bare IndexValue text.
                    If Me.DragDropId > "" Then
                        DoDragDrop(Me.DragDropId & "=" & CellId.ToString, DragDropEffects.Move)
                    Else
                        DoDragDrop(CellId.ToString, DragDropEffects.Move)
                    End If
                End If

            End If

            ' Cleared after any left-button move, so each press starts at most one DoDragDrop.
            Me.MouseIsDown = False

        End If

    End Sub

    Private Sub MouseUpHandler(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp

        Me.MouseIsDown = False

    End Sub

    ''' <summary>
    ''' Both resize handles record the starting screen Y; the move handlers compare later cursor
    ''' positions against it.
    ''' </summary>
    Private Sub ResizeMouseDownHandler(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblResizeTop.MouseDown, lblResizeBottom.MouseDown

        Me.m_Resizing = True : Me.m_ResizePosY = Cursor.Position.Y

    End Sub

    ''' <summary>
    ''' Raised only on release, so listeners see the final Beginn and Dauer once rather than on each
    ''' step.
    ''' </summary>
    Private Sub ResizeMouseUpHandler(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblResizeTop.MouseUp, lblResizeBottom.MouseUp

        Me.m_Resizing = False
        RaiseEvent CellUpdate(Me)

    End Sub

    ''' <summary>
    ''' Drags the bottom edge: Dauer changes in whole rows of TimeScale minutes while Beginn stays
    ''' fixed.
    ''' </summary>
    Private Sub ResizeMouseMoveBottom(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblResizeBottom.MouseMove

        If Me.m_Resizing Then

            Dim PosY As Integer = Cursor.Position.Y
            ' Screen coordinates are used, since the control itself moves and resizes during the
            ' drag.
            Dim DiffY As Integer = Math.Abs(PosY - Me.m_ResizePosY)

            ' Nothing happens until the cursor has moved at least one row height.
            If DiffY >= Me.RowHeight Then

                Dim DiffRows As Integer = DiffY \ Me.RowHeight
                Dim DiffMinutes As Integer = DiffRows * Me.TimeScale
                Dim DiffPosY As Integer = DiffRows * Me.RowHeight

                ' E.g. RowHeight 12, TimeScale 15, cursor 30 px down: DiffRows 2, Dauer +30, and
                ' the reference Y moves 24 px, so the remaining 6 px count toward the next step.
                If PosY >= Me.m_ResizePosY Then

                    ' Refuses to extend past midnight, e.g. a start at 1380 with Dauer 45 + 30 =
                    ' 1455 exceeds 1440.
                    If CInt(Me.Beginn.TimeOfDay.TotalMinutes) + Me.Dauer + DiffMinutes > 24 * 60 Then
                        Exit Sub
                    End If

                    Me.Dauer += DiffMinutes
                    Me.m_ResizePosY += DiffPosY

                Else

                    ' Refuses a step that would bring Dauer to zero or below.
                    If Me.Dauer - DiffMinutes <= 0 Then
                        Exit Sub
                    End If

                    Me.Dauer -= DiffMinutes
                    Me.m_ResizePosY -= DiffPosY

                End If

                ' Hidden during the redraw, then brought to the front so the resized cell stays
                ' above overlapping cells.
                Me.Visible = False

                ' Rounds Dauer up to a multiple of TimeScale, e.g. 40 with scale 15 gives (40 +
                ' 14) \ 15 * 15 = 45.
                Me.Dauer = (Me.Dauer + Me.TimeScale - 1) \ Me.TimeScale * Me.TimeScale
                Me.Ende = Me.Beginn.AddMinutes(Me.Dauer)
                Me.Draw()

                Me.BringToFront()
                Me.Visible = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' Drags the top edge: Beginn moves and Dauer changes by the same amount, so the end stays put
    ''' apart from the rounding below.
    ''' </summary>
    Private Sub ResizeMouseMoveTop(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblResizeTop.MouseMove

        If Me.m_Resizing Then

            Dim PosY As Integer = Cursor.Position.Y
            Dim DiffY As Integer = Math.Abs(PosY - Me.m_ResizePosY)

            If DiffY >= Me.RowHeight Then

                Dim DiffRows As Integer = DiffY \ Me.RowHeight
                Dim DiffMinutes As Integer = DiffRows * Me.TimeScale
                Dim DiffPosY As Integer = DiffRows * Me.RowHeight

                ' Moving up starts earlier and lengthens the appointment; moving down starts later
                ' and shortens it.
                If PosY < Me.m_ResizePosY Then

                    ' Beginn may not move before minute 0 of the day.
                    If CInt(Me.Beginn.TimeOfDay.TotalMinutes) - DiffMinutes < 0 Then
                        Exit Sub
                    End If

                    Me.Beginn = Me.Beginn.AddMinutes(-DiffMinutes) : Me.Dauer += DiffMinutes
                    Me.m_ResizePosY -= DiffPosY

                Else

                    If Me.Dauer - DiffMinutes <= 0 Then
                        Exit Sub
                    End If

                    Me.Beginn = Me.Beginn.AddMinutes(DiffMinutes) : Me.Dauer -= DiffMinutes
                    Me.m_ResizePosY += DiffPosY

                End If

                Me.Visible = False

                Me.Dauer = (Me.Dauer + Me.TimeScale - 1) \ Me.TimeScale * Me.TimeScale
                Me.Ende = Me.Beginn.AddMinutes(Me.Dauer)
                ' Unlike a bottom resize, Beginn changed here, so the start row must be recomputed
                ' before Draw.
                Me.RowIndex = Me.Calendar.Grid(Me.ColumnIndex).RowOfMinute(CInt(Me.Beginn.TimeOfDay.TotalMinutes))
                Me.Draw()

                Me.BringToFront()
                Me.Visible = True

            End If

        End If

    End Sub

#End Region

#Region "Procedures: Protected Methods"

    ''' <summary>
    ''' Intentionally left empty: OnPaint fills the whole content area itself.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

    End Sub

    ''' <summary>
    ''' Paints in layers: border, grip with a status bar, background, icons, text for the display
    ''' mode, and the optional count badge.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        Dim gr As Graphics = e.Graphics
        Dim Pen1 As Pen = New Pen(Color.FromArgb(100, 100, 100))
        ' The grip's status bar colour is looked up from the appointment's Status.
        Dim Brush1 As Brush = New SolidBrush(Me.Calendar.AppointmentStati.GetColor(Me.Status))
        Dim TempFont As Font = Nothing
        Dim TerminBreite As Integer
        Dim IconOffsetX As Integer
        Dim GripDivision As Integer
        Dim ContentOffsetX As Integer
        Dim ContentOffsetY As Integer
        Dim ContentHeight As Integer
        Dim ContactOffsetY As Integer
        Dim ContactTop As Integer

        If Me.Status.ToUpper = "GELOESCHT" Then
            TempFont = Me.DeletedFont
        Else
            TempFont = Me.StandardFont
        End If

        ' Uses Me.ContentHeight, which Draw set. Everything is offset by PaintOffset when the
        ' focus panels are shown.
        gr.DrawRectangle(Pen1, 0, Me.PaintOffset, Me.Width - 1, Me.ContentHeight)

        ContentOffsetX = 0
        ContentOffsetY = Me.PaintOffset
        ContentHeight = Me.ContentHeight
        IconOffsetX = CInt(Me.Beginn.TimeOfDay.TotalMinutes) - Me.Calendar.Grid(Me.ColumnIndex)(Me.RowIndex).Minute
        TerminBreite = Me.Calendar.Grid(Me.ColumnIndex).LengthOf(Me.RowIndex, (IconOffsetX + Me.Dauer))
        GripDivision = Me.Calendar.GripWidth
        ' Status bar position and length are scaled from minutes to pixels, e.g. offset 5, Dauer
        ' 30, LengthOf 45 and ContentHeight 60 give top 7 and length 40.
        ContactOffsetY = CInt(Me.Dauer / TerminBreite * ContentHeight)
        ContactTop = CInt(IconOffsetX / TerminBreite * ContentHeight)

        ' The grip is filled white and then overdrawn with the status bar over the part that the
        ' appointment's minutes cover.
        gr.DrawLine(Pen1, GripDivision, Me.PaintOffset, GripDivision, ContentHeight)
        gr.FillRectangle(New SolidBrush(Color.White), ContentOffsetX + 1, ContentOffsetY + 1, GripDivision - 1, ContentHeight - 1)
        gr.FillRectangle(Brush1, ContentOffsetX + 1, ContentOffsetY + ContactTop + 1, GripDivision - 1, ContactOffsetY - 1)
        ' Later fills and text are clipped to the content right of the grip, so long names cannot
        ' overwrite the grip or border.
        gr.SetClip(New RectangleF(GripDivision + 1, ContentOffsetY + 1, Me.Width - GripDivision - 2, ContentHeight - 1))

        ' Activity text width, used to right-align the activity and blank the area behind it.
        Dim intWidthAppServ As Integer = CInt(gr.MeasureString(Me.Leistung, TempFont).Width)

        ' A home visit uses HomeColor unless it is transparent, in which case the appointment
        ' colour is used. An ARGB of 0 falls back to white.
        If Me.Hausbesuch Then

            If CalendarBase.HomeColor.ToArgb = Color.Transparent.ToArgb Then
                If Me.Farbe.ToArgb = 0 Then
                    gr.FillRectangle(Brushes.White, gr.Clip.GetBounds(gr))
                Else
                    gr.FillRectangle(New SolidBrush(Me.Farbe), gr.Clip.GetBounds(gr))
                End If
            Else
                gr.FillRectangle(New SolidBrush(CalendarBase.HomeColor), gr.Clip.GetBounds(gr))
            End If

        Else

            If Me.Farbe.ToArgb = 0 Then
                gr.FillRectangle(New SolidBrush(Color.White), gr.Clip.GetBounds(gr))
            Else
                gr.FillRectangle(New SolidBrush(Me.Farbe), gr.Clip.GetBounds(gr))
            End If

        End If

        ' Icons must be drawn after the background fill and before text, since their width offsets
        ' the text.
        Dim IconWidth = CreateIcons(gr)

        Select Case m_DisplayMode

            Case CellDisplayMode.Standard

                Dim TextA As String = String.Empty
                Dim TextB As String = String.Empty
                Dim TextC As String = String.Empty

                If Me.Calendar.Patient = 0 AndAlso Me.Patient > "" Then

                    TextA = Me.Nachname

                    If Me.ContentHeight >= 30 AndAlso Me.Vorname > "" Then
                        TextA = TextA & ","
                    End If

                ElseIf Me.Gruppe > "" Then

                    TextA = Me.Gruppe

                ElseIf Me.Text > "" Then

                    Dim Index As Integer = Me.Text.IndexOf(ControlChars.CrLf)

                    If Index >= 0 Then
                        TextA = Me.Text.Substring(0, Index)
                    Else
                        TextA = Me.Text
                    End If

                End If

                If Me.Calendar.Patient = 0 AndAlso Me.Patient > "" Then
                    If Me.ContentHeight >= 30 Then TextB = Me.Vorname
                End If

                gr.DrawString(TextA, TempFont, Brushes.Black, IconWidth + 8, 2 + Me.PaintOffset)
                gr.DrawString(TextB, TempFont, Brushes.Black, IconWidth + 8, 16 + Me.PaintOffset)
                ' Blanks a right-aligned area the width of the activity text so that text drawn
                ' there is not mixed with the names.
                gr.FillRectangle(New SolidBrush(Me.Farbe), gr.Clip.GetBounds(gr).Width - intWidthAppServ + GripDivision, Me.PaintOffset, (intWidthAppServ + GripDivision), Me.ContentHeight)

                ' Group cells show the member count, with "/max" when a maximum is set.
                If Me.Gruppe > "" Then
                    Dim TempNumber As Integer = Me.GruppeCount
                    TextC = TempNumber.ToString
                    If Me.GruppeMaximum > 0 Then TextC = TextC & "/" & Me.GruppeMaximum.ToString

                    Dim Size As SizeF = gr.MeasureString(TextC, TempFont)

                    ' Drawn in red when below a set minimum, e.g. count 2, minimum 3, maximum 6
                    ' gives a red "2/6".
                    If Me.GruppeMinimum > 0 AndAlso TempNumber < Me.GruppeMinimum Then
                        gr.DrawString(TextC, TempFont, Brushes.Red, (gr.Clip.GetBounds(gr).Width - Size.Width + GripDivision), 2 + Me.PaintOffset)
                    Else
                        gr.DrawString(TextC, TempFont, Brushes.Black, (gr.Clip.GetBounds(gr).Width - Size.Width + GripDivision), 2 + Me.PaintOffset)
                    End If

                End If

                TextC = Me.Leistung

                If TextC > "" Then
                    TextC = Me.Leistung

                    If Me.Gruppe > "" Then
                        gr.DrawString(TextC, TempFont, Brushes.Black, (gr.Clip.GetBounds(gr).Width - intWidthAppServ + GripDivision), 18 + Me.PaintOffset)
                    Else
                        gr.DrawString(TextC, TempFont, Brushes.Black, (gr.Clip.GetBounds(gr).Width - intWidthAppServ + GripDivision), 2 + Me.PaintOffset)
                    End If

                End If

            Case CellDisplayMode.Custom

                Dim TextA As String = String.Empty
                Dim TextB As String = String.Empty
                Dim TextC As String = String.Empty
                Dim TextD As String = String.Empty

                ' Custom layout collects up to four lines and moves each later line up into any
                ' empty one before it, so no blank lines are drawn.
                If Me.Calendar.Patient = 0 AndAlso Me.Patient > "" Then
                    If CalendarGridCell.m_DisplayLastName Then
                        TextA = Me.Nachname
                        If CalendarGridCell.m_DisplayFirstName AndAlso Me.Vorname > "" Then
                            TextA = TextA & ", " & Me.Vorname
                        End If
                    End If
                ElseIf Me.Gruppe > "" Then
                    TextA = Me.Gruppe
                ElseIf Me.Text > "" Then
                    Dim Index As Integer = Me.Text.IndexOf(ControlChars.CrLf)
                    If Index >= 0 Then
                        TextA = Me.Text.Substring(0, Index)
                    Else
                        TextA = Me.Text
                    End If
                End If

                If CalendarGridCell.m_DisplayTime OrElse CalendarGridCell.m_DisplayActivity Then
                    If CalendarGridCell.m_DisplayTime Then
                        TextB = TextB & Me.Beginn.ToString("HH:mm") & " "
                    End If
                    If CalendarGridCell.m_DisplayActivity Then
                        TextB = TextB & Me.Leistung
                    End If
                    If TextA <= "" Then
                        TextA = TextB
                        TextB = ""
                    End If
                End If

                If Me.Gruppe > "" Then

                    TextC = Me.GruppeCount.ToString
                    If Me.GruppeMaximum > 0 Then
                        TextC = TextC & "/" & Me.GruppeMaximum.ToString
                    End If

                    If TextB <= "" Then
                        TextB = TextC
                        TextC = ""
                    End If

                End If

                ' The appointment text is shown only when DisplayTerminText is set and Text is
                ' non-empty.
                If CalendarGridCell.m_DisplayTerminText AndAlso Me.Text > "" Then
                    TextD = Me.Text
                    ' Typ 1 and 2 texts are dropped when the calendar's Patient is not 0.
                    If Me.Calendar.Patient <> 0 Then
                        Select Case Me.Typ
                            Case 1, 2
                                TextD = ""
                        End Select
                    End If
                    Select Case Me.Typ
                        Case 3, 5
                            Dim Index As Integer = TextD.IndexOf(ControlChars.CrLf)
                            If Index >= 0 Then
                                TextD = TextD.Substring(Index + 2)
                            Else
                                TextD = ""
                            End If
                    End Select
                    TextD = TextD.Replace(ControlChars.CrLf, " ")
                    If TextC = "" Then
                        TextC = TextD
                        TextD = ""
                    End If
                End If

                gr.DrawString(TextA, TempFont, Brushes.Black, IconWidth + 8, Me.PaintOffset + 2)
                gr.DrawString(TextB, TempFont, Brushes.Black, IconWidth + 8, Me.PaintOffset + 16)
                gr.DrawString(TextC, TempFont, Brushes.Black, IconWidth + 8, Me.PaintOffset + 30)
                gr.DrawString(TextD, TempFont, Brushes.Black, IconWidth + 8, Me.PaintOffset + 52)

        End Select

        ' The count badge is drawn in a 14 px square in the bottom-right corner, in a 6.5 pt font.
        If CalendarGridCell.m_DisplayImage Then
            If Me.Font.Size <> 6.5 Then Me.Font = New Font(FontFamily.GenericSansSerif, 6.5, FontStyle.Regular)

            ' Hidden for Number -1, i.e. when the order count was DBNull.
            If Me.Number >= 0 Then

                Dim BrushXImg As Brush
                Dim BrushYImg As Brush

                ' With m_Blanko the colour comes from the thresholds: at or above m_Blanko_Rot
                ' red, at or above m_Blanko_Gelb yellow, otherwise green; the badge shows "B".
                If m_Blanko Then

                    If Me.Number >= m_Blanko_Rot Then
                        BrushXImg = Brushes.White
                        BrushYImg = New SolidBrush(Color.FromArgb(187, 17, 0))
                    ElseIf Me.Number >= m_Blanko_Gelb Then
                        BrushXImg = Brushes.Black
                        BrushYImg = New SolidBrush(Color.FromArgb(245, 238, 39))
                    Else
                        BrushXImg = Brushes.White
                        BrushYImg = New SolidBrush(Color.FromArgb(68, 136, 0))
                    End If

                Else

                    ' Otherwise the colour comes from Number against Total, e.g. Total 10: 10 red,
                    ' 9 orange, 2 to 8 gray, 1 green, 0 gray with NullNumber.
                    If Me.Number >= Me.Total Then
                        BrushXImg = Brushes.White
                        BrushYImg = New SolidBrush(Color.FromArgb(187, 17, 0))
                    ElseIf Me.Number >= Me.Total - 1 Then
                        BrushXImg = Brushes.White
                        BrushYImg = New SolidBrush(Color.FromArgb(238, 119, 17))
                    ElseIf Me.Number > 1 Then
                        BrushXImg = Brushes.Black
                        BrushYImg = New SolidBrush(Color.FromArgb(221, 221, 221))
                    ElseIf Me.Number = 1 Then
                        BrushXImg = Brushes.White
                        BrushYImg = New SolidBrush(Color.FromArgb(68, 136, 0))
                    Else
                        BrushXImg = Brushes.Black
                        BrushYImg = New SolidBrush(Color.FromArgb(221, 221, 221))
                    End If

                End If

                ' Subtracting PaintOffset keeps the badge above panBottom when focused, since
                ' Height includes both panels.
                Dim XImg As Integer = Me.Width - 14
                Dim YImg As Integer = Me.Height - 14 - Me.PaintOffset

                gr.FillRectangle(BrushYImg, New Rectangle(XImg, YImg, 14, 14))
                gr.DrawRectangle(New Pen(Color.FromArgb(100, 100, 100)), New Rectangle(XImg, YImg, 14, 14))

                ' Two-digit numbers start 1 px in, single digits 4 px in, for rough centring.
                If m_Blanko Then
                    gr.DrawString("B", Me.Font, BrushXImg, XImg + 3, YImg + 1)
                ElseIf Me.Number >= 10 Then
                    gr.DrawString(Me.Number.ToString, Me.Font, BrushXImg, XImg + 1, YImg + 1)
                ElseIf Me.Number > 0 Then
                    gr.DrawString(Me.Number.ToString, Me.Font, BrushXImg, XImg + 4, YImg + 1)
                Else
                    gr.DrawString(Me.NullNumber, Me.Font, BrushXImg, XImg + 4, YImg + 1)
                End If

            End If

        End If

    End Sub

#End Region

#End Region

End Class
