Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class ZahlenfelderTests

    ''' <summary>
    ''' A number typed into an up-down field, not stepped with its arrows, is what the dialog saves:
    ''' a group's Warteliste (a Janus IntegerUpDown) and a service group's Anzahl Termine (a NumericUpDown).
    ''' </summary>
    <Fact>
    Public Sub TypedNumbersAreSaved()
        Using boxes As New MessageBoxes
            Dim gru As Integer = -Serien.Procedure("PRC_INSERT_GRUPPE", "@name", "Aquafit")
            ' The main window whose folder list and group tab the save refreshes.
            Using window As New MainWindowScope, dialog As New GruppeDialog With {.IndexValue = gru}
                dialog.Show(False)
                Control(Of IntegerUpDownBase)(dialog, "numWarteliste").Controls(0).Controls.OfType(Of TextBox).Single().Text = "4"
                Assert.Equal(DialogBaseResult.OK, dialog.Accept())
            End Using
            Using dialog As New LeistungsgruppeDialog With {.InsertMode = True}
                dialog.Show(False)
                Control(Of TextBoxBase)(dialog, "txtKurzname").Text = "AQ6"
                Control(Of TextBoxBase)(dialog, "txtName").Text = "Aquafit 6er"
                Control(Of NumericUpDown)(dialog, "numAnzahl").Controls.OfType(Of TextBox).Single().Text = "6"
                Assert.Equal(DialogBaseResult.OK, dialog.Accept())
            End Using
            Assert.Equal({4, 6}, {CInt(DbCommand.ExecuteScalar("select GRU_WARTELISTE from ST_GRUPPE where GRU_ID = " & gru, False)),
                                  CInt(DbCommand.ExecuteScalar("select LGR_ANZAHL from ST_LEISTUNGSGRUPPE where LGR_KURZ = 'AQ6'", False))})
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
