Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Xunit

<Collection("Database")>
Public Class TerminlisteDialogTests

    ''' <summary>
    ''' Kalender → Termine drucken: the employees saved last time are checked again (one that no longer
    ''' exists drops out), and OK, for a date of one's own, saves the checked ones before the list is
    ''' printed.
    ''' </summary>
    <Fact>
    Public Sub CheckedEmployeesAreRememberedForTheNextList()
        Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", "TL", "@nachname", "Liste")
        Dim ressourcen As New DbSetting("Terminliste", "Ressourcen", "")
        ressourcen.SetValue(mitId & "|999999")
        Dim shown As New List(Of String)
        Using answers As New DialogAnswer(Of Form)(Sub(form) If TypeOf form Is ReportViewer OrElse form.GetType().Name = "MessageBoxForm" Then shown.Add(form.Text) : form.Close()),
              dialog As New TerminlisteDialog
            dialog.Show(False)
            Dim mitarbeiter As DataTable = CType(Control(Of GridExBase)(dialog, "grdMitarbeiter").DataSource, DataSet).Tables(0)
            Assert.Equal({mitId}, mitarbeiter.Select("CheckMember = true").Select(Function(row) CInt(row("MIT_ID"))))
            Control(Of CalendarComboBase)(dialog, "calDatum").Value = Today
            Control(Of Button)(dialog, "btnOK").PerformClick()
        End Using
        ressourcen.Read()
        Assert.Equal("Seitenansicht - Termine", shown.First())
        Assert.Equal(mitId.ToString(), ressourcen.GetString())
    End Sub

End Class
