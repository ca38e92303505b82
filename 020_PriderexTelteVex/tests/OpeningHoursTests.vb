Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class OpeningHoursTests

    ''' <summary>
    ''' Einstellungen → Öffnungszeiten: hours drawn over the loaded plan (PRC_FILL_PLAN, keyed by
    ''' PLA_ID) are saved, and saved again after a second change.
    ''' </summary>
    <Fact>
    Public Sub ChangedOpeningHoursAreSavedOverTheLoadedPlan()
        Using boxes As New MessageBoxes
            For Each wochentag As Integer In {2, 3}
                Using dialog As New EinstellungenDialog
                    dialog.Show(False)
                    Dim plan As TimeStatusGrid = Control(Of TimeStatusGrid)(dialog, "grdPlan")
                    For column As Integer = 0 To 5
                        plan.Values(wochentag - 1, column) = 101
                    Next
                    plan.ForceUpdate()
                    Assert.True(dialog.Update(), boxes.ToString())
                End Using
                Assert.Equal(1, CInt(DbCommand.ExecuteScalar("select count(*) from ST_PLAN where PLA_TYP = 1 and PLA_MIT_ID is null and PLA_WERT = 101 and PLA_WOCHENTAG = " & wochentag, False)))
            Next
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
