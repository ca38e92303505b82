Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

''' <summary>
''' Same "Database" collection, since the import writes into ST_LEISTUNG.
''' </summary>
<Collection("Database")>
Public Class LeistungImportDialogTests

    ''' <summary>Verwaltung → Leistungen → Import with Logopädie ticked brings in the speech therapy services.</summary>
    <Fact>
    Public Sub LogopaedieServicesAreImported()
        Using boxes As New MessageBoxes
            Using dialog As New LeistungImportDialog
                dialog.Show()
                Control(Of CheckBoxBase)(dialog, "chkLogo").Checked = True
                Control(Of Button)(dialog, "btnOK").PerformClick()
                ' Clicking OK must close the dialog with OK, not leave it open or cancelled.
                Assert.Equal(DialogResult.OK, dialog.DialogResult)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
        ' Exactly one ST45 row is required, so the import must bring the service in and must not
        ' add it twice.
        Assert.Equal(1, CInt(DbCommand.ExecuteScalar("select count(*) from ST_LEISTUNG where LEI_KURZ = 'ST45'", False)))
    End Sub

End Class
