Imports Xunit

Public Class FormLinkTests

    ''' <summary>A picker that chooses the record 2 and closes with OK as soon as it is shown.</summary>
    Private Class AuswahlForm
        Inherits FormBase
        Public Received As Object
        ''' <summary>
        ''' Runs when the link shows the picker. It records the IdValue the picker was opened with,
        ''' then picks 2 and sets DialogResult, which closes a modal form at once.
        ''' </summary>
        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            Received = IdValue
            IdValue = 2
            DialogResult = DialogResult.OK
        End Sub
    End Class

    Private Class ClickableLink
        Inherits FormLink
        Public Sub PerformClick()
            ' OnClick is protected, so this lets the test press the link without a mouse.
            OnClick(EventArgs.Empty)
        End Sub
    End Class

    <Fact>
    Public Sub ChosenRecordIsWrittenBackIntoTheLinkedCombo()
        Dim table As New DataTable
        table.Columns.Add("ID", GetType(Integer))
        table.Columns.Add("NAME", GetType(String))
        table.Rows.Add(1, "Eins")
        table.Rows.Add(2, "Zwei")
        Using owner As New FormBase, combo As New DbComboBox, link As New ClickableLink, picker As New AuswahlForm
            combo.DataSource = table
            combo.ValueMember = "ID"
            combo.DisplayMember = "NAME"
            owner.Controls.Add(combo)
            owner.Controls.Add(link)
            ' The combo sits on a shown form so that its binding to the table is live before
            ' SelectedValue is set.
            owner.Show(False)
            combo.SelectedValue = 1
            link.Control = combo
            Dim changed As Object = Nothing
            ' The handler gets the form ByRef, so assigning picker makes the link open this test's
            ' picker.
            AddHandler link.GetForm, Sub(ByRef form As FormBase) form = picker
            AddHandler link.ValueChanged, Sub(value As Object) changed = value

            link.PerformClick()

            Assert.Equal(1, picker.Received)
            Assert.Equal(2, combo.SelectedValue)
            Assert.Equal("Zwei", combo.Text)
            Assert.Equal(2, changed)
        End Using
    End Sub

End Class
