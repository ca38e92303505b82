' Paints a custom frame over a text box's non-client border after every paint message. Mouse and
' focus handlers set m_DrawState and call Invalidate. The resulting WM_PAINT reaches WndProc,
' which lets the base control paint first and then draws the frame. A hot or focused box gets a
' highlight outline, and a normal box has its 3D frame painted over in the window colour. A
' disabled box is filled and its text redrawn in grey.
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Windows.Forms

Public Class TextBoxEx
    Inherits TextBox

    ''' <summary>
    ''' Windows paint message number, compared against Message.Msg in WndProc.
    ''' </summary>
    Private Const WM_PAINT As Integer = 15

    Private Enum DrawState
        Normal = 0
        Disable = 1
        Hot = 2
        Pressed = 3
    End Enum

    ''' <summary>
    ''' Same field layout as the Win32 RECT. GetWindowRect fills it in screen coordinates.
    ''' </summary>
    Private Structure STRUCT_RECT
        Friend left As Integer
        Friend top As Integer
        Friend right As Integer
        Friend bottom As Integer
    End Structure

    Private Declare Function GetDC Lib "user32.dll" (ByVal hWnd As IntPtr) As IntPtr

    Private Declare Function GetWindowDC Lib "user32.dll" (ByVal hWnd As IntPtr) As IntPtr

    Private Declare Function GetWindowRect Lib "user32.dll" (
        ByVal hWnd As IntPtr, ByRef rc As STRUCT_RECT
    ) As Boolean

    Private Declare Function ReleaseDC Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer

    Private Declare Function SetParent Lib "user32.dll" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr

    ''' <summary>
    ''' Set by the mouse and focus handlers and read on each paint.
    ''' </summary>
    Private m_DrawState As DrawState = DrawState.Normal

    Public Sub New()
        BorderStyle = BorderStyle.Fixed3D
    End Sub

#Region "Properties"
    Public Shadows Property BorderStyle As BorderStyle
        Get
            Return MyBase.BorderStyle
        End Get
        Set
            ' Only Fixed3D is accepted. The base value is left unchanged, and for TextBox it
            ' defaults to Fixed3D.
            If Value <> BorderStyle.Fixed3D Then
                Throw New Exception("Borderstyle muss Fixed3D sein.")
            End If
        End Set
    End Property
#End Region

#Region "Methods"
    Private Sub DrawTextBoxState(ByVal state As DrawState)
        Dim Rect As STRUCT_RECT
        GetWindowRect(Handle, Rect)
        ' Only the size of the screen rectangle is kept, because the window DC has its origin at
        ' the window's top-left corner. A 100x20 window gives DestRect (0,0,100,20).
        Dim DestRect As New Rectangle(0, 0, Rect.right - Rect.left, Rect.bottom - Rect.top)

        ' The window DC covers the border as well as the client area, so drawing can reach the 3D
        ' frame. It is released at the end of the method.
        Dim winHdc As IntPtr = GetWindowDC(Handle)
        Dim winGraphic As Graphics = Graphics.FromHdc(winHdc)
        Dim BG_Pen As New Pen(SystemBrushes.Window)
        ' Drawn in every state: the 1-pixel inset ring covers pixels 1 to 98 across and 1 to 18
        ' down in a 100x20 window, erasing the frame's inner line.
        winGraphic.DrawRectangle(BG_Pen, DestRect.Left + 1, DestRect.Top + 1, DestRect.Width - 3, DestRect.Height - 3)

        Select Case state
            Case DrawState.Disable
                ' Filling the whole area hides the base control's painting, so the text is redrawn
                ' in grey. With height 20 and text height 13, the top is CInt(3.5) = 4.
                winGraphic.FillRectangle(SystemBrushes.Window, DestRect)
                Dim szText As SizeF = winGraphic.MeasureString(Text, Me.Font)
                Dim textPoint As New PointF(DestRect.Left + 1, CInt(DestRect.Top + (DestRect.Height - szText.Height) / 2))
                If PasswordChar <> ControlChars.NullChar Then
                    ' The masked text repeats PasswordChar once per character, so the length
                    ' matches what the base control shows.
                    Dim Ast As New String(PasswordChar, Text.Length)
                    winGraphic.DrawString(Ast, Me.Font, SystemBrushes.ControlDark, textPoint)
                Else
                    winGraphic.DrawString(Text, Me.Font, SystemBrushes.ControlDark, textPoint)
                End If

            Case DrawState.Hot
                ' The outer ring, 0 to 99 across for width 100, is outlined in the highlight
                ' colour.
                winGraphic.DrawRectangle(SystemPens.Highlight, DestRect.Left, DestRect.Top, DestRect.Width - 1, DestRect.Height - 1)

            Case DrawState.Normal
                ' The outer ring is drawn in the window colour, so the frame looks flat.
                winGraphic.DrawRectangle(BG_Pen, DestRect.Left, DestRect.Top, DestRect.Width - 1, DestRect.Height - 1)
        End Select

        BG_Pen.Dispose()
        winGraphic.Dispose()
        ReleaseDC(Handle, winHdc)
    End Sub

    Public Sub SetParent(ByVal handle As IntPtr)
        ' Called with two handles, so this resolves to the user32 declaration, not to this
        ' one-argument method.
        SetParent(Me.Handle, handle)
    End Sub
#End Region

#Region "CustomEvents"
    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)

        m_DrawState = DrawState.Hot
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        ' A focused box stays highlighted when the mouse leaves; OnLostFocus resets it later.
        If Not ContainsFocus Then
            m_DrawState = DrawState.Normal
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        m_DrawState = DrawState.Hot
        Invalidate()
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e)
        m_DrawState = DrawState.Normal
        Invalidate()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        Select Case m.Msg
            Case WM_PAINT
                ' Runs after the base paint so the frame lands on top. A disabled box always uses
                ' the disabled drawing, whatever m_DrawState holds.
                DrawTextBoxState(IIf(Enabled, m_DrawState, DrawState.Disable))
        End Select
    End Sub

#End Region

End Class
