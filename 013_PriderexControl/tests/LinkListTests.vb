Imports Priderex.Common
Imports Xunit

''' <summary>
''' Runs against a TelteVex database on the SQL Server stand-in (TelteVexDatabase, from 002's tests).
''' </summary>
Public Class LinkListTests

    <Fact>
    Public Sub CheckColumnUpdateWritesEachListedRowsBox()
        TelteVexDatabase.Open()
        ' Two rooms share takt 15 and one has 30, so RelatedValue 15 below matches the takt of the
        ' first two only.
        Dim ids As Integer() = {TelteVexDatabase.Insert("PRC_INSERT_RAUM", "@kurz", "LL1", "@takt", 15),
                                TelteVexDatabase.Insert("PRC_INSERT_RAUM", "@kurz", "LL2", "@takt", 15),
                                TelteVexDatabase.Insert("PRC_INSERT_RAUM", "@kurz", "LL3", "@takt", 30)}
        Using form As New Form, list As New LinkList With {.DataMember = "ST_RAUM", .ValueMember = "RAU_ID", .DisplayMember = "RAU_KURZ",
                                                           .DataCheckMember = "RAU_FREI", .RelatedValueMember = "RAU_TAKT", .WhereClause = "RAU_KURZ like 'LL%'"}
            form.Controls.Add(list)
            form.Show()
            list.RelatedValue = 15
            ' The list keeps its rows in an inner grid bound to a DataSet whose table __LinkList
            ' has Value and Check columns.
            Dim grid As GridExBase = list.Controls.OfType(Of GridExBase).Single()
            ' Ticks Check on the first room's row, as a click in the grid would.
            DirectCast(grid.DataSource, DataSet).Tables("__LinkList").Select("Value = " & ids(0))(0)("Check") = True

            list.Update()
        End Using

        Dim ds As New DataSet
        ' This is read back after the form is disposed, and only the ticked room is expected with
        ' RAU_FREI = 1.
        DbCommand.Fill(ds, "ST_RAUM", "select RAU_ID from ST_RAUM where RAU_FREI = 1 and RAU_KURZ like 'LL%'", True)
        Assert.Equal(New Object() {ids(0)}, ds.Tables("ST_RAUM").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
    End Sub

End Class
