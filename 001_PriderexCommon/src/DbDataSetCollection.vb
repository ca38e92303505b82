''' <summary>
''' Typed list of DbDataSet items over CollectionBase: Add returns the new item's position, and the
''' indexer casts each stored entry back.
''' </summary>
Public Class DbDataSetCollection : Inherits CollectionBase

  Default Public ReadOnly Property Item(ByVal index As Integer) As DbDataSet
    Get
      Return CType(List(index), DbDataSet)
    End Get
  End Property

  Public Function Add(ByVal item As DbDataSet) As Integer
    Return List.Add(item)
  End Function

End Class
