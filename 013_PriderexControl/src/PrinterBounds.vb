Imports System.Drawing.Printing

Public Class PrinterBounds

    Public ReadOnly Left As Integer
    Public ReadOnly Top As Integer

    ' The printer's hard margins in page units (hundredths of an inch), e.g. 16.67 stored as 17.
    ' The page is prepared for hundredths of an inch as libgdiplus needs it: it places a printer
    ' page's text by the world transform alone, in points, and ignores PageScale, so the page unit
    ' is the printer's point and hundredths of an inch are a world scale of 0.72.
    Public Sub New(ByVal e As PrintPageEventArgs)
        Left = CInt(e.PageSettings.HardMarginX)
        Top = CInt(e.PageSettings.HardMarginY)
        e.Graphics.PageUnit = GraphicsUnit.Point
        e.Graphics.ResetTransform()
        e.Graphics.ScaleTransform(0.72F, 0.72F)
    End Sub

End Class
