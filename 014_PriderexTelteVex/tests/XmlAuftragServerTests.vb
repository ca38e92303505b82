Imports Priderex.Common
Imports Xunit

''' <summary>
''' Runs against a TelteVex database on the SQL Server stand-in (TelteVexDatabase, from 002's tests),
''' one test of the collection at a time.
''' </summary>
<Collection("Database")>
Public Class XmlAuftragServerTests

    ''' <summary>
    ''' An attended appointment after unattended ones keeps the prescription from being deleted: the
    ''' check fails and every appointment stays linked, though each question is answered Yes.
    ''' </summary>
    <Fact>
    Public Sub AttendedAppointmentKeepsThePrescription()
        TelteVexDatabase.Open()
        Dim man As Integer = TelteVexDatabase.Insert("PRC_INSERT_MANDANT", "@kurz", "AUFTRAG", "@name", "Praxis Auftrag", "@ik", "260000002")
        DbCommand.ExecuteNonQuery("insert into ST_AUFTRAG (AUF_MAN_ID, AUF_NUMMER, AUF_STATUS) values (" & man & ", 'W1', 'A')", False)
        For Each termin As String In {"'TERMINIERT', '2024-03-04 09:00'", "'TERMINIERT', '2024-03-05 09:00'", "'WAHRGENOMMEN', '2024-03-06 09:00'"}
            DbCommand.ExecuteNonQuery("insert into ST_TERMIN (TER_AUF_ID, TER_STATUS, TER_BEGINN, TER_DELETED) select AUF_ID, " & termin & ", 0 from ST_AUFTRAG where AUF_NUMMER = 'W1'", False)
        Next
        Dim yes As New Timer With {.Interval = 200}
        AddHandler yes.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form).ToArray(), Sub(f) f.DialogResult = DialogResult.Yes)
        yes.Start()
        Try
            Assert.Equal(-1, XmlAuftrag.CheckXml(XmlAuftrag.FormatKey("260000002", "W1")))
        Finally
            yes.Stop()
        End Try
        Assert.Equal(3, DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(*) from ST_TERMIN join ST_AUFTRAG on AUF_ID = TER_AUF_ID where AUF_NUMMER = 'W1'", False)))
    End Sub

    ''' <summary>
    ''' Two services whose tariff numbers together make a combination service are stored as that one
    ''' service: UDF_FIND_KOMBI_LEISTUNG finds the last number of the list too.
    ''' </summary>
    <Fact>
    Public Sub ServicesOfACombinationAreStoredAsIt()
        TelteVexDatabase.Open()
        TelteVexDatabase.Insert("PRC_INSERT_MANDANT", "@kurz", "KOMBI", "@name", "Praxis Kombi", "@ik", "260000004")
        Dim newKey As String = Nothing
        Assert.True(XmlTarif.WriteXml(XmlTarif.FormatKey("260000004", "KOMBI"), "<tarif mandant=""260000004"" name=""KOMBI"" />", newKey, 0) > 0)
        For Each nummer As String In {"X1501", "X1502"}
            DbCommand.ExecuteNonQuery("insert into ST_TARIF_LEISTUNG (TLE_TAR_ID, TLE_LEI_ID, TLE_NUMMER) select TAR_ID, 9001, '" & nummer & "' from ST_TARIF where TAR_KURZ = 'KOMBI'", False)
        Next
        Assert.True(XmlAuftrag.WriteXml(XmlAuftrag.FormatKey("260000004", "K1"), "<auftrag mandant=""260000004"" nummer=""K1"" datum=""01.03.2024"" tarif=""KOMBI"" anzahl=""6"" /><leistung nummer=""X1501"" anzahl=""6"" /><leistung nummer=""X1502"" anzahl=""6"" />", newKey, 0, True) > 0)
        Assert.Equal(9001, DataConvert.ReadInteger(DbCommand.ExecuteScalar("select ALE_REF_ID from ST_AUFTRAG_LEISTUNG join ST_AUFTRAG on AUF_ID = ALE_AUF_ID where AUF_NUMMER = 'K1'", False)))
    End Sub

End Class
