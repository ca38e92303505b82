Imports System.IO
Imports DataDynamics.ActiveReports
Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class GeburtstagsbuchungTests

    ''' <summary>
    ''' A new patient saved for a Geburtstagsbuchung (ST_AUSWAHL Extension/PatientValnotia): back
    ''' from the booking, Speichern und schließen saves it; the booking's confirmation shows the time
    ''' and the wish that the booking stores (PRC_UPDATE_PATIENT_VALNOTIA, as the booking's OK does).
    ''' </summary>
    <Fact>
    Public Sub NewPatientIsSavedAfterTheBookingAndTheConfirmationShowsTheWish()
        ' The setting turns the booking on for this test only. Finally sets it back to False, so
        ' later tests see it off.
        Dim setting As New Priderex.TelteVex.Database.DbSetting("Extension", "PatientValnotia", "False")
        setting.SetValue(True)
        Try
            ' The boxes are answered with Yes, which accepts the question whether to save the new
            ' patient before the booking.
            Using boxes As New MessageBoxes(DialogResult.Yes), dialog As New PatientDialog With {.InsertMode = True}
                dialog.Show(False)
                Control(Of TextBoxBase)(dialog, "txtNachname").Text = "Feier"
                Control(Of TextBoxBase)(dialog, "txtTelefon").Text = "040 123456"
                ' Each PatientValnotiaDialog that opens while this Using is active is closed at
                ' once, as if the user came back from the booking without booking.
                Using Modal.Answer(Of PatientValnotiaDialog)(Sub(booking) booking.Close())
                    ' Opening the booking for an unsaved patient raises the question that the last
                    ' assertion expects.
                    Control(Of DotNetWidgets.DotNetToolbarButtonItem)(dialog, "btnErweitert").PerformClick()
                End Using
                Assert.Equal(DialogBaseResult.OK, dialog.Accept())
                ' The booking's store is called directly with the new patient's id: the date three
                ' days ahead, time wish "1" and package "Gold".
                Serien.Procedure("PRC_UPDATE_PATIENT_VALNOTIA", "@pat_id", dialog.IdValue, "@datum", Today.AddDays(3), "@zeitwunsch", "1", "@paket", "Gold")
                ' The confirmation template is read from reports/ beside the test assembly, not
                ' from ST_REPORT.
                Using viewer As New ReportViewer With {.ReportName = Path.Combine(Path.GetDirectoryName(GetType(GeburtstagsbuchungTests).Assembly.Location), "reports", "BuchungValnotia.rpx")}
                    viewer.Parameters.Add("@PAT_ID", dialog.IdValue.ToString)
                    viewer.Show()
                    Dim text As String = String.Join(" ", Control(Of Viewer.Viewer)(viewer, "Viewer1").Document.Pages.SelectMany(Function(p) p.Items.OfType(Of Document.TextItem)()).Select(Function(t) t.Text))
                    ' Time wish "1" must show as 10:00 beside the package.
                    Assert.Contains(Today.AddDays(3).ToString("dd.MM.yyyy") & " 10:00 Gold", text)
                    Assert.Contains("Samstag/Sonntag/Feiertag 10.00 - 14.00 Uhr", text)
                End Using
                ' The window title, "Feier - Patient", and the question are joined by ": ".
                ' Exactly this one message may appear.
                Assert.Equal("Feier - Patient: Der Patient muss gespeichert werden, bevor Sie eine Geburtstagsbuchung erfassen können. Wollen Sie den Patienten jetzt speichern?", boxes.ToString())
            End Using
        Finally
            setting.SetValue(False)
        End Try
    End Sub

End Class
