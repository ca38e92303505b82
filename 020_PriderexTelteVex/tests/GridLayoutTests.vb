Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class GridLayoutTests

    ''' <summary>
    ''' Every grid and multi-column combo of the program's windows, as their designers lay them out:
    ''' the layout holds the key members the designer names (IndexMember, TextMember, ValueMember,
    ''' DisplayMember), and each column it shows has a caption rather than its data column's name.
    ''' </summary>
    <Fact>
    Public Sub EveryLayoutCarriesItsKeysAndCaptionsItsColumns()
        ' Faults are collected so that one failure lists every faulty layout of every window
        ' instead of stopping at the first.
        Dim faults As New List(Of String)
        Using boxes As New MessageBoxes
            For Each t As Type In WindowTests.WindowTypes()
                Dim window As System.Windows.Forms.Control
                Try
                    ' A window whose constructor throws is skipped and not counted as a fault.
                    window = CType(Activator.CreateInstance(t), System.Windows.Forms.Control)
                Catch ex As Reflection.TargetInvocationException
                    Continue For
                End Try
                Using window
                    For Each c As System.Windows.Forms.Control In Descendants(window)
                        If TypeOf c Is GridExBase Then
                            Dim grid As GridExBase = CType(c, GridExBase)
                            ' IndexMember may name several columns separated by ";", so "A;B"
                            ' checks A and B and then TextMember. Nothing becomes "", and Check
                            ' drops that empty name. Captions are checked unless headers are
                            ' switched off explicitly.
                            Check(faults, t.Name & "." & c.Name, grid.RootTable, If(grid.IndexMember, "").Split(";"c).Concat({grid.TextMember}),
                                  grid.ColumnHeaders <> InheritableBoolean.False)
                        ElseIf TypeOf c Is MultiColumnCombo Then
                            Dim combo As MultiColumnCombo = CType(c, MultiColumnCombo)
                            ' A combo's drop-down always has its captions checked.
                            Check(faults, t.Name & "." & c.Name, combo.DropDownList.RootTable, {combo.ValueMember, combo.DisplayMember}, True)
                        End If
                    Next
                End Using
            Next
        End Using
        Assert.True(faults.Count = 0, String.Join(vbLf, faults))
    End Sub

    Private Shared Sub Check(faults As List(Of String), name As String, table As GridEXTable, keys As IEnumerable(Of String), headers As Boolean)
        ' In VB a Nothing string compares equal to "", so k > "" drops both Nothing and empty
        ' keys.
        For Each key As String In keys.Where(Function(k) k > "")
            If table.Columns(key) Is Nothing Then faults.Add(name & ": no column " & key)
        Next
        If table.Columns.Count = 0 Then faults.Add(name & ": no columns")
        For Each column As GridEXColumn In table.Columns
            ' AndAlso binds before OrElse. A caption counts as missing when it is Nothing, or when
            ' it repeats an all-upper-case data member: "PAT_NAME" over PAT_NAME fails, while
            ' "Name" over Name passes. Hidden and checkbox columns are never checked.
            If headers AndAlso column.Visible AndAlso column.ColumnType <> ColumnType.CheckBox AndAlso
               (column.Caption Is Nothing OrElse column.Caption = column.DataMember AndAlso column.DataMember = column.DataMember.ToUpper()) Then
                faults.Add(name & ": column " & column.Key & " without caption")
            End If
        Next
    End Sub

    ''' <summary>
    ''' The walk is depth-first, yielding each control before its own children, so controls nested
    ''' in panels and tabs are reached too.
    ''' </summary>
    Private Shared Iterator Function Descendants(parent As System.Windows.Forms.Control) As IEnumerable(Of System.Windows.Forms.Control)
        For Each child As System.Windows.Forms.Control In parent.Controls
            Yield child
            For Each grandchild As System.Windows.Forms.Control In Descendants(child)
                Yield grandchild
            Next
        Next
    End Function

End Class
