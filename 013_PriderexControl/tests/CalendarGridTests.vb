Imports Priderex.Common
Imports Xunit

''' <summary>
''' Runs against a TelteVex database on the SQL Server stand-in (TelteVexDatabase, from 002's tests).
''' </summary>
Public Class CalendarGridTests

    <Fact>
    Public Sub OverlappingAppointmentsOfAColumnSitSideBySide()
        ' Open must come before the Insert and Procedure calls; each Insert returns the new row's
        ' id, which is used below to match cells.
        TelteVexDatabase.Open()
        ' An employee with a column in the day view, and three appointments on Monday 6 May 2024:
        ' 8:00-9:00 and 8:30-9:30 overlap, 10:00-10:30 stands alone.
        Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "KA", "@nachname", "Kalender", "@tagesansicht", "1")
        Dim tag As Date = #5/6/2024#
        Dim ids As Integer() = {TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@beginn", tag.AddHours(8), "@ende", tag.AddHours(9), "@mit_id", mitId),
                                TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@beginn", tag.AddHours(8.5), "@ende", tag.AddHours(9.5), "@mit_id", mitId),
                                TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@beginn", tag.AddHours(10), "@ende", tag.AddHours(10.5), "@mit_id", mitId)}
        ' The id of the calendar with KAL_SYSTEM = 1 selects which columns and appointments the
        ' fill procedures return.
        Dim kalId As Integer = CInt(DbCommand.ExecuteScalar("select KAL_ID from ST_KALENDER where KAL_SYSTEM = 1", False))

        ' The data set as CalendarForm loads it: columns, their plans, appointments.
        Dim data As New DataSet
        ' The grid receives only the DataSet, so the table names set here are the ones it reads;
        ' PlanDataMember below names ST_PLAN explicitly.
        With TelteVexDatabase.Procedure("PRC_FILL_KALENDER_KALENDERSPALTE", "@kal_id", kalId, "@datum", tag)
            .TableName = "ST_KALENDERSPALTE"
            .Fill(data)
        End With
        With TelteVexDatabase.Procedure("PRC_FILL_PLAN_RESSOURCE", "@beginn", tag, "@ende", tag, "@mit_id", mitId)
            .TableName = "ST_PLAN"
            .Fill(data)
        End With
        With TelteVexDatabase.Procedure("PRC_FILL_KALENDER_TERMIN", "@kal_id", kalId, "@datum", tag)
            .TableName = "ST_TERMIN"
            .Fill(data)
            ' Fails early if the appointment fill reports errors, before any layout is checked.
            Assert.False(.HasErrors)
        End With

        ' The grid sits in an auto-scrolling panel that fills a 600 by 400 form.
        Using form As New Form With {.Size = New Size(600, 400)}, panel As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}, grid As New CalendarGrid
            ' These map the grid's plan properties to the column names of ST_PLAN.
            grid.PlanDataMember = "ST_PLAN"
            grid.PlanDeviceMember = "PLA_GER_ID"
            grid.PlanEmployeeMember = "PLA_MIT_ID"
            grid.PlanEndTimeMember = "PLA_ENDE"
            grid.PlanRoomMember = "PLA_RAU_ID"
            grid.PlanStartTimeMember = "PLA_BEGINN"
            grid.PlanTimeStatusMember = "PLA_WERT"
            grid.PlanWeekDayMember = "PLA_WOCHENTAG"
            panel.Controls.Add(grid)
            form.Controls.Add(panel)
            form.Show()
            ' DataSource is set after Show, and DoEvents lets queued layout and paint messages run
            ' before Cells is read.
            grid.DataSource = data
            Application.DoEvents()

            ' Sorting by Beginn puts the cells in insertion order, 8:00, 8:30, 10:00, so they line
            ' up with ids.
            Dim cells = (From c As CalendarGridCell In grid.Cells.Values Order By c.Beginn Select c).ToArray
            Assert.Equal(ids, cells.Select(Function(c) CInt(c.IndexValue)).ToArray)
            ' Lanes of one cell side by side: (count, position, width).
            Assert.Equal({"2,1,1", "2,2,1", "1,1,1"}, cells.Select(Function(c) c.SlotCount & "," & c.SlotPosition & "," & c.SlotWidth).ToArray)
            ' The 8:30 cell must lie to the right of the 8:00 one, and the 8:00 cell may be at
            ' most half as wide as the lone 10:00 cell: with 200 pixels there, at most 100.
            Assert.True(cells(1).Left > cells(0).Left AndAlso cells(0).Width < cells(2).Width \ 2 + 1)
        End Using
    End Sub

    <Fact>
    Public Sub CellsNarrowWithTheColumnsWhenTheScrollBarComes()
        TelteVexDatabase.Open()
        Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "KB", "@nachname", "Bildlauf", "@tagesansicht", "1")
        Dim tag As Date = #5/13/2024#
        Dim terId As Integer = TelteVexDatabase.Insert("PRC_INSERT_TERMIN", "@beginn", tag.AddHours(8), "@ende", tag.AddHours(9), "@mit_id", mitId)
        Dim kalId As Integer = CInt(DbCommand.ExecuteScalar("select KAL_ID from ST_KALENDER where KAL_SYSTEM = 1", False))
        Dim data As New DataSet
        ' Substring(3) drops the ST_ prefix, so the loop calls PRC_FILL_KALENDER_KALENDERSPALTE
        ' and PRC_FILL_KALENDER_TERMIN with the same arguments.
        For Each table In {"ST_KALENDERSPALTE", "ST_TERMIN"}
            With TelteVexDatabase.Procedure("PRC_FILL_KALENDER_" & table.Substring(3), "@kal_id", kalId, "@datum", tag)
                .TableName = table
                .Fill(data)
            End With
        Next
        ' An empty ST_PLAN table is added because PlanDataMember points at it; this test needs no
        ' plan rows.
        data.Tables.Add("ST_PLAN")

        Using form As New Form With {.Size = New Size(600, 400)}, panel As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}, grid As New CalendarGrid With {.PlanDataMember = "ST_PLAN"}
            panel.Controls.Add(grid)
            form.Controls.Add(panel)
            form.Show()
            grid.DataSource = data
            ' 24 hours of 12 pixels fit the window without a scroll bar.
            grid.HourHeight = 12
            Application.DoEvents()
            ' Width of the appointment's cell while the 288-pixel grid still fits the 400-pixel
            ' window.
            Dim wide As Integer = grid.Cells.Values.Cast(Of CalendarCell).Single(Function(c) CInt(c.IndexValue) = terId).Width

            ' At 200 pixels the grid no longer fits, so the panel shows a vertical scroll bar that
            ' takes width away; Invalidate and DoEvents make the grid lay its cells out again.
            form.Height = 200
            grid.Invalidate()
            Application.DoEvents()
            Assert.True(grid.Cells.Values.Cast(Of CalendarCell).Single(Function(c) CInt(c.IndexValue) = terId).Width < wide)
        End Using
    End Sub

    <Fact>
    Public Sub AColumnOfAnEmployeeWithTakt0GetsFifteenMinuteRows()
        TelteVexDatabase.Open()
        ' An employee stored with takt 0, alone in a calendar of its own.
        Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "KT", "@nachname", "Takt", "@takt", 0)
        ' A calendar of its own with a single column makes that column index 0.
        Dim kalId As Integer = TelteVexDatabase.Insert("PRC_INSERT_KALENDER", "@name", "Takt 0")
        TelteVexDatabase.Insert("PRC_INSERT_KALENDERSPALTE", "@kal_id", kalId, "@mit_id", mitId)
        Dim data As New DataSet
        With TelteVexDatabase.Procedure("PRC_FILL_KALENDER_KALENDERSPALTE", "@kal_id", kalId, "@datum", #5/20/2024#)
            .TableName = "ST_KALENDERSPALTE"
            .Fill(data)
        End With
        ' Empty appointment and plan tables are enough, since only the column info is checked.
        data.Tables.Add("ST_TERMIN")
        data.Tables.Add("ST_PLAN")

        ' No form is shown: setting DataSource on a grid inside a plain panel already yields the
        ' column info.
        Using panel As New Panel, grid As New CalendarGrid With {.PlanDataMember = "ST_PLAN"}
            panel.Controls.Add(grid)
            grid.DataSource = data
            Assert.Equal(15, grid.GetColumnInfo(0).TimeScale)
        End Using
    End Sub

End Class
