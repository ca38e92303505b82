' Draws a calendar cell's contents: up to four text lines stacked down the left edge and, when
' ShowImage is on and Number is positive, a small numbered badge in the bottom-right corner whose
' colour shows how close Number is to Total. The properties only store values, and everything is
' rendered in OnDraw onto m_Graphics, so new values show up at the next OnDraw call.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class CalendarCellPanel

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Text brush for the badge. It is only ever set to one of the shared system brushes, so it is
    ''' not disposed here.
    ''' </summary>
    Private m_Brush As Brush
    ''' <summary>
    ''' Badge fill brush kept between draws. OnDraw disposes the previous one before it creates the
    ''' next.
    ''' </summary>
    Private m_BackgroundBrusch As Brush
    Private m_Label1 As String
    Private m_Label2 As String
    Private m_Label3 As String
    Private m_Label4 As String
    Private m_Image As Image
    Private m_Number As Integer
    Private m_ShowImage As Boolean
    Private m_Total As Integer

    Public Property Label1() As String
        Get
            Return m_Label1
        End Get
        Set(ByVal Value As String)
            m_Label1 = Value
        End Set
    End Property

    Public Property Label2() As String
        Get
            Return m_Label2
        End Get
        Set(ByVal Value As String)
            m_Label2 = Value
        End Set
    End Property

    Public Property Label3() As String
        Get
            Return m_Label3
        End Get
        Set(ByVal Value As String)
            m_Label3 = Value
        End Set
    End Property

    Public Property Label4() As String
        Get
            Return m_Label4
        End Get
        Set(ByVal Value As String)
            m_Label4 = Value
        End Set
    End Property

    Public Property Number() As Integer
        Get
            Return m_Number
        End Get
        Set(ByVal Value As Integer)
            m_Number = Value
        End Set
    End Property

    Public Property ShowImage() As Boolean
        Get
            Return m_ShowImage
        End Get
        Set(ByVal Value As Boolean)
            m_ShowImage = Value
        End Set
    End Property

    Public Property Total() As Integer
        Get
            Return m_Total
        End Get
        Set(ByVal Value As Integer)
            m_Total = Value
        End Set
    End Property

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        ' Lets the panel accept a transparent BackColor.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Protected Overrides Sub OnDraw()
        Dim F2 As Font
        F2 = New Font(FontFamily.GenericSansSerif, 8.25F, FontStyle.Regular)
        ' Empty or Nothing labels are skipped, since VB string comparison treats Nothing as "".
        ' The four lines sit at fixed y offsets 2, 16, 30 and 52.
        If Label1 > "" Then m_Graphics.DrawString(Label1, F2, Brushes.Black, 0.0F, 2.0F)
        If Label2 > "" Then m_Graphics.DrawString(Label2, F2, Brushes.Black, 0.0F, 16.0F)
        If Label3 > "" Then m_Graphics.DrawString(Label3, F2, Brushes.Black, 0, 30.0F)
        If Label4 > "" Then m_Graphics.DrawString(Label4, F2, Brushes.Black, 0, 52.0F)
        If ShowImage Then
            F2.Dispose()
            F2 = New Font(FontFamily.GenericSansSerif, 6.5F, FontStyle.Regular)
            ' Colour choice traced for Total 5: a Number of 5 or more is dark red, 4 is orange, 2
            ' or 3 is grey with black text, and 1 is green. With Total 2, Number 1 already meets
            ' Total - 1 and is drawn orange.
            If Number > 0 Then
                If m_BackgroundBrusch IsNot Nothing Then m_BackgroundBrusch.Dispose()
                If Number >= Total Then
                    m_Brush = Brushes.White
                    m_BackgroundBrusch = New SolidBrush(Color.FromArgb(187, 17, 0))
                Else
                    If Number >= Total - 1 Then
                        m_Brush = Brushes.White
                        m_BackgroundBrusch = New SolidBrush(Color.FromArgb(238, 119, 17))
                    Else
                        If Number > 1 Then
                            m_Brush = Brushes.Black
                            m_BackgroundBrusch = New SolidBrush(Color.FromArgb(221, 221, 221))
                        Else
                            m_Brush = Brushes.White
                            m_BackgroundBrusch = New SolidBrush(Color.FromArgb(68, 136, 0))
                        End If
                    End If
                End If
                ' The badge is a 14 by 14 square anchored to the panel's bottom-right corner.
                Dim x As Integer = Width - 14
                Dim y As Integer = Height - 14
                Me.m_Graphics.FillRectangle(m_BackgroundBrusch, New Rectangle(x, y, 14, 14))
                Using P As New Pen(Color.FromArgb(100, 100, 100))
                    Me.m_Graphics.DrawRectangle(P, New Rectangle(x, y, 14, 14))
                End Using
                ' Two-digit numbers start one pixel in and single digits four pixels in, which
                ' roughly centres the text in the square.
                If Number >= 10 Then
                    Me.m_Graphics.DrawString(Number.ToString, F2, m_Brush, x + 1, y + 1)
                Else
                    Me.m_Graphics.DrawString(Number.ToString, F2, m_Brush, x + 4, y + 1)
                End If
            End If
        End If
        ' F2 is disposed here whichever font it holds, the 8.25 point one or the 6.5 point
        ' replacement.
        F2.Dispose()
    End Sub

End Class
