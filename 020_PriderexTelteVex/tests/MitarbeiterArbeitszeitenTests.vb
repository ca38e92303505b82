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
            Using window As New MainWindowScope, dialog As New MitarbeiterDialog With {.InsertMode = True}
                dialog.Show(False)
                Control(Of TextBoxBase)(dialog, "txtKurzname").Text = "NP"
                Control(Of TextBoxBase)(dialog, "txtNachname").Text = "Neuplan"
                Assert.Equal(DialogBaseResult.OK, dialog.Accept())
                id = dialog.IndexValue
            End Using
        End Using
        Assert.Equal({"Arbeitszeit", "Berufsgruppe", "Tagesansicht"}, asked)
        Assert.True(CInt(DbCommand.ExecuteScalar("select count(*) from ST_PLAN where PLA_TYP = 1 and PLA_MIT_ID = " & CInt(id), False)) > 0)
    End Sub

    ''' <summary>
    ''' An employee whose weekly plan is changed while a coming day has working times of its own
    ''' (PLA_TYP 2, counted with DATEDIFF(DAY, 0, …)): the dialog asks whether to overwrite them,
    ''' and Ja removes that day.
    ''' </summary>
    <Fact>
    Public Sub ChangedPlanAsksToOverwriteADayOfItsOwn()
        Dim id As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "IA", "@nachname", "Individuell")
        For Each typ As String In {"1, 'ARBEITSZEIT', '2000-01-04 08:00', '2000-01-04 12:00'", "2, 'ABWESEND', '2030-01-08 08:00', '2030-01-08 12:00'"}
            DbCommand.ExecuteNonQuery("insert into ST_PLAN (PLA_MIT_ID, PLA_WOCHENTAG, PLA_WERT, PLA_TYP, PLA_STATUS, PLA_BEGINN, PLA_ENDE) values (" & id & ", 2, 1, " & typ & ")", False)
        Next
        Using window As New MainWindowScope, boxes As New MessageBoxes(DialogResult.Yes), dialog As New MitarbeiterDialog With {.IndexValue = id}
            dialog.Show(False)
            Dim plan As TimeStatusGrid = Control(Of TimeStatusGrid)(dialog, "grdPlan")
            plan.Values(0, 0) = 101
            plan.ForceUpdate()
            Assert.Equal(DialogBaseResult.OK, dialog.Accept())
            Assert.Contains(boxes.Texts, Function(text) text.StartsWith("Plan bearbeiten: Es gibt 1 Arbeitstag,"))
        End Using
        Assert.Equal(0, CInt(DbCommand.ExecuteScalar("select count(*) from ST_PLAN where PLA_TYP = 2 and PLA_MIT_ID = " & id, False)))
    End Sub

End Class
