Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Xunit

''' <summary>
''' The "Database" collection runs these group tests in sequence with the other database tests.
''' </summary>
<Collection("Database")>
Public Class LeistungsgruppeDialogTests

    ''' <summary>
    ''' A round trip: the group is entered by Neu, then reopened by id. The count is compared as a
    ''' Decimal to match NumericUpDown.Value.
    ''' </summary>
    <Fact>
    Public Sub NewServiceGroupIsStoredAndLoadedAgain()
        Using boxes As New MessageBoxes
            Dim id As Object = Neu("KG6", "Krankengymnastik 6er", 6)
            Using dialog As New LeistungsgruppeDialog With {.IndexValue = id}
                dialog.Show(False)
                Assert.Equal("Krankengymnastik 6er", Control(Of TextBoxBase)(dialog, "txtName").Text)
                Assert.Equal(6D, Control(Of NumericUpDown)(dialog, "numAnzahl").Value)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>A service group booked in a coming appointment stays; the user is told where it is used.</summary>
    <Fact>
    Public Sub ServiceGroupInUseIsNotDeleted()
        Using boxes As New MessageBoxes
            Dim id As Object = Neu("MT10", "Manuelle Therapie 10er", 10)
            Dim beginn As New Date(2030, 5, 7, 8, 0, 0)
            ' The appointment refers to the group through @lgr_id. As in the service test, the
            ' negative return shows the booking was stored.
            Assert.True(Serien.Procedure("PRC_INSERT_TERMIN", "@typ", CInt(TerminTyp.VERWALTUNG), "@beginn", beginn, "@ende", beginn.AddMinutes(20),
                                         "@dauer", 20, "@lgr_id", CInt(id), "@checkpast", False) < 0)
            Using dialog As New LeistungsgruppeDialog With {.IndexValue = id}
                ' Delete on a group that is still used must refuse and return False.
                Assert.False(dialog.Delete())
            End Using
            ' The group keeps status "A".
            Assert.Equal("A", CStr(DbCommand.ExecuteScalar("select LGR_STATUS from ST_LEISTUNGSGRUPPE where LGR_ID = " & CInt(id), False)))
            Assert.Equal("MT10 löschen: Die Leistungsgruppe ""Manuelle Therapie 10er"" wird noch in Terminen verwendet und kann daher nicht gelöscht werden.", boxes.ToString())
        End Using
    End Sub

    ''' <summary>A service chosen in the list (Hinzufügen, Auswählen) for a group not yet saved is stored with it.</summary>
    <Fact>
    Public Sub ServiceAddedToANewGroupIsStoredWithIt()
        Using boxes As New MessageBoxes
            ' A service of a profession (one without is offered for editing instead).
            Dim leistung As Object = LeistungDialogTests.Neu("LD", "Lymphdrainage", 45)
            ' The profession is created by SQL and linked to the service through the largest
            ' BER_ID, taken as the row just inserted.
            DbCommand.ExecuteNonQuery("insert into ST_BERUFSGRUPPE (BER_KURZ, BER_NAME, BER_STATUS) values ('PT', 'Physiotherapie', 'A')", False)
            DbCommand.ExecuteNonQuery("update ST_LEISTUNG set LEI_BER_ID = (select max(BER_ID) from ST_BERUFSGRUPPE) where LEI_ID = " & CInt(leistung), False)
            Dim id As Object
            Using dialog As New LeistungsgruppeDialog With {.InsertMode = True}
                dialog.Show(False)
                Control(Of TextBoxBase)(dialog, "txtKurzname").Text = "LD10"
                Control(Of TextBoxBase)(dialog, "txtName").Text = "Lymphdrainage 10er"
                ' The answer selects the service in the list that Hinzufügen opens and confirms it
                ' with Auswählen. It must be in place before the button is clicked.
                Using Modal.Answer(Of LeistungGrid)(Sub(list)
                                                        list.SelectedIndex = leistung
                                                        list.btnSelect.PerformClick()
                                                    End Sub)
                    Control(Of Button)(dialog, "btnAddLeistung").PerformClick()
                End Using
                ' The group is first saved here, after the service was chosen, so the chosen
                ' service has to be stored along with it.
                Assert.Equal(DialogBaseResult.OK, dialog.Accept())
                id = dialog.IndexValue
            End Using
            ' The link row must name the chosen service's id.
            Assert.Equal(CInt(leistung), CInt(DbCommand.ExecuteScalar("select LGL_LEI_ID from ST_LEISTUNGSGRUPPE_LEISTUNG where LGL_LGR_ID = " & CInt(id), False)))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Services added to a group with no count typed (KMT: KG + MT, 6 appointments) take the
    ''' prescription's count when the group is added to a prescription of 6: KG 6/6 and MT 6/6.
    ''' </summary>
    <Fact>
    Public Sub ServicesAddedWithoutACountTakeThePrescriptionsCount()
        Using boxes As New MessageBoxes
            ' Both services are created directly through the procedure, so neither carries a count
            ' of its own.
            Dim kg As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "KG53", "@name", "Krankengymnastik", "@dauer", 30)
            Dim mt As Integer = -Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "MT53", "@name", "Manuelle Therapie", "@dauer", 30)
            Dim patient As Integer = -Serien.Procedure("PRC_INSERT_PATIENT", "@nachname", "Gruppe", "@vorname", "Gerd")
            ' The prescription is for 6 treatments. These 6 are the counts the group's services
            ' should take.
            Dim auftrag As Integer = -Serien.Procedure("PRC_INSERT_AUFTRAG", "@pat_id", patient, "@anzahl", 6, "@datum", Today, "@typ", 1)
            Dim id As Object
            Using dialog As New LeistungsgruppeDialog With {.InsertMode = True}
                dialog.Show(False)
                Control(Of TextBoxBase)(dialog, "txtKurzname").Text = "KMT53"
                Control(Of TextBoxBase)(dialog, "txtName").Text = "KG und MT"
                ' Only the group gets the count 6; the two services are added below without one.
                Control(Of NumericUpDown)(dialog, "numAnzahl").Value = 6
                DialogAnswer(Of LeistungGrid).Pick(dialog, "AddLeistung", kg)
                DialogAnswer(Of LeistungGrid).Pick(dialog, "AddLeistung", mt)
                Assert.Equal(DialogBaseResult.OK, dialog.Accept())
                id = dialog.IndexValue
            End Using
            Using dialog As New AuftragDialog With {.IndexValue = auftrag}
                dialog.Show(False)
                DialogAnswer(Of LeistungsgruppeGrid).Pick(dialog, "AddLeistungsgruppe", CInt(id))
                ' Each row reads short name, count/open. Both services must show 6 of 6, which is
                ' the prescription's count, all still open.
                Assert.Equal({"KG53 6/6", "MT53 6/6"}, Control(Of DbDataSet)(dialog, "dtsAuftragLeistung").Rows.Cast(Of DataRow).
                             Select(Function(row) row("ALE_REF_KURZ") & " " & row("ALE_ANZAHL") & "/" & row("ALE_OFFEN")))
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>A service group entered in the dialog and confirmed with OK.</summary>
    Private Shared Function Neu(kurz As String, name As String, anzahl As Integer) As Object
        ' Shared by the first two tests. Unlike LeistungDialogTests.Neu, it sets Dirty before
        ' Accept.
        Using dialog As New LeistungsgruppeDialog With {.InsertMode = True}
            dialog.Show(False)
            Control(Of TextBoxBase)(dialog, "txtKurzname").Text = kurz
            Control(Of TextBoxBase)(dialog, "txtName").Text = name
            Control(Of NumericUpDown)(dialog, "numAnzahl").Value = anzahl
            dialog.Dirty = True
            ' Accept must return OK before the new id is taken from IndexValue.
            Assert.Equal(DialogBaseResult.OK, dialog.Accept())
            Return dialog.IndexValue
        End Using
    End Function

End Class
