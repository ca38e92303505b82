Imports Xunit

Public Class CalendarRowCollectionTests

    <Fact>
    Public Sub FiveInTwoRowsStartWithTwentyMinutesAndRepeatEveryTwoHours()
        ' As CalendarBase gives a 5-in-2 column starting at 07:00: TimeScale 24, TimeDiff -10.
        Dim rows As New CalendarRowCollection(18, 24, True, New Date(1900, 1, 1, 7, 0, 0), 420, -10)
        Dim minutes As Integer() = (From i In Enumerable.Range(0, rows.Count) Select rows(i).Minute).ToArray

        Assert.Equal(0, minutes(0))
        Assert.Contains(420, minutes)
        Dim start As Integer = Array.IndexOf(minutes, 420)
        ' From 07:00 the rows run 20, 25, 25, 25 and 25 minutes, 120 in total, and the next cycle
        ' opens with 20 again at 540.
        Assert.Equal(New Integer() {420, 440, 465, 490, 515, 540, 560}, minutes.Skip(start).Take(7).ToArray)
        ' Index 0 at midnight is left out; from row 1 on, each row lies exactly 120 minutes before
        ' the row five places later.
        For i As Integer = 1 To minutes.Length - 6
            Assert.Equal(120, minutes(i + 5) - minutes(i))
        Next
        ' Five rows after 07:00 is minute 540, which is 09:00 on the 1900-01-01 base date.
        Assert.Equal(New Date(1900, 1, 1, 9, 0, 0), rows.Beginn(start + 5))
        ' A 45-minute appointment from 07:00 takes the 20- and the 25-minute row.
        Assert.Equal(45, rows.LengthOf(start, 45))
    End Sub

    <Fact>
    Public Sub PlainRowsStartAtMidnightWithAShortFirstRow()
        Dim rows As New CalendarRowCollection(24, 30, False, New Date(1900, 1, 1, 7, 5, 0), 425, -5)
        Assert.Equal(0, rows(0).Minute)
        ' With the 07:05 start, row 1 begins at minute 5, so row 0 is 5 minutes long and later
        ' rows step by 30 up to 1415, which is 5 + 47 × 30.
        Assert.Equal(5, rows(1).Minute)
        Assert.Equal(1415, rows(rows.Count - 1).Minute)
        ' 45 minutes from row 1 run past one 30-minute row, so two whole rows, 60 minutes, are
        ' counted.
        Assert.Equal(60, rows.LengthOf(1, 45))
    End Sub

End Class
