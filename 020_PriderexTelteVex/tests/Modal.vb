Public Module Modal
    ''' <summary>
    ''' Answers the window of type T that a modal call opens, as a user does: the action once, and
    ''' the window closed if it is still open on a later tick, so a failing job ends the test
    ''' rather than hanging it. Dispose the timer after the call.
    ''' </summary>
    Public Function Answer(Of T As Form)(action As Action(Of T)) As Timer
        Dim acted As T = Nothing
        Dim driver As New Timer With {.Interval = 300}
        AddHandler driver.Tick,
            Sub()
                Dim window As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                If window Is Nothing Then Return
                If window Is acted Then
                    If TypeOf window Is Priderex.Control.DialogBase Then CType(CObj(window), Priderex.Control.DialogBase).Dirty = False
                    window.Close()
                Else
                    acted = window
                    action(window)
                End If
            End Sub
        driver.Start()
        Return driver
    End Function
End Module
