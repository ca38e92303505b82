''' <summary>
''' Walks up a control's parent chain to its nearest TabPage and selects that page in its
''' TabControl, so the control becomes visible.
''' </summary>
Public Module ControlBase
    Public Sub ActivateTabPage(ByVal control As Windows.Forms.Control)
        Dim tabpage As TabPage = ControlBase.FindTabPage(control)
        If Not tabpage Is Nothing AndAlso TypeOf tabpage.Parent Is TabControl Then
            CType(tabpage.Parent, TabControl).SelectedTab = tabpage
        End If
    End Sub

    Public Function FindTabPage(ByVal control As Windows.Forms.Control) As TabPage
        ' Reaching the top of the chain without finding a TabPage returns Nothing.
        If control.Parent Is Nothing Then Return Nothing
        If TypeOf control.Parent Is TabPage Then Return CType(control.Parent, TabPage)
        Return FindTabPage(control.Parent)
    End Function

End Module
