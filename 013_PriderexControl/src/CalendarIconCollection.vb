''' <summary>
''' Holds CalendarIcon items in list order and looks up their images, returning Nothing when no item
''' matches.
''' </summary>
Public Class CalendarIconCollection
    Inherits System.Collections.CollectionBase

#Region " Konstructor & Destructor "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Properties "

    Default Public Overloads ReadOnly Property ITEM(ByVal index As Integer) As CalendarIcon
        Get
            Return CType(List.Item(index), CalendarIcon)
        End Get
    End Property

#End Region

#Region " Methods "

    Public Function Add(ByVal item As CalendarIcon) As Integer
        Return List.Add(item)
    End Function

    Public Function GetIcon(ByVal value As Integer) As Image
        For Each i As CalendarIcon In List
            ' Returns the first match by value, hidden icons included.
            If i.Value = value Then Return i.Icon
        Next
        Return Nothing
    End Function

    Public Function GetIcon(ByVal text As String) As Image
        For Each i As CalendarIcon In List
            ' Text matching ignores case and skips icons whose Visible is false; a Nothing
            ' argument throws.
            If i.Visible AndAlso i.Text.ToLower = text.ToLower Then Return i.Icon
        Next
        Return Nothing
    End Function

#End Region

End Class
