''' <summary>
''' Shows one header column of a calendar. The constructor places the cell from a rectangle. Draw
''' copies its text and paints the back panel with the header's cursor color when the cell is
''' selected. Mouse handlers on the label and back panel turn clicks into select, context-menu and
''' double-click events while tracking the base MouseIsDown flag.
''' </summary>
Public Class CalendarHeaderCell
    Inherits CalendarCell

#Region " Constr. & Destr. "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    ''' <summary>
    ''' Passes the row to the base and sizes the cell from rect, so the caller owns the layout.
    ''' </summary>
    Public Sub New(ByVal calendar As CalendarHeader, ByVal row As DataRow, ByVal columnIndex As Integer, ByVal rect As Rectangle)
        MyBase.New(row)

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Calendar = calendar
        Me.ColumnIndex = columnIndex
        Me.Left = rect.X
        Me.Top = rect.Y
        Me.Width = rect.Width
        Me.Height = rect.Height
    End Sub

#End Region

#Region " Properties "

    Public Shadows Property Calendar() As CalendarHeader
        Get
            ' CType throws if the base calendar holds something that is not a CalendarHeader.
            Return CType(MyBase.Calendar, CalendarHeader)
        End Get
        Set(ByVal Value As CalendarHeader)
            MyBase.Calendar = Value
        End Set
    End Property

#End Region

    Public Overrides Sub Draw()
        Me.lblText.Text = Me.Text

        ' Compares as strings, so an IndexValue of 3 matches a SelectedIndex of "3"; the Nothing
        ' check comes first because AndAlso short-circuits.
        If Not Calendar.SelectedIndex Is Nothing AndAlso IndexValue.ToString = Calendar.SelectedIndex.ToString Then
            Me.panBack.BackColor = Calendar.CursorColor
        Else
            Me.panBack.BackColor = Me.BackColor
        End If
    End Sub

#Region " Events "

    Public Event CellContextMenu(ByVal cell As CalendarCell, ByVal e As MouseEventArgs)
    Public Event CellDoubleClick(ByVal cell As CalendarCell)
    Public Event CellSelect(ByVal cell As CalendarCell)

#End Region

#Region " Handles "

    Private Sub DoubleClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles lblText.DoubleClick, panBack.DoubleClick
        RaiseEvent CellDoubleClick(Me)
    End Sub

    Private Sub MouseDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panBack.MouseDown, lblText.MouseDown
        ' Select fires only for an unfocused cell, and a right-click on one raises CellSelect
        ' before CellContextMenu.
        If Not Me.HasFocus Then
            RaiseEvent CellSelect(Me)
        End If


        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            RaiseEvent CellContextMenu(Me, e)
        End If
        MyBase.MouseIsDown = True
    End Sub

    Private Sub MouseEnterHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblText.MouseEnter, panBack.MouseEnter
        If m_ToolTip <= "" Then
            For Each c As System.Windows.Forms.Control In panBack.Controls
                tipText.SetToolTip(c, ToolTip)
            Next
        End If
    End Sub

    Private Sub MouseUpHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panBack.MouseUp, lblText.MouseUp
        MyBase.MouseIsDown = False
    End Sub

#End Region

End Class
