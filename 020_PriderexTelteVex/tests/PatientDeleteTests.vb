Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class PatientDeleteTests

    ''' <summary>
    ''' Verwaltung → Patienten: the Nummer column shows the patient's number; Löschen, answered as a
    ''' user answers (Ja to the planned appointments and to the deletion, then "LÖSCHEN" and the
    ''' user's short name), anonymises the patient and deletes its planned appointment, whose
    ''' prescription is open again, and the list finds its place again through its locator (client
    ''' name, then patient name).
    ''' </summary>
    <Fact>
    Public Sub DeletedPatientIsAnonymisedAndTheListFindsItsPlace()
        Dim id As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nummer", "2323", "@nachname", "Löschmann", "@vorname", "Lea")
        Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@pat_id", id, "@anzahl", 6, "@datum", Today, "@typ", 1)
        Dim termin As Integer = -Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.AUFTRAG), "@beginn", Today.AddDays(3).AddHours(10), "@dauer", 30, "@auf_id", auftrag, "@pat_id", id)
        ' The patient list kept by the program (DataSetFactory) is read anew, as after a save.
        DataSetFactory.Set("ST_PATIENT", "", Nothing)
        Dim shown As New List(Of String)
        Using window As New MainWindowScope, answers As New DialogAnswer(Of Form)(Sub(form) Answer(form, shown)), grid As New PatientGrid
            grid.Show(False)
            Dim patienten As GridExBase = Control(Of GridExBase)(grid, "grdPatient")
            grid.Locate("Löschmann")
            Assert.Equal(id, CInt(patienten.GetValue("PAT_ID")))
            Assert.Equal(2323, CInt(patienten.GetValue("IndexMember")))
            Assert.True(grid.Delete())
            grid.Locate("Anonym")
            Assert.Equal(id, CInt(patienten.GetValue("PAT_ID")))
        End Using
        Assert.Equal({"Achtung", "Patient löschen", "PatientDeleteDialog"}, shown)
        Assert.Equal("Anonym", CStr(DbCommand.ExecuteScalar("select PAT_NACHNAME from ST_PATIENT where PAT_ID = " & id, False)))
        Assert.Equal({1, 6}, {CInt(CalendarFormTests.Gespeichert(termin)("TER_DELETED")), CInt(DbCommand.ExecuteScalar("select AUF_OFFEN from ST_AUFTRAG where AUF_ID = " & auftrag, False))})
    End Sub

    Private Shared Sub Answer(form As Form, shown As List(Of String))
        If form.GetType().Name = "MessageBoxForm" Then
            shown.Add(form.Text)
            form.DialogResult = DialogResult.Yes
        ElseIf TypeOf form Is PatientDeleteDialog Then
            shown.Add(form.GetType().Name)
            Control(Of TextBox)(form, "txtDeleteText").Text = "LÖSCHEN"
            Control(Of TextBox)(form, "txtShortName").Text = DbConnection.UserName
            Control(Of Button)(form, "btnDelete").PerformClick()
        End If
    End Sub

End Class

''' <summary>
''' The main window with its folder list, as MainModule keeps it after the start, while it lives
''' (the grids, dialogs and the calendar reach it).
''' </summary>
Public Class MainWindowScope
    Implements IDisposable

    Public Sub New()
        MainModule.MainWindow = New MainForm With {.FolderForm = New FolderForm()}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MainModule.MainWindow.FolderForm.Dispose()
        MainModule.MainWindow.Dispose()
        MainModule.MainWindow = Nothing
    End Sub
End Class
