Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class LeistungsgruppeLeistungTests

    ''' <summary>
    ''' A stored service group lists its services with name and duration, in the rows that
    ''' Hinzufügen extends (LGL_LEI_NAME, LGL_LEI_DAUER).
    ''' </summary>
    <Fact>
    Public Sub StoredGroupListsItsServicesWithNameAndDuration()
        Dim lgrId As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNGSGRUPPE", "@kurz", "LG23", "@name", "Gruppe 23", "@anzahl", 6)
        Dim leiId As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "LV23", "@name", "Vorbereitung 23", "@dauer", 15, "@vorbereitung", True)
        Serien.Procedure("PRC_INSERT_LEISTUNGSGRUPPE_LEISTUNG", "@lgr_id", lgrId, "@lei_id", leiId, "@anzahl", 1, "@folge", 1)
        Using boxes As New MessageBoxes, dialog As New LeistungsgruppeDialog With {.IndexValue = lgrId}
            dialog.Show(False)
            Dim leistungen As DataTable = CType(Control(Of GridExBase)(dialog, "grdLeistung").DataSource, DataSet).Tables(0)
            Assert.Equal({"Vorbereitung 23 (15)"}, leistungen.Rows.Cast(Of DataRow).Select(Function(row) CStr(row("LGL_LEI_NAME")) & " (" & CInt(row("LGL_LEI_DAUER")) & ")"))
        End Using
    End Sub

End Class
