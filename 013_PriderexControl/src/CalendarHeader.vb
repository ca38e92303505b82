' Paints a calendar header strip with one column per row of ColumnDataTable: a date and column
' label, a colored band, and a bottom row of clickable cells for entries that span that column's
' day. OnPaint picks a date format and a label style by measuring sample text against ColumnWidth,
' then draws three rows per column. Cells are created, wired to handlers and added as child
' controls only while m_Invalid is set; property setters and Refresh set it, and the end of a
' paint clears it. Cell clicks go through SelectedIndex, which redraws the old and new selections
' and may raise SelectedIndexChanged. Without column data, DesignPaint draws a single placeholder
' column instead.
Imports System.ComponentModel
Imports Priderex.Common

Public Class CalendarHeader
    Inherits CalendarBase

    Private m_ColumnWidth As Integer = 50
    Private m_HeaderColor As Color = Color.Gray
    ''' <summary>
    ''' Fill brush for the band in row 1, shared by both paint paths; the HeaderColor setter
    ''' disposes and replaces it, and Dispose releases it.
    ''' </summary>
    Private m_HeaderBrush As SolidBrush = New SolidBrush(m_HeaderColor)
    ''' <summary>
    ''' Set when cell geometry may have changed; the next OnPaint then calls Clear and re-creates
    ''' the header cells. OnPaint resets it to False once the new cells are added as controls.
    ''' </summary>
    Private m_Invalid As Boolean
    Private m_LabelSize As Size = New Size(50, 30)
    Private m_RowHeight As Integer = 25
    Private m_ScrollWidth As Integer = 0

    Public Sub New()

        SetStyle(ControlStyles.Selectable, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
    End Sub

    <Browsable(False), DefaultValue(GetType(Integer), "50")> _
       Public Property ColumnWidth As Integer
        Get
            Return m_ColumnWidth
        End Get
        Set(ByVal Value As Integer)
            ' Only a real change marks the cells for rebuild, so setting the same width again on
            ' every layout pass costs no rebuild.
            If Value <> m_ColumnWidth Then
                m_ColumnWidth = Value
                m_Invalid = True
            End If
        End Set
    End Property

    <DefaultValue(GetType(Color), "Gray")> _
    Public Property HeaderColor() As Color
        Get
            Return m_HeaderColor
        End Get
        Set(ByVal value As Color)
            m_HeaderColor = value
            m_HeaderBrush.Dispose()
            m_HeaderBrush = New SolidBrush(m_HeaderColor)
        End Set
    End Property

    <DefaultValue(GetType(Integer), "30")> _
    Public Property LabelHeight() As Integer
        Get
            Return m_LabelSize.Height
        End Get
        Set(ByVal Value As Integer)
            ' Unlike LabelWidth and RowHeight, this setter leaves m_Invalid alone, so existing
            ' cells keep their old positions until something else triggers a rebuild.
            m_LabelSize.Height = Value
        End Set
    End Property

    <DefaultValue(GetType(Integer), "50")> _
    Public Property LabelWidth() As Integer
        Get
            Return m_LabelSize.Width
        End Get
        Set(ByVal Value As Integer)
            m_LabelSize.Width = Value
            m_Invalid = True
        End Set
    End Property

    <DefaultValue(GetType(Integer), "25")> _
    Public Property RowHeight() As Integer
        Get
            Return m_RowHeight
        End Get
        Set(ByVal Value As Integer)
            m_RowHeight = Value
            m_Invalid = True
        End Set
    End Property

    <Browsable(False)> _
    Public WriteOnly Property ScrollWidth() As Integer
        Set(ByVal value As Integer)
            ' Width of the frame drawn to the right of the columns; zero means no such frame is
            ' drawn.
            m_ScrollWidth = value
        End Set
    End Property

    <Browsable(False), DefaultValue(GetType(CalendarCell), "")> _
    Public Overrides ReadOnly Property SelectedCells() As ArrayList
        Get
            ' Fills the base list lazily: when an index is set but nothing is collected yet, every
            ' cell whose IndexValue matches it as a string is added. Repeated reads return the
            ' same list without searching again.
            If Not SelectedIndex Is Nothing AndAlso MyBase.SelectedCells.Count = 0 Then
                For Each cell As CalendarCell In Cells.Values
                    If cell.IndexValue.ToString = SelectedIndex.ToString Then
                        MyBase.SelectedCells.Add(cell)
                    End If
                Next
            End If
            Return MyBase.SelectedCells
        End Get
    End Property

    <Browsable(False), DefaultValue(GetType(Object), "")> _
    Public Overrides Property SelectedIndex() As Object
        Get
            Return (MyBase.SelectedIndex)
        End Get
        Set(ByVal Value As Object)
            ' The old selection is redrawn only when an index was set and the new value is Nothing
            ' or differs as a string. The base index is cleared first, so each old cell redraws
            ' while no index is set.
            If Not MyBase.SelectedIndex Is Nothing AndAlso (Value Is Nothing OrElse MyBase.SelectedIndex.ToString <> Value.ToString) Then
                MyBase.SelectedIndex = Nothing
                For Each cell As CalendarCell In MyBase.SelectedCells
                    cell.Draw()
                Next
            End If
            MyBase.SelectedIndex = Value
            ' Clearing the list makes the SelectedCells read below search the cells again for the
            ' new index.
            MyBase.SelectedCells.Clear()
            If Not MyBase.SelectedIndex Is Nothing Then
                For Each cell As CalendarCell In SelectedCells
                    cell.Draw()
                Next
            End If
            ' NotifySelectedIndexChanged comes from the base class; when it is False the selection
            ' changes and redraws without raising the event.
            If NotifySelectedIndexChanged Then
                RaiseEvent SelectedIndexChanged(Me, MyBase.SelectedIndex)
            End If
        End Set
    End Property


    Public Overrides Sub Refresh()
        ' Forces the next paint to rebuild all cells rather than reuse them.
        m_Invalid = True
        MyBase.Refresh()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base dispose still paints through Refresh, so the brush goes after it.
        MyBase.Dispose(disposing)
        If disposing Then m_HeaderBrush.Dispose()
    End Sub

    Public Event AppointmentContextMenu(ByVal cell As CalendarCell, ByVal e As MouseEventArgs)
    Public Event AppointmentDoubleClick(ByVal value As Object)
    Public Event SelectedIndexChanged(ByVal sender As CalendarBase, ByVal value As Object)

#Region " Paint "
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' With no column table or zero columns, DesignPaint draws the placeholder instead. This
        ' exit comes before SuspendLayout, so there is no unpaired suspend.
        If ColumnDataTable Is Nothing OrElse Columns = 0 Then DesignPaint(e) : Exit Sub

        SuspendLayout()

        Dim g As Graphics = e.Graphics
        Dim brush As SolidBrush = New SolidBrush(ForeColor)
        Dim pen As Pen = New Pen(ForeColor)

        Dim z As SizeF
        Dim dtFormat As Integer = 0

        ' Finds the longest date style whose sample fits one column. For example, if only the
        ' third sample fits, dtFormat ends at 2 and dates print as weekday, day and abbreviated
        ' month. If even the shortest sample is too wide, dtFormat 5 prints just day.month.
        z = g.MeasureString("Donnerstag, 31. September 2003", Font)
        If z.Width > ColumnWidth Then
            dtFormat = 1
            z = g.MeasureString("Donnerstag, 31. September", Font)
            If z.Width > ColumnWidth Then
                dtFormat = 2
                z = g.MeasureString("Donnerstag, 31. Sep", Font)
                If z.Width > ColumnWidth Then
                    dtFormat = 3
                    z = g.MeasureString("Mo, 31. Sep", Font)
                    If z.Width > ColumnWidth Then
                        dtFormat = 4
                        z = g.MeasureString("Mo, 31", Font)
                        If z.Width > ColumnWidth Then
                            dtFormat = 5
                        End If
                    End If
                End If
            End If
        End If

        Dim lblFormat As Integer = 0, currentSort As String, currentHeader As String
        ' If any single column's sort and task label is wider than ColumnWidth, lblFormat becomes
        ' 1 and every column shows ColumnShortMember instead of ColumnNameMember.
        For Each Row As DataRow In ColumnDataTable.Rows
            currentSort = DataConvert.ReadString(Row(ColumnNameMember))
            currentHeader = DataConvert.ReadString(Row(ColumnTaskNameMember))
            If currentHeader > "" Then
                z = g.MeasureString(currentSort & " - " & currentHeader, Font)
            Else
                z = g.MeasureString(currentSort, Font)
            End If
            If z.Width > ColumnWidth Then
                lblFormat = 1
                Exit For
            End If
        Next

        ' With no cells at all, a rebuild is forced even if no property changed, so the first
        ' paint with data creates them.
        If Cells.Count = 0 Then m_Invalid = True

        If m_Invalid Then
            Clear()
        End If

        Dim currDay As DateTime
        ' di 0 draws the date and label text, di 1 the colored band below the labels, and di 2 the
        ' entry cells anchored at the bottom of the control.
        For di As Integer = 0 To 2 'different rows
            Dim currColPos As Integer = -1
            Dim columnIndex As Integer = -1
            For Each Row As DataRow In ColumnDataTable.Rows
                columnIndex += 1
                Dim columnInfo As CalendarColumnInfo = GetColumnInfo(columnIndex)
                currDay = columnInfo.Date
                currColPos += 1

                ' Skips any column whose right edge would pass Width. With ColumnWidth 50 and
                ' Width 180, positions 0 to 2 are drawn (3 × 50 = 150) and position 3 is skipped
                ' (4 × 50 = 200).
                If (currColPos + 1) * ColumnWidth > Width OrElse (di * RowHeight) > Height Then Continue For

                ' Columns start right of the label area; with LabelWidth 50 and ColumnWidth 50,
                ' position 2 starts at x = 150.
                Dim x As Integer = LabelWidth + currColPos * ColumnWidth
                Select Case di
                    Case 0
                        Dim rc As RectangleF = New RectangleF(x, 2, ColumnWidth, LabelHeight - 4)
                        Dim s As String
                        Dim sf As StringFormat = New StringFormat
                        Select Case dtFormat
                            Case 0 : s = currDay.ToLongDateString
                            Case 1 : s = currDay.ToString("dddd") & ", " & currDay.Day & ". " & currDay.ToString("MMMM")
                            Case 2 : s = currDay.ToString("dddd") & ", " & currDay.Day & ". " & currDay.ToString("MMM")
                            Case 3 : s = currDay.ToString("ddd") & ", " & currDay.Day & ". " & currDay.ToString("MMM")
                            Case 4 : s = currDay.ToString("ddd") & ", " & currDay.Day
                            Case Else : s = currDay.Day & "." & currDay.Month
                        End Select
                        sf.Alignment = StringAlignment.Center
                        Dim sortInfo As String = DataConvert.ReadString(Row(ColumnTaskNameMember))
                        If lblFormat > 0 Then
                            s &= vbNewLine & DataConvert.ReadString(Row(ColumnShortMember))
                        Else
                            s &= vbNewLine & DataConvert.ReadString(Row(ColumnNameMember))
                        End If
                        If sortInfo > "" Then s &= " - " & sortInfo
                        g.DrawString(s, Font, brush, rc, sf)
                        ' Short divider at the column's left edge, from half the label height down
                        ' to the band.
                        g.DrawLine(pen, x, LabelHeight \ 2, x, LabelHeight)
                    Case 1
                        g.FillRectangle(m_HeaderBrush, x, LabelHeight, ColumnWidth, RowHeight)
                        g.DrawRectangle(pen, x, LabelHeight, ColumnWidth, RowHeight)
                    Case 2
                        ' A pending NewSelectedIndex is written straight to the base property,
                        ' bypassing this class's setter, so no redraw or event happens here. The
                        ' event is raised once at the end of OnPaint.
                        If Not NewSelectedIndex Is Nothing Then
                            MyBase.SelectedIndex = NewSelectedIndex
                        End If
                        Dim r As Rectangle = New Rectangle(x, Height - RowHeight, ColumnWidth, RowHeight)
                        Dim drList As ArrayList = New ArrayList
                        Dim empCurr As Integer = DataConvert.ReadInteger(columnInfo.Employee)
                        Dim roomCurr As Integer = DataConvert.ReadInteger(columnInfo.Room)
                        Dim deviceCurr As Integer = DataConvert.ReadInteger(columnInfo.Device)
                        Dim patientCurr As Integer = DataConvert.ReadInteger(columnInfo.Patient)
                        For Each dRow As DataRow In DataTable.Rows
                            Dim currStart As DateTime = DataConvert.ReadDateTime(dRow(StartTimeMember))
                            Dim currEnd As DateTime = DataConvert.ReadDateTime(dRow(EndTimeMember))
                            Dim currDuration As Integer = DataConvert.ReadInteger(dRow(DurationMember))
                            Dim currStatus As String = DataConvert.ReadString(dRow(StatusMember))
                            ' Keeps only rows lying inside this column's day, with a duration of
                            ' exactly 1440 and a status other than the literal "GELOESCHT".
                            If Not (currStart < currDay OrElse currEnd > currDay.AddDays(1) OrElse currDuration <> 1440 OrElse currStatus = "GELOESCHT") Then

                                Dim empRecord As Integer = DataConvert.ReadInteger(dRow(EmployeeMember))
                                Dim roomRecord As Integer = DataConvert.ReadInteger(dRow(RoomMember))
                                Dim deviceRecord As Integer = DataConvert.ReadInteger(dRow(DeviceMember))
                                Dim patientRecord As Integer = DataConvert.ReadInteger(dRow(PatientMember))

                                ' A row belongs to the column when any positive employee, room,
                                ' device or patient id equals the column's own id. Zero ids never
                                ' match.
                                If (empRecord > 0 AndAlso empRecord = empCurr) OrElse _
                                   (roomRecord > 0 AndAlso roomRecord = roomCurr) OrElse _
                                   (deviceRecord > 0 AndAlso deviceRecord = deviceCurr OrElse _
                                    patientRecord > 0 AndAlso patientRecord = patientCurr) Then
                                    drList.Add(dRow)
                                End If
                            End If
                        Next

                        Dim currEmp As Integer = 0
                        Dim rect As Rectangle

                        rect = New Rectangle(r.Location, r.Size)
                        ' Shrinks the slot by 2 pixels on each side and 3 on top and bottom. With
                        ' ColumnWidth 50 and RowHeight 25, that leaves 46 × 19.
                        rect.Inflate(-2, -3)
                        ' Cells are created only during a rebuild; on other paints the cells from
                        ' the last rebuild stay as child controls and draw themselves.
                        If m_Invalid Then
                        For Each dRow As DataRow In drList
                            Dim index As Object = dRow(IndexMember)

                            ' Splits the slot evenly among the matching rows. With 3 rows and
                            ' width 46, widths are 46/3 = 15.33 rounded to 15, and offsets are 0,
                            ' 15 and 31 (30.67 rounded). Inflate then trims 1 pixel from each
                            ' side.
                            Dim rAppointment As Rectangle = New Rectangle(rect.X + currEmp / drList.Count * rect.Width, rect.Y, rect.Width / drList.Count, rect.Height)
                            rAppointment.Inflate(-1, 0)

                            Dim cell As CalendarHeaderCell = New CalendarHeaderCell(Me, dRow, columnIndex, rAppointment)

                            cell.Draw()
                            ' Handlers are attached to each new cell, so a click on any cell
                            ' routes through this control's events.
                            AddHandler cell.CellDoubleClick, AddressOf CellDoubleClickHandler
                            AddHandler cell.CellSelect, AddressOf CellSelectHandler
                            AddHandler cell.CellContextMenu, AddressOf CellContextMenuHandler
                            Cells.Add(cell)
                            currEmp += 1
                        Next
                        End If
                End Select
            Next
        Next

        ' Frame around all columns, two label heights tall, even for columns skipped for lack of
        ' width.
        g.DrawRectangle(pen, LabelWidth, 0, Columns * ColumnWidth, 2 * LabelHeight)

        If m_ScrollWidth > 0 Then
            Dim sbr As Integer = m_ScrollWidth

            If Not (Me.Parent Is Nothing) Then
                ' With a parent, the frame is widened to reach the parent's right edge. For
                ' example, LabelWidth 50, 4 columns of 50 and scroll width 17 give 267; with
                ' Parent.Right 400, sbr = 17 + 400 − 267 − 1 = 149, so the frame runs from 250 to
                ' 399. When 267 is not below Parent.Right, sbr keeps the summed value.
                sbr = LabelWidth + Columns * ColumnWidth + m_ScrollWidth
                If sbr < Me.Parent.Right Then
                    sbr = m_ScrollWidth + Me.Parent.Right - sbr - 1
                End If
            End If

            g.DrawRectangle(pen, LabelWidth + Columns * ColumnWidth, 0, sbr, 2 * LabelHeight)
        End If

        brush.Dispose() : brush = Nothing
        pen.Dispose() : pen = Nothing

        ' New cells become child controls only after a rebuild; Contains stops a cell from being
        ' added twice.
        If m_Invalid Then
            If Cells.Count > 0 Then
                For Each cell As CalendarCell In Cells.Values
                    If Not Controls.Contains(cell) Then Controls.Add(cell)
                Next
            End If

            m_Invalid = False
        End If

        If Not (NewSelectedIndex Is Nothing) Then

            ' Reading SelectedCells collects the cells for the index applied during row 2 before
            ' the event reports it. Clearing NewSelectedIndex afterwards keeps later paints from
            ' raising the event again.
            Dim arrList As ArrayList = SelectedCells
            RaiseEvent SelectedIndexChanged(Me, NewSelectedIndex)

            NewSelectedIndex = Nothing
        End If

        ResumeLayout()
    End Sub

    Private Sub DesignPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        SuspendLayout()

        Dim g As Graphics = e.Graphics
        Dim brush As SolidBrush = New SolidBrush(ForeColor)
        Dim pen As Pen = New Pen(ForeColor)

        ' Runs the base Clear on every design paint, so no header cells remain while the
        ' placeholder is shown.
        Clear()
        g.DrawRectangle(pen, 0, 0, LabelWidth, LabelHeight)
        g.DrawRectangle(pen, 0, LabelHeight, LabelWidth, RowHeight)

        Dim z As SizeF
        Dim dtFormat As Integer = 0

        z = g.MeasureString("Donnerstag, 31. September 2003", Font)
        If z.Width > ColumnWidth Then
            dtFormat = 1
            z = g.MeasureString("Donnerstag, 31. September", Font)
            If z.Width > ColumnWidth Then
                dtFormat = 2
                z = g.MeasureString("Donnerstag, 31. Sep", Font)
                If z.Width > ColumnWidth Then
                    dtFormat = 3
                    z = g.MeasureString("Mo, 31. Sep", Font)
                    If z.Width > ColumnWidth Then
                        dtFormat = 4
                        z = g.MeasureString("Mo, 31", Font)
                        If z.Width > ColumnWidth Then
                            dtFormat = 5
                        End If
                    End If
                End If
            End If
        End If

        For di As Integer = 0 To 2
            ' Only one placeholder column is drawn, at LabelWidth. It is skipped entirely if that
            ' single column is wider than the control.
            If ColumnWidth > Width OrElse (di * RowHeight) > Height Then Continue For

            Dim x As Integer = LabelWidth
            Dim sf As StringFormat = New StringFormat
            sf.Alignment = StringAlignment.Center
            Select Case di
                Case 0
                    Dim rc As RectangleF = New RectangleF(x, 2, ColumnWidth, LabelHeight - 4)
                    Dim s As String
                    Select Case dtFormat
                        ' Same date styles as OnPaint, but for Datum, since there are no column
                        ' rows to take dates from.
                        Case 0 : s = Datum.ToLongDateString
                        Case 1 : s = Datum.ToString("dddd") & ", " & Datum.Day & ". " & Datum.ToString("MMMM")
                        Case 2 : s = Datum.ToString("dddd") & ", " & Datum.Day & ". " & Datum.ToString("MMM")
                        Case 3 : s = Datum.ToString("ddd") & ", " & Datum.Day & ". " & Datum.ToString("MMM")
                        Case 4 : s = Datum.ToString("ddd") & ", " & Datum.Day
                        Case Else : s = Datum.Day & "." & Datum.Month
                    End Select
                    g.DrawString(s, Font, brush, rc, sf)
                    g.DrawLine(pen, x, LabelHeight \ 2, x, LabelHeight)
                Case 1
                    g.FillRectangle(m_HeaderBrush, x, LabelHeight, ColumnWidth, RowHeight)
                    g.DrawRectangle(pen, x, LabelHeight, ColumnWidth, RowHeight)
                    g.DrawString("Keine Arbeits- bzw. Verfügbarkeitszeiten", Font, brush, New RectangleF(x + 1, LabelHeight + 1, ColumnWidth - 2, RowHeight - 2), sf)
            End Select
        Next

        ' With a column count but no table, the real frame width is used; otherwise the frame
        ' spans the rest of the control's width.
        If Columns > 0 Then
            g.DrawRectangle(pen, LabelWidth, 0, Columns * ColumnWidth, 2 * LabelHeight)

            If m_ScrollWidth > 0 Then
                Dim sbr As Integer = m_ScrollWidth

                If Not (Me.Parent Is Nothing) Then
                    sbr = LabelWidth + Columns * ColumnWidth + m_ScrollWidth
                    If sbr < Me.Parent.Right Then
                        sbr = m_ScrollWidth + Me.Parent.Right - sbr - 1
                    End If
                End If

                g.DrawRectangle(pen, LabelWidth + Columns * ColumnWidth, 0, sbr, 2 * LabelHeight)
            End If
        Else
            g.DrawRectangle(pen, LabelWidth, 0, Width - LabelWidth - 1, 2 * LabelHeight)
        End If

        brush.Dispose() : brush = Nothing
        pen.Dispose() : pen = Nothing

        ResumeLayout()
    End Sub

    Private Sub CellDoubleClickHandler(ByVal cell As CalendarCell)
        RaiseEvent AppointmentDoubleClick(cell.IndexValue)
    End Sub

    Private Sub CellSelectHandler(ByVal cell As CalendarCell)
        ' Focus moves to the header first. Selection then goes through the SelectedIndex setter,
        ' which redraws the old and new cells and may raise SelectedIndexChanged.
        Me.Focus()
        SelectedIndex = cell.IndexValue
    End Sub

    Private Sub CellContextMenuHandler(ByVal cell As CalendarCell, ByVal e As MouseEventArgs)
        ' Passes the cell itself along, so the handler can tell which entry was right-clicked and
        ' where.
        RaiseEvent AppointmentContextMenu(cell, e)
    End Sub

#End Region
End Class
