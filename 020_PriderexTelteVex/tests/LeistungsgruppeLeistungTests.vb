Imports Priderex.Common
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

    ''' <summary>
    ''' A variable service group added whole to a stored prescription (Leistungsgruppe hinzufügen,
    ''' "Nein" to its question) is one line of duration "variabel": saved as the group (typ 2, no
    ''' duration), shown so when the prescription is opened again, and removed there while the
    ''' interface locks its services (the line is kept among the removed ones).
    ''' </summary>
    <Fact>
    Public Sub VariableGroupIsKeptWholeInAPrescription()
        Dim lgrId As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNGSGRUPPE", "@kurz", "VAR50A", "@name", "Variabel 50", "@variabel", True)
        Dim leiId As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "KG50A", "@name", "KG 50", "@dauer", 20)
        Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Variabel", "@vorname", "Vera")
        Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@pat_id", patient, "@anzahl", 6, "@datum", Today, "@typ", 1)
        Serien.Procedure("PRC_INSERT_AUFTRAG_LEISTUNG", "@auf_id", auftrag, "@ref_id", leiId, "@anzahl", 6, "@folge", 1, "@dauer", 20)
        Using boxes As New MessageBoxes(DialogResult.No)
            Using dialog As New AuftragDialog With {.IndexValue = auftrag}
                dialog.Show(False)
                Assert.Equal(1, DialogAnswer(Of LeistungsgruppeGrid).Pick(dialog, "AddLeistungsgruppe", lgrId))
                Assert.Equal(DialogBaseResult.OK, dialog.Accept())
            End Using
            Assert.Equal({"1 20", "2 "}, CalendarFormTests.Werte(Of String)("select ALE_REF_TYP || ' ' || coalesce(ALE_DAUER::varchar, '') from ST_AUFTRAG_LEISTUNG where ALE_AUF_ID = " & auftrag & " order by ALE_FOLGE"))
            XmlInterface.Active("default") = True
            Try
                Using dialog As New AuftragDialog With {.IndexValue = auftrag}
                    dialog.Show(False)
                    Dim zeilen As DbDataSet = Control(Of DbDataSet)(dialog, "dtsAuftragLeistung")
                    Assert.Equal({"20", "variabel"}, zeilen.Rows.Cast(Of DataRow).Select(Function(row) CStr(row("ALE_DAUER"))))
                    Control(Of GridExBase)(dialog, "grdLeistung").SelectedIndex = 2
                    Control(Of Button)(dialog, "btnRemove").PerformClick()
                    Assert.Equal({"20"}, zeilen.Rows.Cast(Of DataRow).Select(Function(row) CStr(row("ALE_DAUER"))))
                End Using
            Finally
                XmlInterface.Active("default") = False
            End Try
            Assert.Equal({"VAR50A hinzufügen: " & Config.Config.Leistungsgruppe.Full1 & " Variabel 50 ist variabel."}, boxes.Texts.Select(Function(t) t.Split(ControlChars.Cr)(0)))
        End Using
    End Sub

End Class
