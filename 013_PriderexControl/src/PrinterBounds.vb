Imports System.Drawing.Printing

Public Class PrinterBounds

    Public ReadOnly Left As Integer
    Public ReadOnly Top As Integer

    ' The printer's hard margins in page units (hundredths of an inch), e.g. 16.67 stored as 17.
    Public Sub New(ByVal e As PrintPageEventArgs)
        Left = CInt(e.PageSettings.HardMarginX)
        Top = CInt(e.PageSettings.HardMarginY)
    End Sub

End Class
