Imports System.Drawing.Printing

''' <summary>
''' RichTextBox that can print itself: TerminPrint2Dialog draws it onto its page with DrawText.
''' </summary>
Public Class RichTextBoxEx
    Inherits RichTextBox

    ''' <summary>
    ''' Draws the text, wrapped, into the rectangle (page coordinates) of the page being printed,
    ''' in the box's font and colour.
    ''' </summary>
    Public Sub DrawText(ByVal e As PrintPageEventArgs, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        Using brush As New SolidBrush(ForeColor)
            e.Graphics.DrawString(Text, Font, brush, New RectangleF(x, y, width, height))
        End Using
    End Sub

End Class
