Imports Priderex.Common

''' <summary>
''' One plan status of the calendar's time rows: its value, label and colour, held as an
''' appointment status holds them.
''' </summary>
Public Class TimeStatus
    Inherits AppointmentStatus
End Class

''' <summary>
''' Represents a collection of TimeStatus objects.
''' </summary>
''' <seealso cref="TimeStatus">TimeStatus</seealso>
Public Class TimeStatusCollection
    Inherits System.Collections.CollectionBase
#Region " Constructor "

    ''' <summary>
    ''' Creates a new TimeStatusCollection instance.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Gets the TimeStatus at the specified index.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As TimeStatus
        Get
            Return CType(Me.List.Item(index), TimeStatus)
        End Get
    End Property

    ''' <summary>
    ''' Adds a TimeStatus to the collection. Returns the new index.
    ''' </summary>
    Public Function Add(ByVal item As TimeStatus) As Integer
        Return Me.List.Add(item)
    End Function

    ''' <summary>
    ''' Returns a Color which represents the specified time status value.
    ''' </summary>
    ''' <seealso cref="TimeStatus.Value">TimeStatus.Value</seealso>
    ''' <seealso cref="TimeStatus.Color">TimeStatus.Color</seealso>
    Public Function GetColor(ByVal value As Integer) As Color
        ' The first status with a matching Value wins, so duplicate values shadow later entries.
        ' No match gives Color.Transparent.
        For Each ts As TimeStatus In Me.List
            If ts.Value = value Then
                Return ts.Color
            End If
        Next
        Return Color.Transparent
    End Function

    ''' <summary>
    ''' Returns a Color which represents the specified time status text.
    ''' </summary>
    ''' <seealso cref="TimeStatus.Text">TimeStatus.Text</seealso>
    ''' <seealso cref="TimeStatus.Color">TimeStatus.Color</seealso>
    Public Function GetColor(ByVal text As String) As Color
        For Each ts As TimeStatus In Me.List
            ' The comparison ignores case through ToLower. A Nothing argument or a status whose
            ' Text is Nothing throws here. The first match wins, and no match gives Transparent.
            If (ts.Text.ToLower = text.ToLower) Then
                Return ts.Color
            End If
        Next
        Return Color.Transparent
    End Function

#End Region
End Class

''' <summary>
''' TimeStatusConverter class.
''' </summary>
Public Class TimeStatusConverter
    Inherits ComponentTypeConverterBase
#Region " Constructor "

    ''' <summary>
    ''' Creates a new TimeStatusConverter instance.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Gets the Type that this converter can work with.
    ''' </summary>
    Protected Overrides ReadOnly Property Type() As Type
        Get
            Return GetType(TimeStatus)
        End Get
    End Property

#End Region
End Class
