Imports Xunit

Public Class GridExBaseTests

    <Fact>
    Public Sub CompositeKeySelectsTheRowOfAllItsParts()
        Dim data As New DataTable("ST_SERIE")
        data.Columns.Add("SER_ID", GetType(Integer))
        data.Columns.Add("ID", GetType(Integer))
        data.Rows.Add(7, 1)
        data.Rows.Add(7, 3)
        data.Rows.Add(8, 3)
        ' IndexMember names both key columns, separated by a semicolon, and SelectedIndex then
        ' takes and returns an Object array in that column order.
        Using form As New Form, grid As New GridExBase With {.IndexMember = "SER_ID;ID", .Dock = DockStyle.Fill}
            form.Controls.Add(grid)
            form.Show()
            grid.DataSource = data

            ' Only the row (7, 3) matches both parts, while (7, 1) and (8, 3) each match just one.
            grid.SelectedIndex = New Object() {7, 3}

            Assert.Equal(New Object() {7, 3}, CType(grid.SelectedIndex, Object()))
            Assert.Equal(1, grid.SelectedItems.Count)
        End Using
    End Sub

End Class
