Imports System.Reflection
Imports Priderex.Control
Imports Xunit

''' <summary>
''' The Database collection keeps these tests from running in parallel with the other test classes
''' in that collection.
''' </summary>
<Collection("Database")>
Public Class QualifikationenTests

    ''' <summary>
    ''' Verwaltung → Qualifikationen → Neu: the Berufsgruppe is taken from the opened list by one
    ''' click on its row, or by the arrow keys and Enter.
    ''' </summary>
    <Fact>
    Public Sub BerufsgruppeIsTakenFromTheListByClickAndByKeys()
        Using boxes As New MessageBoxes
            ' Both Berufsgruppen are inserted before the dialog is created, so the combo's list
            ' loads them.
            Serien.Procedure("PRC_INSERT_BERUFSGRUPPE", "@kurz", "PHY", "@name", "Physio")
            Serien.Procedure("PRC_INSERT_BERUFSGRUPPE", "@kurz", "ERG", "@name", "Ergo")
            Using dialog As New QualifikationDialog With {.InsertMode = True}
                dialog.Show(False)
                Dim combo As DbMultiColumnCombo = Control(Of DbMultiColumnCombo)(dialog, "cboBerufsgruppe")
                ' Row 0 is the empty entry, rows 1 and 2 are Berufsgruppen.
                Dim ids As Object() = Enumerable.Range(0, 3).Select(Function(i) combo.DropDownList.GetRow(i).Cells("BER_ID").Value).ToArray()

                ' The list has to be dropped down before its DataGridView exists and is visible.
                ' Single fails unless there is exactly one grid.
                combo.DroppedDown = True
                Dim grid As DataGridView = combo.DropDownList.Controls.OfType(Of DataGridView)().Single()
                ' Column 0 of row 1 is the first Berufsgruppe, because row 0 is the empty entry.
                Dim cell As Rectangle = grid.GetCellDisplayRectangle(0, 1, False)
                For Each code As Integer In {&H201, &H202}   ' WM_LBUTTONDOWN, WM_LBUTTONUP
                    ' lParam packs y into the high word and x into the low word. For example, Top
                    ' 20 and Left 0 give (23 << 16) Or 3, a point 3 pixels inside the cell. wParam
                    ' 1 marks the left button as held on the down message.
                    Dim m As Message = Message.Create(grid.Handle, code, New IntPtr(If(code = &H201, 1, 0)), New IntPtr((cell.Top + 3) << 16 Or (cell.Left + 3)))
                    ' WndProc is protected, so it is reached through reflection. The call on
                    ' Control's method still dispatches to the grid's override.
                    GetType(System.Windows.Forms.Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {m})
                Next
                Assert.False(combo.DroppedDown)
                ' Row 1's BER_ID must become the value.
                Assert.Equal(ids(1), combo.Value)

                ' Expecting ids(2) relies on the grid's current row still being 1 from the click,
                ' so that one Down reaches row 2.
                combo.DroppedDown = True
                For Each key As Keys In {Keys.Down, Keys.Enter}
                    ' Arrow keys and Enter are handled in key preprocessing, so WM_KEYDOWN goes to
                    ' PreProcessMessage with the key code in wParam rather than to WndProc.
                    grid.PreProcessMessage(Message.Create(grid.Handle, &H100, New IntPtr(key), IntPtr.Zero))   ' WM_KEYDOWN
                Next
                Assert.False(combo.DroppedDown)
                Assert.Equal(ids(2), combo.Value)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>Verwaltung → Qualifikationen: the list is grouped by Berufsgruppe, each group headed by its name.</summary>
    <Fact>
    Public Sub QualifikationenAreGroupedByTheirBerufsgruppe()
        Using boxes As New MessageBoxes
            ' A new id comes back negative, so it is negated to get the BER_ID.
            Dim logo As Integer = -Serien.Procedure("PRC_INSERT_BERUFSGRUPPE", "@kurz", "LOG", "@name", "Logopädie")
            ' Without a Qualifikation in Logopädie, no group header would exist for it.
            Serien.Procedure("PRC_INSERT_QUALIFIKATION", "@ber_id", logo, "@kurz", "STI", "@name", "Stimmtherapie")
            Using form As New QualifikationGrid
                form.Show()
                Dim grid As GridExBase = Control(Of GridExBase)(form, "grdQualifikation")
                ' All rows are walked by index, and only the captions of group header rows are
                ' kept.
                Dim headers As IEnumerable(Of String) = Enumerable.Range(0, grid.RowCount).Select(Function(i) grid.GetRow(i)).
                    Where(Function(row) row.RowType = Janus.Windows.GridEX.RowType.GroupHeader).Select(Function(row) row.GroupCaption)
                ' Contains is used because other Berufsgruppen in the database add their own
                ' headers.
                Assert.Contains("Berufsgruppe: Logopädie", headers)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
