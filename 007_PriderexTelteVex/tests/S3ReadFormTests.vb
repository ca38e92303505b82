Imports System.IO
Imports System.Windows.Forms
Imports Priderex.Common
Imports Xunit

''' <summary>
''' The "Test TelteVex" button of the S3 import program: it logs in as XML and lists the
''' patients of the TelteVex database by name.
''' </summary>
Public Class S3ReadFormTests
    Implements IDisposable

    ' Runs before the test method is compiled, which already starts S3Import's Settings.
    Public Sub New()
        TelteVexDatabase.Open()
        ' S3Settings reads config.ini from Application.StartupPath, the runner's folder here. The
        ' countdown is long, so the import does not start on its own.
        File.WriteAllText(Path.Combine(Application.StartupPath, "config.ini"),
            "[connection]" & vbCrLf & "dsn=S3" & vbCrLf & "autostart=600" & vbCrLf &
            "[teltevex]" & vbCrLf & "server=127.0.0.1,1433" & vbCrLf & "database=" & DbCommand.DefaultConnection.InitialCatalog & vbCrLf & "user=sa" & vbCrLf & "pass=sa" & vbCrLf)
    End Sub

    ' The runner's folder is shared by every test assembly.
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path.Combine(Application.StartupPath, "config.ini"))
    End Sub

    <Fact>
    Public Sub TestTelteVexListsPatients()
        DbCommand.ExecuteNonQuery("insert into ST_PATIENT (PAT_NACHNAME, PAT_VORNAME, PAT_STATUS) values ('S3Lese', 'Iris', 'A')", False)
        Dim form As New S3ReadForm
        form.Show()
        Try
            CType(form.Controls("btnTestST"), Button).PerformClick()
            Dim log As String = form.Controls("txtLog").Text
            Assert.StartsWith("TelteVex verbinden...OK.", log)
            Assert.Contains(vbCrLf & "S3Lese, Iris" & vbCrLf, log)
        Finally
            CType(form.Controls("btnClose"), Button).PerformClick()
        End Try
    End Sub

End Class
