''' <summary>
''' A Janus check box that brings its containing tab page forward before taking focus, and marks an
''' owning DialogBase form dirty whenever its checked state changes.
''' </summary>
Public Class CheckBoxBase
    Inherits Janus.Windows.EditControls.UICheckBox

    Public Overloads Function Focus() As Boolean
        ControlBase.ActivateTabPage(Me)
        Return MyBase.Focus()
    End Function

    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        MyBase.OnCheckedChanged(e)
        Dim parentForm As Form = FindForm()
        If TypeOf parentForm Is DialogBase Then
            CType(parentForm, DialogBase).Dirty = True
        End If
    End Sub

End Class
