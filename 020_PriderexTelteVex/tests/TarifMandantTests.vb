Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class TarifMandantTests

    ''' <summary>
    ''' A tariff entered in TarifDialog for the practice, whose IK is still empty, belongs to the
    ''' practice's client (HLP_MANDANT_IK) and shows that client when opened again.
    ''' </summary>
    <Fact>
    Public Sub TariffOfThePracticeWithoutIKKeepsItsClient()
        Using boxes As New MessageBoxes
            Dim mandant, id As Object
            Using dialog As New TarifDialog With {.InsertMode = True}
                dialog.Show(False)
                Control(Of TextBoxBase)(dialog, "txtKurzname").Text = "PRIVAT1"
                mandant = Control(Of DbMultiColumnCombo)(dialog, "cboMandant").Value
                Assert.Equal(1, DataConvert.ReadInteger(mandant))
                Assert.Equal("", DataConvert.ReadString(Control(Of DbMultiColumnCombo)(dialog, "cboMandant").GetValue("MAN_IK")))
                Assert.Equal(DialogBaseResult.OK, dialog.Accept())
                id = dialog.IndexValue
            End Using
            Using dialog As New TarifDialog With {.IndexValue = id}
                dialog.Show(False)
                Assert.Equal(mandant, Control(Of DbMultiColumnCombo)(dialog, "cboMandant").Value)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
