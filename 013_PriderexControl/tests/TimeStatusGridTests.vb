Imports Xunit

Public Class TimeStatusGridTests

    ''' <summary>The plan grid of the plan dialogs, painted with the mouse as a user does.</summary>
    Private Class PlanGrid
        Inherits TimeStatusGrid
        Public Sub Paint(ByVal fromColumn As Integer, ByVal toColumn As Integer, ByVal row As Integer)
            ' Aims one pixel inside the cell, past the label band at the top and left. Row 1
            ' paints weekday 2 in the test below.
            Dim y As Integer = LabelHeight + row * RowHeight + 1
            ' Pressing in fromColumn and releasing in toColumn paints the whole span with both
            ' ends included. With 30-minute columns from 7:00, columns 0 to 3 cover 7:00 to 9:00.
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, LabelWidth + fromColumn * ColumnWidth + 1, y, 0))
            OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, LabelWidth + toColumn * ColumnWidth + 1, y, 0))
        End Sub
    End Class

    Private Shared Function Plan() As DataSet
        Dim table As New DataTable("ST_PLAN")
        table.Columns.Add("PLA_WOCHENTAG", GetType(Integer))
        table.Columns.Add("PLA_BEGINN", GetType(Date))
        table.Columns.Add("PLA_ENDE", GetType(Date))
        table.Columns.Add("PLA_WERT", GetType(Integer))
        ' All times carry the date 1900-01-01, as Reset does below, so only the time of day
        ' differs.
        table.Rows.Add(1, New Date(1900, 1, 1, 8, 0, 0), New Date(1900, 1, 1, 10, 0, 0), 201)
        Dim data As New DataSet
        data.Tables.Add(table)
        Return data
    End Function

    Private Shared Function NewGrid() As PlanGrid
        Dim grid As New PlanGrid
        grid.DataMember = "ST_PLAN"
        grid.WeekDayMember = "PLA_WOCHENTAG"
        grid.StartTimeMember = "PLA_BEGINN"
        grid.EndTimeMember = "PLA_ENDE"
        grid.ValueMember = "PLA_WERT"
        grid.DefaultValue = 204
        grid.BlockedValue = 102
        ' The day runs from 7:00 to 12:00 in 30-minute columns, ten in all.
        grid.Reset(New Date(1900, 1, 1, 7, 0, 0), New Date(1900, 1, 1, 12, 0, 0), 30)
        grid.DataSource = Plan()
        Return grid
    End Function

    Private Shared Function Segments(ByVal table As DataTable, ByVal weekday As Integer) As String()
        ' Turns each row of one weekday into "HH:mm-HH:mm=value" so that whole segment lists
        ' compare as string arrays.
        Return (From r As DataRow In table.Rows Where CInt(r("PLA_WOCHENTAG")) = weekday
                Select CDate(r("PLA_BEGINN")).ToString("HH:mm") & "-" & CDate(r("PLA_ENDE")).ToString("HH:mm") & "=" & r("PLA_WERT").ToString).ToArray
    End Function

    <Fact>
    Public Sub LoadedPlanComesBackAsTimeSegments()
        Using grid As PlanGrid = NewGrid()
            ' The loaded 8:00 to 10:00 segment stays, and the rest of the 7:00 to 12:00 day comes
            ' back with DefaultValue 204.
            Assert.Equal(New String() {"07:00-08:00=204", "08:00-10:00=201", "10:00-12:00=204"}, Segments(grid.GetValues, 1))
            ' Value 201 covers 8:00 to 10:00, so 120 minutes.
            Assert.Equal(120, grid.GetValueMinutes(201))
            Assert.False(grid.HasChanges)
        End Using
    End Sub

    <Fact>
    Public Sub PaintingSetsNewValueButNotBlockedCells()
        Using grid As PlanGrid = NewGrid()
            Dim blocked As DataSet = Plan()
            ' Reuses the plan's shape so that weekday 2 is blocked from 7:00 to 8:00 with
            ' BlockedValue 102.
            blocked.Tables(0).Rows(0).ItemArray = New Object() {2, New Date(1900, 1, 1, 7, 0, 0), New Date(1900, 1, 1, 8, 0, 0), 102}
            grid.SetBlockedTimes(blocked)
            Dim raised As Integer = 0
            AddHandler grid.ValuesChanged, Sub() raised += 1
            grid.NewValue = 202

            grid.Paint(0, 3, 1)

            Assert.Equal(1, raised)
            Assert.True(grid.HasChanges)
            ' Of the 7:00 to 9:00 span painted, the blocked hour keeps 102 and only 8:00 to 9:00
            ' gets 202.
            Assert.Equal(New String() {"07:00-08:00=102", "08:00-09:00=202", "09:00-12:00=204"}, Segments(grid.GetValues, 2))
        End Using
    End Sub

End Class
