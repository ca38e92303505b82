Imports System.IO
Imports Priderex.Common
Imports Xunit

Public Class VerordnungenImportTests

    ''' <summary>
    ''' A prescription entered while the Starke Praxis interface was off has no number. Once the
    ''' practice's IK comes from the interface (its first client takes it, as DbMandant.Import writes
    ''' it), Import → Offene Verordnungen and Verordnungen prüfen run through the prescriptions
    ''' (their import key is number and IK) and leave that prescription alone.
    ''' </summary>
    <Fact>
    Public Sub PrescriptionsWithoutNumberPassTheImportOfThePracticesIK()
        ' Started as the program starts: SUPER logged in, the texts localised.
        TelteVexDatabase.Open()
        Config.Config.Localization()
        Dim login As DbCommand = TelteVexDatabase.Procedure("PRC_INSERT_ANMELDUNG", "@kurz", "SUPER", "@passwort", "")
        login.Parameters.Add(New DbParameter("@id", GetType(Integer), ParameterDirection.Output))
        login.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), ParameterDirection.Output, 20))
        login.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date), ParameterDirection.Output))
        login.Execute()
        DbConnection.UserName = login.GetParameter("@ben_kurz").Value
        DbConnection.LoginTime = DataConvert.ReadDateTime(login.GetParameter("@anm_zeit").ValueObject)
        Try
            ImportAndCheck()
        Finally
            ' Nobody stays logged in for the tests that follow (Open forgets the login).
            TelteVexDatabase.Open()
        End Try
    End Sub

    Private Shared Sub ImportAndCheck()
        Dim patient As Integer = TelteVexDatabase.Insert("PRC_INSERT_PATIENT", "@nachname", "Import", "@vorname", "Ida")
        Dim auftrag As Integer = TelteVexDatabase.Insert("PRC_INSERT_AUFTRAG", "@nummer", "", "@pat_id", patient, "@anzahl", 6, "@typ", 1)
        Dim newKey As String = ""
        Assert.True(XmlMandant.WriteXml("<mandant ik=""260326822"" />", "<mandant ik=""260326822"" name=""Praxis Import"" />", newKey, 0) > 0)
        Assert.Equal(1, CInt(DbCommand.ExecuteScalar("select MAN_ID from ST_MANDANT where MAN_IK = '260326822'", False)))

        Dim folder As String = Path.Combine(Path.GetTempPath(), "sp_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        XmlInterface.XmlDll = StarkePraxis.XmlDllFactory.GetDll("dll", False, folder)
        Dim messages As New List(Of String)
        Using closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                            messages.Add(form.Text & ": " & CStr(form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(form)))
                                            form.Close()
                                        Next
                                    End Sub
            closer.Start()
            DbAuftrag.Import(False)
            Assert.True(DbAuftrag.Check())
        End Using
        Assert.Equal({"Verordnungen prüfen: Die Überprüfung wurde abgeschlossen."}, messages)
        Assert.Equal("A", CStr(DbCommand.ExecuteScalar("select AUF_STATUS from ST_AUFTRAG where AUF_ID = " & auftrag, False)))
    End Sub

End Class
