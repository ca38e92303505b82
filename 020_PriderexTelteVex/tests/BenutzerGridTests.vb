Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

''' <summary>
''' Tests in the "Database" collection share DatabaseFixture's database and login and do not run in
''' parallel with each other.
''' </summary>
<Collection("Database")>
Public Class BenutzerGridTests

    ''' <summary>Verwaltung → Benutzer for a user without the admin right lists that user alone; an administrator sees every user.</summary>
    <Fact>
    Public Sub UserWithoutAdminRightSeesOnlyHimself()
        Serien.Procedure("PRC_INSERT_BENUTZER", "@kurz", "BZ", "@nachname", "Benutzer", "@rechte", "T")
        ' The fixture's login already lists BZ, so the single-row result below comes from the
        ' changed user, not from a missing row.
        Assert.Contains("BZ", Listed())
        ' Keep the shared login to restore in Finally; later tests rely on it.
        Dim name As String = DbConnection.UserName, rights As String = DbConnection.UserRights
        Try
            DbConnection.UserName = "BZ"
            DbConnection.UserRights = "T"
            Assert.Equal({"BZ"}, Listed())
        Finally
            DbConnection.UserName = name
            DbConnection.UserRights = rights
        End Try
    End Sub

    Private Shared Function Listed() As String()
        Using boxes As New MessageBoxes, grid As New BenutzerGrid
            grid.Fill()
            Assert.Equal("", boxes.ToString())
            ' Read BEN_KURZ from the data the grid was filled with.
            Return CType(Control(Of GridExBase)(grid, "grdBenutzer").DataSource, DataSet).Tables(0).Rows.Cast(Of DataRow).Select(Function(row) CStr(row("BEN_KURZ"))).ToArray()
        End Using
    End Function

End Class
