''' <summary>
''' One time slot of a calendar grid, holding its start minute of the day and its pixel Top and
''' Height, which the row collection's Resize fills in. Comparison orders rows by Minute alone, so
''' sorting puts rows in time order, and two rows with equal minutes compare as equal whatever their
''' position. CompareTo throws ArgumentException for Nothing and for any object that is not a
''' CalendarRow.
''' </summary>
Public Class CalendarRow
    Implements IComparable

    Private m_Height As Integer
    Private m_Minute As Integer
    Private m_Top As Integer

    Public Sub New()
    End Sub

    Public Sub New(ByVal rowTop As Integer, ByVal rowHeight As Integer, ByVal rowMinute As Integer)
        Top = rowTop
        Height = rowHeight
        Minute = rowMinute
    End Sub

    Public Property Height() As Integer
        Get
            Return m_Height
        End Get
        Set(ByVal Value As Integer)
            m_Height = Value
        End Set
    End Property

    Public Property Minute() As Integer
        Get
            Return m_Minute
        End Get
        Set(ByVal Value As Integer)
            m_Minute = Value
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Return m_Top
        End Get
        Set(ByVal Value As Integer)
            m_Top = Value
        End Set
    End Property

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim result As Integer
        If Not obj Is Nothing Then
            If TypeOf obj Is CalendarRow Then
                Dim other As CalendarRow = CType(obj, CalendarRow)
                ' The sign of the difference gives the order; for example, 480 against 540 yields
                ' -60, so the first row sorts earlier.
                result = Minute - other.Minute
            Else
                Throw New ArgumentException("Typ " & obj.GetType.FullName & " kann nicht mit CalendarRow verglichen werden.")
            End If
        Else
            Throw New ArgumentException("Nothing kann nicht mit CalendarRow verglichen werden.")
        End If
        Return result
    End Function

End Class
