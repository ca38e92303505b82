' A drop-down list of colour names, each drawn with a swatch beside its name. ColorSet chooses all
' KnownColor names, only system colours, or only the rest, and assigning it refills the list. The
' selection is exposed as a Color and as an ARGB integer; setting either can add a missing name so
' that it becomes selectable. Items are plain strings, so each conversion goes through
' Color.FromName.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Reflection
Imports System.ComponentModel

Public Class ColorComboBox
    Inherits ComboBox

    Private m_ColorSet As ColorSet = Priderex.Control.ColorSet.All

    Public Sub New()
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Public Property ColorSet() As ColorSet
        Get
            Return m_ColorSet
        End Get
        Set(ByVal Value As ColorSet)
            m_ColorSet = Value
            Fill()
        End Set
    End Property

    <Browsable(False)> Public Property SelectedColor() As Color
        Get
            If Not SelectedItem Is Nothing Then
                Return Color.FromName(SelectedItem.ToString)
            Else
                Return Color.Transparent
            End If
        End Get
        Set(ByVal Value As Color)
            ' Items hold KnownColor names. A colour without a known name clears the selection;
            ' a missing name is added first so the selection takes.
            If Not Value.IsKnownColor Then
                SelectedIndex = -1
                Return
            End If
            If Not Items.Contains(Value.ToKnownColor.ToString) Then
                Items.Add(Value.ToKnownColor.ToString)
            End If
            SelectedItem = Value.ToKnownColor.ToString
        End Set
    End Property

    <Browsable(False)> Public Property SelectedArgb() As Integer
        Get
            ' Zero stands for no colour, the same value the setter treats as "select nothing
            ' further".
            If SelectedColor.Name <> "" Then
                Return SelectedColor.ToArgb
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter first resets to item 0, so a zero or unmatched value leaves the first
            ' entry selected. If several names share an ARGB, the first one in list order wins.
            SelectedIndex = 0
            If Value = 0 Then Return
            ' Pruefen, ob ein Listeneintrag das gewuenschte Argb hat
            For Each item As String In Items
                Dim itemColor As Color = Color.FromName(item)
                If itemColor.ToArgb = Value Then
                    SelectedColor = itemColor
                    Return
                End If
            Next
            ' kein Eintrag hat das gewuenschte Argb
            ' wenn der Argb in der Windows-Liste existiert, uebernehmen
            For Each colorName As String In ColorDialog.AllColors
                Dim itemColor As Color = Color.FromName(colorName)
                If itemColor.ToArgb = Value Then
                    Items.Add(colorName)
                    SelectedColor = itemColor
                    Return
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' System takes the known colors that are system colors and Web takes the rest.
    ''' </summary>
    Public Sub Fill()
        Dim source As String() = Nothing
        Select Case Me.ColorSet
            Case Priderex.Control.ColorSet.All
                source = [Enum].GetNames(GetType(KnownColor))
            Case Priderex.Control.ColorSet.System
                source = KnownColorNames(True)
            Case Priderex.Control.ColorSet.Web
                source = KnownColorNames(False)
        End Select
        BeginUpdate() : Items.Clear()
        ' Owner drawing lets DrawColorItem paint each entry; the two extra pixels leave room for
        ' the swatch frame.
        DrawMode = DrawMode.OwnerDrawVariable : ItemHeight = Font.Height + 2
        Dim myEvent As EventInfo = Me.GetType().GetEvent("DrawItem")
        ' DrawColorItem is bound by name through reflection, so renaming that private method makes
        ' CreateDelegate throw when Fill runs.
        myEvent.AddEventHandler(Me, [Delegate].CreateDelegate(myEvent.EventHandlerType, Me, "DrawColorItem"))
        Items.AddRange(source)
        ' Transparent is a KnownColor but not a system colour, so in the System set the setter
        ' adds "Transparent" to the list before selecting it.
        EndUpdate() : SelectedColor = Color.Transparent
    End Sub

    Friend Shared Function KnownColorNames(ByVal wantSystem As Boolean) As String()
        Dim names As New ArrayList
        For Each kc As KnownColor In [Enum].GetValues(GetType(KnownColor))
            ' IsSystemColor splits the enum: Control and WindowText count as system colours, while
            ' Red and Transparent do not.
            If Color.FromKnownColor(kc).IsSystemColor = wantSystem Then names.Add(kc.ToString)
        Next
        Return CType(names.ToArray(GetType(String)), String())
    End Function

    Public Overloads Function Focus() As Boolean
        ControlBase.ActivateTabPage(Me)
        Return MyBase.Focus()
    End Function

    Private Sub DrawColorItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        If e.Index >= 0 Then
            Dim canvas As Graphics = e.Graphics, itemBounds As Rectangle = e.Bounds
            Dim colorName As String = CStr(CType(sender, ComboBox).Items(e.Index))
            Dim colorBrush As New SolidBrush(Color.FromName(colorName))
            ' The background uses Highlight for the selected entry and Window otherwise, grown one
            ' pixel vertically to cover the item edges. The swatch is 20 px wide, inset by 2 px
            ' with a black frame, and the name starts at 28 px, centred vertically.
            canvas.FillRectangle(CType(IIf((e.State And DrawItemState.Selected) > 0, SystemBrushes.Highlight, SystemBrushes.Window), Brush), _
            Rectangle.Inflate(itemBounds, 0, 1))
            canvas.FillRectangle(colorBrush, itemBounds.Left + 2, itemBounds.Top + 2, 20, itemBounds.Height - 4)
            canvas.DrawRectangle(Pens.Black, New Rectangle(itemBounds.Left + 1, itemBounds.Top + 1, 21, itemBounds.Height - 3))
            canvas.DrawString(colorName, Font, Brushes.Black, itemBounds.Left + 28, itemBounds.Top + (itemBounds.Height - Font.GetHeight) / 2)
            ' A new brush is created for every item drawn, so it is released here each time.
            colorBrush.Dispose()
        End If
    End Sub

End Class
