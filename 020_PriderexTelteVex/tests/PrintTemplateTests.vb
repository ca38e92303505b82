Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class PrintTemplateTests

    ''' <summary>
    ''' Einstellungen → Drucken, Terminliste "...": the template chosen in the list (Auswählen)
    ''' becomes the appointment list's template.
    ''' </summary>
    <Fact>
    Public Sub TemplateChosenForTheAppointmentListIsTakenOver()
        Using boxes As New MessageBoxes, dialog As New EinstellungenDialog
            Dim id As Integer = -Serien.Procedure("PRC_INSERT_REPORT", "@name", "terminliste_h.rpx", "@bereich", "Termine", "@status", "A")
            dialog.Show(False)
            Using Modal.Answer(Of ReportGrid)(Sub(list)
                                                  list.SelectedIndex = id
                                                  ' Auswählen, when the list offers it.
                                                  If list.btnSelect.Visible Then list.btnSelect.PerformClick()
                                              End Sub)
                Dim button As Button = Control(Of Button)(dialog, "btnTerminliste")
                ' On its tab (Drucken), as the user sees it.
                Dim page As System.Windows.Forms.Control = button
                Do Until TypeOf page Is TabPage
                    page = page.Parent
                Loop
                CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
                button.PerformClick()
            End Using
            Assert.Equal("terminliste_h.rpx", Control(Of System.Windows.Forms.Control)(dialog, "txtTerminliste").Text)
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
