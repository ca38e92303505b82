''' <summary>
''' Divides a 24-hour day into CalendarRow slots and maps them to pixels. The constructor lays out
''' rows in step with a start minute, either at a fixed scale or, with check5in2, in a repeating
''' cycle of four 25-minute steps and one 20-minute step, which covers 120 minutes per 5 rows.
''' Resize then sets each row's Top and Height for a given pixel height. Row, RowOf, RowOfMinute,
''' HeightOf and LengthOf translate between pixels, minutes and row indices. The first and last rows
''' may be shorter stubs whose lengths are kept in m_FirstDuration and m_LastDuration. Rows are
''' created with Top and Height zero, so the pixel lookups only make sense after Resize.
''' </summary>
Public Class CalendarRowCollection
    Inherits CollectionBase

    Private m_RowHeight As Integer
    Private m_TimeScale As Integer
    Private m_Check5in2 As Boolean
    Private m_TimeDiff As Integer
    Private m_Left As Integer
    Private m_Width As Integer
    Private m_StartTime As Date
    Private m_StartMinute As Integer
    Private m_FirstDuration As Integer
    Private m_LastDuration As Integer

    Public Sub New(ByVal rowHeight As Integer, ByVal scaleMinutes As Integer, ByVal check5in2 As Boolean, _
      ByVal startTime As Date, ByVal startMinute As Integer, ByVal timeDiff As Integer)
        m_RowHeight = rowHeight
        m_TimeScale = scaleMinutes
        m_Check5in2 = check5in2
        m_StartTime = startTime
        m_StartMinute = startMinute
        m_TimeDiff = timeDiff

        Dim firstMinute As Integer = startMinute
        Dim firstvalue As Integer = firstMinute
        Dim lastMinute As Integer = 0
        Dim minute As Integer = firstMinute
        Dim min5in2 As Integer = 0
        Dim firstCounter As Integer = 0

        ' Walks backward from startMinute in the same step pattern until the minute drops to
        ' -timeDiff or below. It remembers the smallest non-negative minute reached and the cycle
        ' counter at that point, so the forward pass starts at the earliest slot of the day that
        ' stays in step. Example: scale 60, start 510, timeDiff 0 visits 510, 450, and so on down
        ' to 30, then -30 ends the loop, giving firstvalue 30.
        Do While minute > -timeDiff
            If minute >= 0 AndAlso minute < firstvalue Then
                firstvalue = minute
                firstCounter = min5in2
            End If
            If check5in2 Then
                min5in2 -= 1
                If min5in2 Mod 5 = 0 Then
                    minute -= 20
                Else
                    minute -= 25
                End If
            Else
                minute -= scaleMinutes
            End If
        Loop

        ' The loop ends before testing the final minute it reached. If that minute is exactly 0
        ' (start 480, scale 60), it is caught here and firstvalue becomes 0.
        If minute >= 0 AndAlso minute < firstvalue Then
            firstvalue = minute
            firstCounter = min5in2
        End If
        ' When the first aligned slot is after midnight, a stub row at minute 0 covers the gap;
        ' with firstvalue 30 that stub spans 30 minutes. Otherwise the first regular row starts at
        ' midnight and a full step counts as the first duration.
        If firstvalue > 0 Then
            m_FirstDuration = firstvalue
            Add(New CalendarRow(0, 0, 0))
        Else
            If check5in2 Then
                m_FirstDuration = 20
            Else
                m_FirstDuration = scaleMinutes
            End If
        End If
        minute = firstvalue
        min5in2 = firstCounter
        ' Adds rows until midnight. lastMinute ends as the start of the final row, and the
        ' remainder to 1440 becomes the last duration. Example: scale 60 from 30 gives rows 30,
        ' 90, up to 1410, so the last duration is 30.
        Do While minute < 24 * 60
            Add(New CalendarRow(0, 0, minute))
            If minute > lastMinute Then
                lastMinute = minute
            End If
            If check5in2 Then
                min5in2 += 1
                ' The counter goes on from its value at firstvalue in the backward walk and may still be
                ' negative. VB Mod keeps the sign of the dividend, so -4 Mod 5 = -4 stands for 1.
                If min5in2 >= 0 AndAlso min5in2 Mod 5 = 1 OrElse min5in2 < 0 AndAlso min5in2 Mod 5 = -4 Then
                    minute += 20
                Else
                    minute += 25
                End If
            Else
                minute += scaleMinutes
            End If
        Loop
        m_LastDuration = 24 * 60 - lastMinute
    End Sub

    Public ReadOnly Property Beginn(ByVal index As Integer) As Date
        Get
            ' The date part of m_StartTime at midnight plus the row's start minute.
            Return m_StartTime.Date.AddMinutes(Me(index).Minute)
        End Get
    End Property

    Public Property Left() As Integer
        Get
            Return m_Left
        End Get
        Set(ByVal Value As Integer)
            m_Left = Value
        End Set
    End Property

    Public ReadOnly Property TimeScale() As Integer
        Get
            Return m_TimeScale
        End Get
    End Property

    Public Property Width() As Integer
        Get
            Return m_Width
        End Get
        Set(ByVal Value As Integer)
            m_Width = Value
        End Set
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            ' Counts the Count - 2 inner rows at full m_RowHeight, scales the first and last rows
            ' by their durations, and adds one pixel. Example: scale 60, row height 20, 25 rows,
            ' 30-minute stubs gives 23*20 + 10 + 10 + 1 = 481. In 5-in-2 mode one row height is
            ' taken as 22.5 minutes (45/2).
            Dim y As Double = m_RowHeight / TimeScale, result As Integer = (Count - 2) * m_RowHeight
            If m_Check5in2 Then
                Dim min5in2 As Double = m_RowHeight * 2 / 45
                result += Int((m_FirstDuration + m_LastDuration) * min5in2 + 0.5)
            Else
                result += Int(m_FirstDuration * y + 0.5)
                result += Int(m_LastDuration * y + 0.5)
            End If
            result += 1
            Return result
        End Get
    End Property

    Public Default ReadOnly Property Item(ByVal index As Integer) As CalendarRow
        Get
            Return CType(List(index), CalendarRow)
        End Get
    End Property

    Public Function Add(ByVal newRow As CalendarRow) As Integer
        Return List.Add(newRow)
    End Function

    ''' <summary>
    ''' Sums row heights from index onward until the rows' minute spans cover duration, with zero
    ''' treated as 1 so the start row is always included. At scale 30, a duration of 45 takes two
    ''' rows. Outside 5-in-2 mode every row, stubs included, counts as TimeScale minutes.
    ''' </summary>
    Public Function HeightOf(ByVal index As Integer, ByVal duration As Integer) As Integer
        Dim min As Integer, value As Integer = 0, x As Integer = duration
        If x = 0 Then x = 1
        For i As Integer = index To Count - 1
            If x <= 0 Then Exit For
            If m_Check5in2 Then
                If i < Count - 1 Then
                    min = Item(i + 1).Minute - Item(i).Minute
                Else
                    min = 24 * 60 - Item(i).Minute
                End If
            Else
                min = TimeScale
            End If
            x -= min
            value += Item(i).Height
        Next
        Return value
    End Function

    ''' <summary>
    ''' Makes the same walk as HeightOf but sums minutes, so it returns the duration rounded up to
    ''' whole rows; 45 minutes at scale 30 gives 60.
    ''' </summary>
    Public Function LengthOf(ByVal index As Integer, ByVal duration As Integer) As Integer
        Dim min As Integer, value As Integer = 0, x As Integer = duration
        If x = 0 Then x = 1
        For i As Integer = index To Count - 1
            If x <= 0 Then Exit For
            If m_Check5in2 Then
                If i < Count - 1 Then
                    min = Item(i + 1).Minute - Item(i).Minute
                Else
                    min = 24 * 60 - Item(i).Minute
                End If
            Else
                min = TimeScale
            End If
            x -= min
            value += min
        Next
        Return value
    End Function

    ''' <summary>
    ''' Base heights are the floors of minutes times pixels per minute, and the pixels lost to
    ''' flooring (restPixel) are spread across rows. Example: 481 becomes 480, giving 1/3 pixel per
    ''' minute, 20 pixels per 60-minute row and 10 pixels per 30-minute stub.
    ''' </summary>
    Public Sub Resize(ByVal totalPixel As Integer, ByVal firstBottom As Integer)
        totalPixel -= 1
        Dim pixelPerMinute As Double = totalPixel / (24 * 60)
        Dim firstHeight As Integer = Int(m_FirstDuration * pixelPerMinute)
        Dim lastHeight As Integer = Int(m_LastDuration * pixelPerMinute)
        Dim normHeight As Integer = Int(m_TimeScale * pixelPerMinute)
        Dim restPixel, pixelsum20, pixelsum25 As Integer
        If m_Check5in2 Then
            pixelsum20 = Int(20 * pixelPerMinute)
            pixelsum25 = Int(25 * pixelPerMinute)
            Dim floating As Integer = firstHeight
            For i As Integer = 1 To Count - 2
                If Item(i + 1).Minute - Item(i).Minute = 20 Then
                    floating += pixelsum20
                Else
                    floating += pixelsum25
                End If
            Next
            floating += lastHeight
            restPixel = totalPixel - floating
        Else
            restPixel = totalPixel - firstHeight - lastHeight - normHeight * (Count - 2)
        End If
        ' Each row adds restPixel / Count to a running fraction; once that fraction exceeds 1, its
        ' whole part is added to the row's height, so the surplus is spread evenly instead of
        ' landing on one row.
        Dim normStep As Double = restPixel / Count
        Dim normSum As Double = 0
        Dim currentTop As Integer = 0
        Dim floatStep As Integer
        Item(0).Top = 0
        Item(0).Height = firstHeight
        If restPixel > 0 Then
            normSum += normStep
            If normSum > 1 Then
                floatStep = Int(normSum)
                Item(0).Height += floatStep
                restPixel -= floatStep
                normSum -= floatStep
            End If
        End If
        currentTop += Item(0).Height
        For i As Integer = 1 To Count - 2
            Item(i).Top = currentTop
            If m_Check5in2 Then
                If Item(i + 1).Minute - Item(i).Minute = 20 Then
                    Item(i).Height = pixelsum20
                Else
                    Item(i).Height = pixelsum25
                End If
            Else
                Item(i).Height = normHeight
            End If
            If restPixel > 0 Then
                normSum += normStep
                If normSum > 1 Then
                    floatStep = Int(normSum)
                    Item(i).Height += floatStep
                    restPixel -= floatStep
                    normSum -= floatStep
                End If
            End If
            currentTop += Item(i).Height
        Next
        ' The last row takes whatever remains up to totalPixel, so the rows tile the full height
        ' regardless of rounding.
        Item(Count - 1).Top = currentTop
        Item(Count - 1).Height = totalPixel - Item(Count - 1).Top
        ' A positive firstBottom clips the last row so that it ends at firstBottom inclusive.
        If firstBottom > 0 AndAlso Item(Count - 1).Top + Item(Count - 1).Height > firstBottom Then
            Item(Count - 1).Height = firstBottom - Item(Count - 1).Top + 1
        End If
    End Sub

    ''' <summary>
    ''' Scans from the bottom and returns the lowest row whose Top is at or above y, which relies on
    ''' the ascending Tops set by Resize. A y above row 0 returns Nothing.
    ''' </summary>
    Public Function Row(ByVal y As Integer) As CalendarRow
        For i As Integer = Count - 1 To 0 Step -1
            If y >= Item(i).Top Then
                Return Item(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Same rule as Row but returns the index; if y lies above every row, the result stays -1.
    ''' </summary>
    Public Function RowOf(ByVal y As Integer) As Integer
        Dim result As Integer = -1
        For i As Integer = 0 To Count - 1
            If y >= Item(i).Top Then
                result = i
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Returns the last row starting at or before minute. If none matches, the function returns its
    ''' Integer default of 0.
    ''' </summary>
    Public Function RowOfMinute(ByVal minute As Integer) As Integer
        For i As Integer = 0 To Count - 1
            If minute >= Item(i).Minute Then
                RowOfMinute = i
            End If
        Next
    End Function

End Class
