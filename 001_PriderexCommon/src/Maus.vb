''' <summary>
''' Holds mouse-button virtual-key codes and the user32 GetAsyncKeyState import for polling them.
''' </summary>
Public Class Maus
    Public Const VK_LBUTTON As Long = &H1L
    Public Const VK_RBUTTON As Long = &H2L
    Public Const VK_MBUTTON As Long = &H4L

    Public Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Integer

End Class
