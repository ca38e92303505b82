Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

''' <summary>
''' The xUnit collection "Database" keeps these tests from running in parallel with the other
''' classes of that collection, which use the same database; the number-field test declared in the
''' partial part of this class runs in it too.
''' </summary>
<Collection("Database")>
Public Class EinstellungenDialogTests

    <Fact>
    Public Sub SavedSettingIsReadByTheDialogsThatUseIt()
        Using boxes As New MessageBoxes
            Using dialog As New EinstellungenDialog
                dialog.Show(False)
                ' Checking "allow past" must store Global/CheckPast as False, the inverse that the
                ' assertion after Update reads back.
                Control(Of CheckBoxBase)(dialog, "chkAllowPast").Checked = True
                ' Saved as OK saves it (a new database has no opening hours, which OK asks about).
                Assert.True(dialog.Update())
            End Using
            ' Read as the booking dialogs' designers read it.
            Assert.False(New DbSetting("Global", "CheckPast", "True").GetBoolean())
            ' A second dialog is opened so that the box is filled from the stored setting and not
            ' from the first instance.
            Using dialog As New EinstellungenDialog
                dialog.Show(False)
                Assert.True(Control(Of CheckBoxBase)(dialog, "chkAllowPast").Checked)
            End Using
            ' boxes records the message boxes shown within its Using block, so an empty text means
            ' that none appeared.
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' The holidays that Einstellungen → Feiertage berechnen stores for a federal state and year.
    ''' </summary>
    <Fact>
    Public Sub HolidaysAreCalculatedForTheStateAndYear()
        Using boxes As New MessageBoxes
            Dim bayern As Dictionary(Of Date, String) = Holidays("Bayern")
            ' In 2024 Easter Sunday falls on 31 March, so Ostermontag is 1 April and Fronleichnam,
            ' 60 days after Easter, is 30 May.
            Assert.Equal("Ostermontag", bayern(New Date(2024, 4, 1)))
            Assert.Equal("Fronleichnam", bayern(New Date(2024, 5, 30)))
            Assert.DoesNotContain("Buß- und Bettag", bayern.Values)

            Dim sachsen As Dictionary(Of Date, String) = Holidays("Sachsen")
            ' Buß- und Bettag 2024 is Wednesday 20 November.
            Assert.Equal("Buß- und Bettag", sachsen(New Date(2024, 11, 20)))
            Assert.DoesNotContain("Fronleichnam", sachsen.Values)
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>Bremen keeps Reformationstag; Thüringen has no Allerheiligen.</summary>
    <Fact>
    Public Sub HolidaysOfBremenAndThueringen()
        Using boxes As New MessageBoxes
            Assert.Equal("Reformationstag", Holidays("Bremen")(New Date(2024, 10, 31)))
            Assert.DoesNotContain("Allerheiligen", Holidays("Thüringen").Values)
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    Private Shared Function Holidays(land As String) As Dictionary(Of Date, String)
        ' The table is emptied first, so the dictionary holds only this state's holidays. Rows
        ' left from an earlier state would repeat dates, and ToDictionary would throw on a
        ' duplicate key.
        DbCommand.ExecuteNonQuery("delete from ST_TERMIN_FEIERTAG", False)
        Using dialog As New FeiertageDialog With {.FeiertageDialogMode = FeiertageDialog.DIALOGMODE.AutomatischeBerechnung}
            dialog.Show(False)
            Control(Of ComboBox)(dialog, "cboBundesland").SelectedItem = land
            Control(Of IntegerUpDownBase)(dialog, "numJahr").Value = 2024
            ' The values were set from code, so the dialog is marked as changed; Accept must
            ' return OK before the table is read.
            dialog.Dirty = True
            Assert.Equal(DialogBaseResult.OK, dialog.Accept())
        End Using
        Dim table As New DataSet
        DbCommand.Fill(table, "select TFE_DATUM, TFE_TEXT from ST_TERMIN_FEIERTAG", False)
        ' The keys must have no time part to match the Date values in the tests, and two texts on
        ' one date would make ToDictionary throw.
        Return table.Tables(0).Rows.Cast(Of DataRow).ToDictionary(Function(r) CDate(r("TFE_DATUM")), Function(r) CStr(r("TFE_TEXT")))
    End Function

End Class
