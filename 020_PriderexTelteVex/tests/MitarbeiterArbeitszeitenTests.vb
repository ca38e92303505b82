Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class MitarbeiterArbeitszeitenTests

    ''' <summary>
    ''' A new employee saved from the dialog, its questions about working times and profession
    ''' answered Ja and the one about the day view Nein: the weekly plan is stored after the check
    ''' for days with working times of their own (Plan bearbeiten).
    ''' </summary>
    <Fact>
    Public Sub NewEmployeeIsSavedWithItsWeeklyPlan()
        Dim asked As New List(Of String)
        Dim id As Object
        Using answer As New Timer With {.Interval = 200}
            AddHandler answer.Tick, Sub()
                                        For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                            asked.Add(box.Text)
                                            box.DialogResult = If(box.Text = "Tagesansicht", DialogResult.No, DialogResult.Yes)
                                        Next
                                    End Sub
            answer.Start()
            ' The main window whose staff folder and calendars the save refreshes.
            MainWindow = New MainForm() With {.FolderForm = New FolderForm()}
            Try
                Using dialog As New MitarbeiterDialog With {.InsertMode = True}
                    dialog.Show(False)
                    Control(Of TextBoxBase)(dialog, "txtKurzname").Text = "NP"
                    Control(Of TextBoxBase)(dialog, "txtNachname").Text = "Neuplan"
                    Assert.Equal(DialogBaseResult.OK, dialog.Accept())
                    id = dialog.IndexValue
                End Using
            Finally
                MainWindow.FolderForm.Dispose()
                MainWindow.Dispose()
                MainWindow = Nothing
            End Try
        End Using
        Assert.Equal({"Arbeitszeit", "Berufsgruppe", "Tagesansicht"}, asked)
        Assert.True(CInt(DbCommand.ExecuteScalar("select count(*) from ST_PLAN where PLA_TYP = 1 and PLA_MIT_ID = " & CInt(id), False)) > 0)
    End Sub

End Class
