Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Xunit

''' <summary>
''' The "Database" collection runs these service tests one after another with the other database
''' tests.
''' </summary>
<Collection("Database")>
Public Class LeistungDialogTests

    ''' <summary>
    ''' A round trip: the service is entered through the dialog by Neu, then reopened by its id to
    ''' check that each field comes back.
    ''' </summary>
    <Fact>
    Public Sub NewServiceIsStoredAndLoadedAgain()
        Using boxes As New MessageBoxes
            Dim id As Object = Neu("MT", "Manuelle Therapie", 25)
            Using dialog As New LeistungDialog With {.IndexValue = id}
                dialog.Show(False)
                Assert.Equal("MT", Control(Of TextBoxBase)(dialog, "txtKurzname").Text)
                Assert.Equal("Manuelle Therapie", Control(Of TextBoxBase)(dialog, "txtName").Text)
                ' 25D is used because NumericUpDown.Value is a Decimal, so both sides have the
                ' same type.
                Assert.Equal(25D, Control(Of NumericUpDown)(dialog, "numDauer").Value)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>A service booked in a coming appointment stays; the user is told where it is used.</summary>
    <Fact>
    Public Sub ServiceInUseIsNotDeleted()
        Using boxes As New MessageBoxes
            Dim id As Object = Neu("KG", "Krankengymnastik", 20)
            ' A fixed date in 2030 keeps the appointment in the future whenever the test runs.
            Dim beginn As New Date(2030, 5, 6, 8, 0, 0)
            ' The administrative appointment refers to the service through @lei_id. The assertion
            ' requires a negative return, which the other calls negate to get a new id, so the
            ' booking must have been stored.
            Assert.True(Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.VERWALTUNG), "@beginn", beginn, "@ende", beginn.AddMinutes(20),
                                         "@dauer", 20, "@lei_id", CInt(id), "@checkpast", False) < 0)
            ' As LeistungGrid.Delete does: a new dialog for the selected service, not shown.
            Using dialog As New LeistungDialog With {.IndexValue = id}
                ' Delete returns False when it refuses, and the dialog is never shown.
                Assert.False(dialog.Delete())
            End Using
            ' The status must still be "A", so the service row is neither deleted nor given
            ' another status.
            Assert.Equal("A", CStr(DbCommand.ExecuteScalar("select LEI_STATUS from ST_LEISTUNG where LEI_ID = " & CInt(id), False)))
            ' The recorded text joins the caption, made from the short name and "löschen", with
            ' the message that names the service.
            Assert.Equal("KG löschen: Die Leistung ""Krankengymnastik"" wird noch in Terminen verwendet und kann daher nicht gelöscht werden.", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Reihenfolge of a saved service lists the staff of its profession, the higher rank first
    ''' (EB, then EA); EA moved up and OK ranks it first (PRC_UPDATE_LEISTUNG_MITARBEITER).
    ''' </summary>
    <Fact>
    Public Sub StaffMovedUpInTheRankingComesFirst()
        Using boxes As New MessageBoxes
            ' A new profession is added by SQL. Its id is read back as the largest BER_ID, which
            ' is only the new row because nothing else inserts in between in this serialized
            ' collection.
            DbCommand.ExecuteNonQuery("insert into ST_BERUFSGRUPPE (BER_KURZ, BER_NAME, BER_STATUS) values ('ERG', 'Ergotherapie', 'A')", False)
            Dim ber As Integer = CInt(DbCommand.ExecuteScalar("select max(BER_ID) from ST_BERUFSGRUPPE", False))
            ' EA is created before EB, and both are assigned to the profession, so both are listed
            ' under it in the ranking.
            For Each kurz As String In {"EA", "EB"}
                Dim mitId As Integer = -Serien.Procedure("PRC_INSERT_MITARBEITER", "@kurz", kurz, "@nachname", kurz)
                DbCommand.ExecuteNonQuery("insert into ST_MITARBEITER_BERUFSGRUPPE (MBE_MIT_ID, MBE_BER_ID) values (" & mitId & ", " & ber & ")", False)
            Next
            Dim id As Object = Neu("ET", "Ergotherapie", 45)
            Using dialog As New LeistungDialog With {.IndexValue = id}
                dialog.Show(False)
                ' The profession is chosen and saved with Update before Reihenfolge is opened,
                ' because the ranking is described for a saved service.
                Control(Of ComboBox)(dialog, "cboBerufsgruppe").SelectedValue = ber
                Assert.True(dialog.Update())
                Using Modal.Answer(Of LeistungPrioDialog)(Sub(prio)
                                                              ' MoveLast selects the lower-ranked entry, EA. One
                                                              ' step up puts it above EB, and OK stores the new
                                                              ' order.
                                                              Control(Of GridExBase)(prio, "grdMitarbeiter").MoveLast()
                                                              Control(Of Button)(prio, "btnUpMitarbeiter").PerformClick()
                                                              Control(Of Button)(prio, "btnOK").PerformClick()
                                                          End Sub)
                    Control(Of Button)(dialog, "btnPrio").PerformClick()
                End Using
            End Using
            ' Sorting by LMI_PRIO descending and taking the scalar (the first row) returns the
            ' highest-ranked short name, which must now be EA.
            Assert.Equal("EA", CStr(DbCommand.ExecuteScalar("select LMI_MIT_KURZ from ST_LEISTUNG_MITARBEITER where LMI_LEI_ID = " & CInt(id) & " order by LMI_PRIO desc", False)))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Saved while the Starke Praxis interface is active, a service takes its number in the
    ''' client's tariff from the interface; a prescription imported with that number gets it.
    ''' </summary>
    <Fact>
    Public Sub ServiceSavedWithTheInterfaceIsFoundByItsNumberOnImport()
        ' The active interface object is kept, so the Finally block can put it back for the other
        ' tests.
        Dim dll As StarkePraxis.IXmlDll = XmlInterface.XmlDll
        ' A GUID in the name gives each run its own empty folder for the interface.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "sp_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        XmlInterface.XmlDll = StarkePraxis.XmlDllFactory.GetDll("dll", False, folder)
        XmlInterface.Active("default") = True
        Try
            Using boxes As New MessageBoxes
                ' The client row carries the IK that the XML entries below refer to. The Finally
                ' block sets its status to 'D', so it is retired rather than removed.
                DbCommand.ExecuteNonQuery("insert into ST_MANDANT (MAN_KURZ, MAN_NAME, MAN_IK, MAN_ORDNER, MAN_STATUS) values ('TL', 'Tarif', '260326842', '', 'A')", False)
                TelteVexDatabase.Insert("PRC_INSERT_TARIF", "@ik", "260326842", "@kurz", "GKV", "@name", "Kasse")
                ' Maps short name LY for this client and tariff GKV to the number X0501.
                XmlInterface.XmlDll.InsertXml("<leistung mandant=""260326842"" kurz=""LY"" tarif=""GKV"" />", "<leistung nummer=""X0501"" />", Nothing, 0)
                ' Prescription T1 asks for 6 units of X0501, dated today in dd.MM.yyyy form.
                XmlInterface.XmlDll.InsertXml("<auftrag mandant=""260326842"" nummer=""T1"" />", "<auftrag mandant=""260326842"" nummer=""T1"" datum=""" & Today.ToString("dd.MM.yyyy") &
                                              """ patient=""-"" tarif=""GKV"" anzahl=""6""><leistung nummer=""X0501"" anzahl=""6"" /></auftrag>", Nothing, 0)
                ' The service is saved only after the mapping exists, so on save it takes X0501
                ' from the interface.
                Dim id As Object = Neu("LY", "Lymphdrainage", 30)
                DbAuftrag.Import(False)
                ' The imported prescription's service row must point at the service saved above,
                ' found through its number.
                Assert.Equal(CInt(id), CInt(DbCommand.ExecuteScalar("select ALE_LEI_ID from ST_AUFTRAG_LEISTUNG inner join ST_AUFTRAG on AUF_ID = ALE_AUF_ID where AUF_NUMMER = 'T1'", False)))
                Assert.Equal("", boxes.ToString())
            End Using
        Finally
            ' Restores the interface state even if an assertion failed, since XmlInterface is
            ' shared by all later tests.
            XmlInterface.Active("default") = False
            XmlInterface.XmlDll = dll
            DbCommand.ExecuteNonQuery("update ST_MANDANT set MAN_STATUS = 'D' where MAN_IK = '260326842'", False)
        End Try
    End Sub

    ''' <summary>A service entered in the dialog and confirmed with OK, as LeistungGrid's New does.</summary>
    Friend Shared Function Neu(kurz As String, name As String, dauer As Integer) As Object
        ' InsertMode opens the dialog empty, for a new record.
        Using dialog As New LeistungDialog With {.InsertMode = True}
            dialog.Show(False)
            Control(Of TextBoxBase)(dialog, "txtKurzname").Text = kurz
            Control(Of TextBoxBase)(dialog, "txtName").Text = name
            Control(Of NumericUpDown)(dialog, "numDauer").Value = dauer
            ' Accept must return OK, otherwise the IndexValue read next would not be a stored id.
            Assert.Equal(DialogBaseResult.OK, dialog.Accept())
            ' The new id is returned from inside the Using block, and the dialog is still disposed
            ' on the way out.
            Return dialog.IndexValue
        End Using
    End Function

End Class
