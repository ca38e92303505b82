Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class ListenAktualisierenTests

    ''' <summary>
    ''' The list of categories and the main window's group pane poll PRC_TIMER (GridBase.OnTimer) and
    ''' see a category and a group that another login saved after they were filled.
    ''' </summary>
    <Fact>
    Public Sub CategoryAndGroupListsSeeAnotherLoginsChange()
        Using boxes As New MessageBoxes
            Using kategorien As New KategorieGrid, gruppen As New GruppeTask
                kategorien.Fill()
                gruppen.Fill()
                Dim other As Date = AnotherLogin()
                TelteVexDatabase.Insert("PRC_INSERT_KATEGORIE", "@ben_kurz", "XML", "@anm_zeit", other, "@name", "Neu von XML", "@ik", "")
                TelteVexDatabase.Insert("PRC_INSERT_GRUPPE", "@ben_kurz", "XML", "@anm_zeit", other.ToString("dd.MM.yyyy HH:mm:ss"), "@name", "Neu von XML")
                For Each grid As GridBase In {kategorien, gruppen}
                    grid.OnTimer()
                    Assert.False(Control(Of DbCommand)(grid, "dbcTimer").HasErrors, Control(Of DbCommand)(grid, "dbcTimer").GetLastError().Text)
                    Assert.Equal(1, CInt(Control(Of DbDataSet)(grid, "dtsTimer").GetValue(0)))
                Next
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>The login time of user XML, logged in as 014's XmlInterface logs it in.</summary>
    Private Shared Function AnotherLogin() As Date
        Dim login As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ANMELDUNG") With {.HasResult = False}
        login.Parameters.Add(New DbParameter("@kurz", "XML"))
        login.Parameters.Add(New DbParameter("@passwort", GetType(String)))
        login.Parameters.Add(New DbParameter("@id", GetType(Integer), ParameterDirection.Output))
        login.Parameters.Add(New DbParameter("@ben_id", GetType(Integer), ParameterDirection.Output))
        login.Parameters.Add(New DbParameter("@ben_kurz", GetType(String), ParameterDirection.Output, 20))
        login.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date), ParameterDirection.Output))
        login.Execute()
        Return DataConvert.ReadDateTime(login.GetParameter("@anm_zeit").ValueObject)
    End Function

End Class
