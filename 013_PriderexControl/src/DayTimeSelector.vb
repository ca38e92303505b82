' Implements a user control with a seven-by-five grid of check boxes, one column per weekday and
' one row per day-time slot, that the user fills in by clicking and dragging. The five slots have
' built-in begin and end times, which the Load handler replaces with values read from the
' ST_AUSWAHL table and shows in labels. The mouse handlers share a drag state: MouseDown sets it,
' MarkBox applies it to each box the pointer reaches, and MouseUp clears it. The Available
' properties then answer whether a weekday and slot, or a concrete date and time, is selected,
' treating an empty grid as no restriction.
Imports Priderex.Common.DbCommand

Public Class DayTimeSelector
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Builds the check-box grid in code after InitializeComponent, so panBoxes must already exist,
    ''' then fills in the default slot times.
    ''' </summary>
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Dim i As Integer
        For i = 0 To 6
            Dim j As Integer
            For j = 0 To 4
                Dim tmpCheckBox As New CheckBox
                With tmpCheckBox
                    .CheckAlign = ContentAlignment.MiddleCenter
                    .Size = New Size(32, 20)
                    ' Column i is the weekday and row j is the slot, with a 32-pixel column pitch
                    ' and 24-pixel row pitch; for example, Sunday evening (i=6, j=4) sits at (197,
                    ' 104) inside panBoxes.
                    .Location = New Point(i * 32 + 5, j * 24 + 8)
                    m_Box(i, j) = tmpCheckBox
                    panBoxes.Controls.Add(tmpCheckBox)
                    ' Every box shares the same handlers, which identify the box through sender,
                    ' so drag-painting and the checked count work the same for all 35 boxes.
                    AddHandler .MouseDown, AddressOf CheckBox_MouseDown
                    AddHandler .MouseUp, AddressOf CheckBox_MouseUp
                    AddHandler .MouseEnter, AddressOf CheckBox_MouseEnter
                    AddHandler .MouseMove, AddressOf CheckBox_MouseMove
                    AddHandler .MouseLeave, AddressOf CheckBox_MouseLeave
                    AddHandler .CheckedChanged, AddressOf CheckBox_CheckChanged
                End With
            Next
        Next

        'Standardeinstellungen der eingebauten Standarduhrzeiten
        m_BeginTime(0) = New DateTime(1900, 1, 1, 0, 0, 0)
        m_BeginTime(1) = New DateTime(1900, 1, 1, 9, 0, 0)
        m_BeginTime(2) = New DateTime(1900, 1, 1, 12, 0, 0)
        m_BeginTime(3) = New DateTime(1900, 1, 1, 14, 0, 0)
        m_BeginTime(4) = New DateTime(1900, 1, 1, 17, 0, 0)

        ' Each slot ends where the next begins, so together they cover the day; ends are exclusive
        ' in the lookups, so a time after 23:59:59 falls in no slot.
        m_EndTime(0) = New DateTime(1900, 1, 1, 9, 0, 0)
        m_EndTime(1) = New DateTime(1900, 1, 1, 12, 0, 0)
        m_EndTime(2) = New DateTime(1900, 1, 1, 14, 0, 0)
        m_EndTime(3) = New DateTime(1900, 1, 1, 17, 0, 0)
        m_EndTime(4) = New DateTime(1900, 1, 1, 23, 59, 59)
    End Sub

#End Region

    ''' <summary>
    ''' Describes the drag in progress: None means no button is held, and Checked or Unchecked is
    ''' the value being painted onto boxes.
    ''' </summary>
    Private Enum CheckState
        None
        Checked
        Unchecked
    End Enum

    ''' <summary>
    ''' Indexed as (weekday, slot), which matches WeekDay and DayTimeName values cast to integers.
    ''' </summary>
    Private m_Box(,) As CheckBox = New CheckBox(7, 5) {}
    ''' <summary>
    ''' Only the time-of-day part of these dates is used; the 1900-01-01 date part is ignored by
    ''' every comparison.
    ''' </summary>
    Private m_BeginTime() As Date = New Date(4) {}
    Private m_EndTime() As Date = New Date(4) {}
    ''' <summary>
    ''' The box currently highlighted in silver, so the next move can restore its colour.
    ''' </summary>
    Private m_LastColored As System.Windows.Forms.Control
    Private m_MultiCheckState As CheckState
    ''' <summary>
    ''' Kept in step by CheckBox_CheckChanged; while it is zero, Available reports every slot as
    ''' free.
    ''' </summary>
    Private m_CheckedCount As Integer = 0
    Private m_ShowWeekend As WeekendDisplay = WeekendDisplay.DontShowWeekend


    Public Enum DayTimeName
        Morning
        Beforenoon
        Highnoon
        Afternoon
        Evening
    End Enum

    ''' <summary>
    ''' Order matches the grid columns, with Monday as column 0, which the DayOfWeek conversion in
    ''' Available depends on.
    ''' </summary>
    Public Enum WeekDay
        Monday
        Tuesday
        Wednesday
        Thursday
        Friday
        Saturday
        Sunday
    End Enum

    Public Enum WeekendDisplay
        DontShowWeekend
        ShowSaturday
        ShowSaturdayAndSunday
    End Enum

    Public Enum HorizontalDocking
        DockLeft
        DockRight
    End Enum

    ''' <summary>
    ''' In design mode the database is not queried, so the designer shows the built-in times and
    ''' leaves the labels as they are.
    ''' </summary>
    Private Sub DayTimeSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not DesignMode Then
            'Standarduhrzeiten aus Datenbank holen
            Try
                ' Each query reads one begin or end value. A non-empty result is converted
                ' implicitly from string to Date and overwrites the default; otherwise the default
                ' stays.
                Dim wert As String = ExecuteScalar("SELECT MAX(AUS_WERT) FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'DayTimeBegin' AND AUS_NAME ='Morning'", True).ToString
                If wert > "" Then m_BeginTime(0) = wert

                wert = ExecuteScalar("SELECT MAX(AUS_WERT) FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'DayTimeEnd' AND AUS_NAME ='Morning'", True).ToString
                If wert > "" Then m_EndTime(0) = wert

                wert = ExecuteScalar("SELECT MAX(AUS_WERT) FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'DayTimeBegin' AND AUS_NAME ='BeforeNoon'", True).ToString
                If wert > "" Then m_BeginTime(1) = wert

                wert = ExecuteScalar("SELECT MAX(AUS_WERT) FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'DayTimeEnd' AND AUS_NAME ='BeforeNoon'", True).ToString
                If wert > "" Then m_EndTime(1) = wert

                wert = ExecuteScalar("SELECT MAX(AUS_WERT) FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'DayTimeBegin' AND AUS_NAME ='HighNoon'", True).ToString
                If wert > "" Then m_BeginTime(2) = wert

                wert = ExecuteScalar("SELECT MAX(AUS_WERT) FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'DayTimeEnd' AND AUS_NAME ='HighNoon'", True).ToString
                If wert > "" Then m_EndTime(2) = wert

                wert = ExecuteScalar("SELECT MAX(AUS_WERT) FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'DayTimeBegin' AND AUS_NAME ='AfterNoon'", True).ToString
                If wert > "" Then m_BeginTime(3) = wert

                wert = ExecuteScalar("SELECT MAX(AUS_WERT) FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'DayTimeEnd' AND AUS_NAME ='AfterNoon'", True).ToString
                If wert > "" Then m_EndTime(3) = wert

                wert = ExecuteScalar("SELECT MAX(AUS_WERT) FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'DayTimeBegin' AND AUS_NAME ='Evening'", True).ToString
                If wert > "" Then m_BeginTime(4) = wert

                wert = ExecuteScalar("SELECT MAX(AUS_WERT) FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'DayTimeEnd' AND AUS_NAME ='Evening'", True).ToString
                If wert > "" Then m_EndTime(4) = wert
            Catch ex As Exception
                ' A failed query or conversion jumps here, so values assigned before the failure
                ' are kept, while the rest keep their defaults.
                MsgBox("Der Wert für Tageszeiten konnte nicht verwendet werden.")
            End Try

            ' Runs after the database step whether or not it failed, so the labels always show the
            ' times actually in use.
            LoadTimeLabels()
        End If
    End Sub

    ''' <summary>
    ''' Shows each slot as "begin - end" in the current culture's short time format, for example
    ''' "09:00 - 12:00" for the default Beforenoon slot.
    ''' </summary>
    Private Sub LoadTimeLabels()
        lblMorgensUhrzeit.Text = m_BeginTime(DayTimeName.Morning).ToShortTimeString & " - " & m_EndTime(DayTimeName.Morning).ToShortTimeString
        lblVormittagsUhrzeit.Text = m_BeginTime(DayTimeName.Beforenoon).ToShortTimeString & " - " & m_EndTime(DayTimeName.Beforenoon).ToShortTimeString
        lblMittagsUhrzeit.Text = m_BeginTime(DayTimeName.Highnoon).ToShortTimeString & " - " & m_EndTime(DayTimeName.Highnoon).ToShortTimeString
        lblNachmittagsUhrzeit.Text = m_BeginTime(DayTimeName.Afternoon).ToShortTimeString & " - " & m_EndTime(DayTimeName.Afternoon).ToShortTimeString
        lblAbendsUhrzeit.Text = m_BeginTime(DayTimeName.Evening).ToShortTimeString & " - " & m_EndTime(DayTimeName.Evening).ToShortTimeString
    End Sub

    Private Sub DayTimeSelector_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        SnapToGrid()
    End Sub

    ''' <summary>
    ''' Flips the clicked box and records its new state as the paint value, so dragging sets other
    ''' boxes to match the first one instead of toggling them.
    ''' </summary>
    Private Sub CheckBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        DirectCast(sender, CheckBox).Checked = Not DirectCast(sender, CheckBox).Checked

        If DirectCast(sender, CheckBox).Checked Then
            m_MultiCheckState = CheckState.Checked
        Else
            m_MultiCheckState = CheckState.Unchecked
        End If

        MarkBox(DirectCast(sender, CheckBox))
    End Sub

    ''' <summary>
    ''' Paints the box under the release, then ends the drag so later hovering changes nothing.
    ''' </summary>
    Private Sub CheckBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MarkBox(DirectCast(sender, CheckBox))
        m_MultiCheckState = CheckState.None
    End Sub

    Private Sub CheckBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        MarkBox(DirectCast(sender, CheckBox))
    End Sub

    ''' <summary>
    ''' While the button is held, the pressed box keeps receiving mouse events, so the box actually
    ''' under the pointer is found by hit-testing panBoxes.
    ''' </summary>
    Private Sub CheckBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim tmpSender As CheckBox = DirectCast(sender, CheckBox)
        ' Converts the event position from the sender's coordinates into those of panBoxes'
        ' parent; for example, e.X = 10 on Tuesday's box (Left 37) gives 47 plus panBoxes.Left.
        Dim globalLocation As New Point(e.X + tmpSender.Left + tmpSender.Parent.Left, e.Y + tmpSender.Top + tmpSender.Parent.Top)

        ' Subtracting panBoxes' offset gives panel coordinates again; x = 47 falls in column 1 (37
        ' to 69), so Tuesday's box is found.
        Dim currentControl As System.Windows.Forms.Control = panBoxes.GetChildAtPoint(New Point(globalLocation.X - panBoxes.Left, globalLocation.Y - panBoxes.Top))
        If TypeOf currentControl Is CheckBox Then
            If m_LastColored IsNot Nothing Then
                m_LastColored.BackColor = BackColor
            End If
            currentControl.BackColor = Color.Silver
            m_LastColored = currentControl
            MarkBox(DirectCast(currentControl, CheckBox))
        End If
    End Sub

    ''' <summary>
    ''' Paints the box being left, then removes its hover highlight by resetting it to the control's
    ''' own background colour.
    ''' </summary>
    Private Sub CheckBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        MarkBox(DirectCast(sender, CheckBox))
        DirectCast(sender, CheckBox).BackColor = BackColor
    End Sub

    ''' <summary>
    ''' Changes nothing when no drag is in progress, so ordinary hovering never changes a box.
    ''' </summary>
    Private Sub MarkBox(ByVal sender As CheckBox)
        If m_MultiCheckState = CheckState.Checked Then
            sender.Checked = True
        ElseIf m_MultiCheckState = CheckState.Unchecked Then
            sender.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Every change of Checked, from the mouse or from MarkBox, adjusts the count; MarkBox setting
    ''' a box to the value it already has raises no change and leaves the count as it is.
    ''' </summary>
    Private Sub CheckBox_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If DirectCast(sender, CheckBox).Checked Then
            m_CheckedCount += 1
        Else
            m_CheckedCount -= 1
        End If
    End Sub

    ''' <summary>
    ''' Changing which weekend days are shown resizes the control at once through SnapToGrid.
    ''' </summary>
    Public Property ShowWeekend() As WeekendDisplay
        Get
            Return m_ShowWeekend
        End Get
        Set(ByVal value As WeekendDisplay)
            m_ShowWeekend = value
            SnapToGrid()
        End Set
    End Property

    ''' <summary>
    ''' Default indexer, so selector(DayTimeName.Evening) returns the Evening begin time.
    ''' </summary>
    Default Public ReadOnly Property BeginnTime(ByVal dayTime As DayTimeName) As DateTime
        Get
            Return m_BeginTime(dayTime)
        End Get
    End Property

    ReadOnly Property EndTime(ByVal dayTime As DayTimeName) As DateTime
        Get
            Return m_EndTime(dayTime)
        End Get
    End Property

    ''' <summary>
    ''' Finds the first slot, scanning from Morning, where begin &lt;= time &lt; end, then checks
    ''' that weekday and slot; for example, Wednesday 10:30 with default times gives slot 1.
    ''' </summary>
    ReadOnly Property Available(ByVal dayTime As Date) As Boolean
        Get
            ' DayOfWeek counts Sunday as 0; adding 6 and taking mod 7 gives Monday 0 and Sunday
            ' (0+6) mod 7 = 6, matching WeekDay.
            Dim tmpDay As WeekDay = (CInt(dayTime.DayOfWeek) + 6) Mod 7
            Dim i As Integer
            For i = 0 To 4
                If dayTime.TimeOfDay.Ticks >= Me.BeginnTime(i).TimeOfDay.Ticks And dayTime.TimeOfDay.Ticks < Me.EndTime(i).TimeOfDay.Ticks Then
                    Return Me.Available(tmpDay, i)
                End If
            Next
            ' Reached when the time lies in no slot, for example the last second after 23:59:59
            ' with the default times.
            Return False
        End Get
    End Property

    ReadOnly Property Available(ByVal day As WeekDay, ByVal dayTime As DayTimeName) As Boolean
        Get
            ' An empty grid means nothing was restricted, so every day and slot counts as free.
            If m_CheckedCount = 0 Then
                Return True
            Else
                Return m_Box(day, dayTime).Checked
            End If
        End Get
    End Property

    ''' <summary>
    ''' The getter reports DockRight for any Dock value other than Left. The setter puts the name
    ''' and time panels on opposite sides and aligns each label's text away from its panel's docked
    ''' edge.
    ''' </summary>
    Public Property LabelDock() As HorizontalDocking
        Get
            If panDayTimeNames.Dock = DockStyle.Left Then
                Return HorizontalDocking.DockLeft
            Else
                Return HorizontalDocking.DockRight
            End If
        End Get
        Set(ByVal value As HorizontalDocking)
            If value = HorizontalDocking.DockLeft Then
                panDayTimeNames.Dock = DockStyle.Left
                panTimeValues.Dock = DockStyle.Right
                lblMorgens.TextAlign = ContentAlignment.MiddleRight
                lblVormittags.TextAlign = ContentAlignment.MiddleRight
                lblMittags.TextAlign = ContentAlignment.MiddleRight
                lblNachmittag.TextAlign = ContentAlignment.MiddleRight
                lblAbends.TextAlign = ContentAlignment.MiddleRight
                lblMorgensUhrzeit.TextAlign = ContentAlignment.MiddleLeft
                lblVormittagsUhrzeit.TextAlign = ContentAlignment.MiddleLeft
                lblMittagsUhrzeit.TextAlign = ContentAlignment.MiddleLeft
                lblNachmittagsUhrzeit.TextAlign = ContentAlignment.MiddleLeft
                lblAbendsUhrzeit.TextAlign = ContentAlignment.MiddleLeft
            Else
                panDayTimeNames.Dock = DockStyle.Right
                panTimeValues.Dock = DockStyle.Left
                lblMorgens.TextAlign = ContentAlignment.MiddleLeft
                lblVormittags.TextAlign = ContentAlignment.MiddleLeft
                lblMittags.TextAlign = ContentAlignment.MiddleLeft
                lblNachmittag.TextAlign = ContentAlignment.MiddleLeft
                lblAbends.TextAlign = ContentAlignment.MiddleLeft
                lblMorgensUhrzeit.TextAlign = ContentAlignment.MiddleRight
                lblVormittagsUhrzeit.TextAlign = ContentAlignment.MiddleRight
                lblMittagsUhrzeit.TextAlign = ContentAlignment.MiddleRight
                lblNachmittagsUhrzeit.TextAlign = ContentAlignment.MiddleRight
                lblAbendsUhrzeit.TextAlign = ContentAlignment.MiddleRight
            End If
        End Set
    End Property

    ''' <summary>
    ''' Scans from Evening down to Morning, so where configured slots overlap the later slot wins,
    ''' unlike Available, which scans upward.
    ''' </summary>
    Public Function GetDayTimeName(ByVal time As Date) As String
        Dim i As Integer
        For i = 4 To 0 Step -1
            If time.TimeOfDay.Ticks >= Me.BeginnTime(i).TimeOfDay.Ticks And time.TimeOfDay.Ticks < Me.EndTime(i).TimeOfDay.Ticks Then
                Select Case i
                    Case DayTimeName.Morning
                        Return "Morgens"
                    Case DayTimeName.Beforenoon
                        Return "Vormittags"
                    Case DayTimeName.Highnoon
                        Return "Mittags"
                    Case DayTimeName.Afternoon
                        Return "Nachmittags"
                    Case DayTimeName.Evening
                        Return "Abends"
                End Select
            End If
        Next
        ' Returned when no slot contains the time.
        Return "None"
    End Function

    ''' <summary>
    ''' Sets the width from the two label panels plus the right edge of the last shown day label,
    ''' plus twice Monday's left offset as equal margins on both sides; the height is fixed at 168.
    ''' </summary>
    Private Sub SnapToGrid()
        Select Case m_ShowWeekend
            Case WeekendDisplay.DontShowWeekend
                Width = panDayTimeNames.Width + panTimeValues.Width + lblFreitag.Left + lblFreitag.Width + lblMontag.Left + lblMontag.Left
            Case WeekendDisplay.ShowSaturday
                Width = panDayTimeNames.Width + panTimeValues.Width + lblSamstag.Left + lblSamstag.Width + lblMontag.Left + lblMontag.Left
            Case WeekendDisplay.ShowSaturdayAndSunday
                Width = panDayTimeNames.Width + panTimeValues.Width + lblSonntag.Left + lblSonntag.Width + lblMontag.Left + lblMontag.Left
        End Select
        Height = 168
    End Sub

End Class
