Imports Priderex.Control
Imports Xunit

Partial Public Class EinstellungenDialogTests

    ''' <summary>
    ''' The number fields of Einstellungen (Wegezeit, Horizont, ...) show their digits: right-aligned,
    ''' the number lies in the part of the field that its up-down buttons leave free.
    ''' </summary>
    <Fact>
    Public Sub NumberFieldsShowTheirDigitsBesideTheirButtons()
        Using boxes As New MessageBoxes
            Using dialog As New EinstellungenDialog
                dialog.Show(False)
                For Each name As String In {"numWegezeit", "numHorizont"}
                    Dim field As NumericUpDown = Control(Of IntegerUpDownBase)(dialog, name).Controls.OfType(Of NumericUpDown)().Single()
                    Dim text As TextBox = field.Controls.OfType(Of TextBox)().Single()
                    Dim buttons As System.Windows.Forms.Control = field.Controls.Cast(Of System.Windows.Forms.Control)().Single(Function(c) c IsNot text)
                    Assert.Equal(HorizontalAlignment.Right, text.TextAlign)
                    Assert.True(text.Right <= buttons.Left, name & ": the digits lie under the buttons")
                Next
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
