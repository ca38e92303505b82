''' <summary>
''' Owner-draws a list box of known colour names, each shown as a framed colour swatch followed by
''' its name. Assigning ColorSet refills the list through Fill, which picks the name set, switches
''' to owner drawing and attaches DrawColorItem to DrawItem. The list stays empty until Fill runs or
''' ColorSet is assigned. Focus first brings any enclosing tab page forward.
''' </summary>
Public Class ColorListBox
    Inherits Windows.Forms.ListBox

    Private m_ColorSet As ColorSet = ColorSet.All
    Public Property ColorSet() As ColorSet
        Get
            Return m_ColorSet
        End Get
        Set(ByVal value As ColorSet)
            m_ColorSet = value
            Fill()
        End Set
    End Property

    Public Sub Fill()
        Dim names() As String = Nothing
        ' Fill splits the KnownColor names by whether each colour is a system colour.
        Select Case ColorSet
            Case ColorSet.All
                names = [Enum].GetNames(GetType(KnownColor))
            Case ColorSet.System, ColorSet.Web
                ' System takes the system colours; Web takes every other KnownColor.
                names = ColorComboBox.KnownColorNames(ColorSet = ColorSet.System)
        End Select

        BeginUpdate()
        Items.Clear()

        DrawMode = Windows.Forms.DrawMode.OwnerDrawVariable
        ItemHeight = Font.Height + 2
        Dim drawItemEvent As System.Reflection.EventInfo = Me.GetType().GetEvent("DrawItem")
        ' The handler is bound by its name as a string, so renaming DrawColorItem makes this fail
        ' at run time rather than at compile time.
        drawItemEvent.AddEventHandler(Me, System.Delegate.CreateDelegate(drawItemEvent.EventHandlerType, Me, "DrawColorItem"))

        Items.AddRange(names)
        EndUpdate()
    End Sub

    Public Shadows Function Focus() As Boolean
        ControlBase.ActivateTabPage(Me)
        Return MyBase.Focus()
    End Function

    Private Sub DrawColorItem(ByVal sender As Object, ByVal e As Windows.Forms.DrawItemEventArgs)
        ' Index is -1 when there is no item to draw.
        If e.Index < 0 Then Return

        Dim g As Drawing.Graphics = e.Graphics
        Dim rect As Drawing.Rectangle = e.Bounds

        ' Drawing the item
        Dim text As String = CStr(CType(sender, ListBox).Items(e.Index))
        Dim b As New SolidBrush(Color.FromName(text))
        ' The selection-dependent background is grown by one pixel above and below so that
        ' adjacent rows leave no gaps.
        g.FillRectangle(CType(IIf((CInt(e.State) And DrawItemState.Selected) > 0, SystemBrushes.Highlight, SystemBrushes.Window), Brush), Rectangle.Inflate(rect, 0, 1))

        g.FillRectangle(b, rect.Left + 2, rect.Top + 2, 20, rect.Height - 4)
        ' The frame starts one pixel outside the swatch on every side, so for a row height of 17
        ' it spans top+1 to top+15 around a swatch filling top+2 to top+14.
        g.DrawRectangle(Pens.Black, New Rectangle(rect.Left + 1, rect.Top + 1, 21, rect.Height - 3))

        ' Centres the text vertically: with a row height of 17 and a font height of 15, the text
        ' is drawn at top+1.
        g.DrawString(text, Font, Brushes.Black, rect.Left + 28, CSng(rect.Top + ((rect.Height - Font.GetHeight()) / 2)))
        b.Dispose()
    End Sub

End Class
