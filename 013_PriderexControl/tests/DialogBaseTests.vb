Imports Xunit

Public Class DialogBaseTests

    ''' <summary>
    ''' Insert and Update return public fields, so each test decides whether saving succeeds.
    ''' </summary>
    Private Class KundeDialog
        Inherits DialogBase
        Public NewId As Object = 42
        Public Updated As Boolean = True
        Public Overrides Function Insert() As Object
            Return NewId
        End Function
        Public Overrides Function Update() As Boolean
            Return Updated
        End Function
    End Class

    <Fact>
    Public Sub AcceptInsertsRaisesAcceptingAndClosesWithAccepted()
        Using dlg As New KundeDialog
            Dim events As New List(Of String)
            ' The handler logs IndexValue and the incoming result; the expected 42 shows that
            ' Accepting is raised after Insert has supplied the new id.
            AddHandler dlg.Accepting, Sub(form As DialogBase, ByRef result As DialogBaseResult) events.Add("Accepting " & form.IndexValue.ToString & " " & result.ToString)
            AddHandler dlg.Accepted, Sub(form As DialogBase) events.Add("Accepted")
            ' With InsertMode set, Accept saves through Insert rather than Update.
            dlg.InsertMode = True
            dlg.Show(False)
            dlg.Dirty = True

            Assert.Equal(DialogBaseResult.OK, dlg.Accept())

            Assert.Equal(New String() {"Accepting 42 OK", "Accepted"}, events.ToArray)
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
            Assert.False(dlg.Dirty)
            Assert.False(dlg.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RefusedOrFailedSaveKeepsTheDialogOpenAndDirty()
        Using dlg As New KundeDialog
            ' A handler that changes the result to Warning stops the close: Accept returns Warning
            ' and the dialog stays visible and dirty.
            AddHandler dlg.Accepting, Sub(form As DialogBase, ByRef result As DialogBaseResult) result = DialogBaseResult.Warning
            dlg.Show(False)
            dlg.Dirty = True

            Assert.Equal(DialogBaseResult.Warning, dlg.Accept())
            Assert.True(dlg.Dirty)
            Assert.True(dlg.Visible)

            dlg.Updated = False
            ' Update returning False gives Cancelled, and so does an Insert returning Nothing in
            ' insert mode, with the Warning handler still attached.
            Assert.Equal(DialogBaseResult.Cancelled, dlg.Accept())
            dlg.InsertMode = True
            dlg.NewId = Nothing
            Assert.Equal(DialogBaseResult.Cancelled, dlg.Accept())
            Assert.True(dlg.Visible)
            dlg.Dirty = False
        End Using
    End Sub

End Class
