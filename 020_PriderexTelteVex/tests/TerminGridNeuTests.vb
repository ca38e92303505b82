Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class TerminGridNeuTests

    ''' <summary>
    ''' Neu in the Termine list books an appointment in TerminInsertDialog (opened on the next full
    ''' hour of today), and the list then shows and selects it.
    ''' </summary>
    <Fact>
    Public Sub NewAppointmentIsListedAndSelected()
        Using boxes As New MessageBoxes,
              neu As New DialogAnswer(Of TerminInsertDialog)(Sub(dialog)
                                                             Control(Of TextBoxBase)(dialog, "txtText").Text = "Neu aus der Liste"
                                                             Control(Of ComboBox)(dialog, "cboTyp").SelectedIndex = 3
                                                             dialog.Dirty = True
                                                             dialog.Accept()
                                                         End Sub),
              liste As New TerminGrid
            liste.Show()
            Control(Of CalendarComboBase)(liste, "calEnde").Value = Today.AddDays(7)
            liste.OnInsert()
            Dim grid As GridExBase = Control(Of GridExBase)(liste, "grdTermin")
            Assert.Equal("Neu aus der Liste", DataConvert.ReadString(grid.GetValue("TER_TEXT")))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
