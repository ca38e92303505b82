Imports System.Drawing.Printing

Public Class PrinterBounds

    Private Const PHYSICALWIDTH = 110 ' Physical width in device units
    Private Const PHYSICALHEIGHT = 111 ' Physical height in device units
    Private Const PHYSICALOFFSETX = 112 ' Physical printable area x margin
    Private Const PHYSICALOFFSETY = 113 ' Physical printable area y margin

    Public ReadOnly Left As Integer
    Public ReadOnly Top As Integer

    Public Sub New(ByVal e As PrintPageEventArgs)
        Dim hdc As IntPtr
        hdc = e.Graphics.GetHdc

        ' Offsets come in device units and are scaled to page units, e.g. 100 * 827 / 4960 =
        ' 16.67, stored as 17. The device context must be released before Graphics is used again.
        Left = GetDeviceCaps(hdc, PHYSICALOFFSETX) * (e.PageBounds.Width / GetDeviceCaps(hdc, PHYSICALWIDTH))
        Top = GetDeviceCaps(hdc, PHYSICALOFFSETY) * (e.PageBounds.Height / GetDeviceCaps(hdc, PHYSICALHEIGHT))

        e.Graphics.ReleaseHdc(hdc)
    End Sub

    Public Declare Function GetDeviceCaps Lib "gdi32.dll" _
    (ByVal hdc As IntPtr, ByVal nIndex As Int32) As Int32

End Class
