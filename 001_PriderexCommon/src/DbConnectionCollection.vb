''' <summary>
''' Typed list of DbConnection items over CollectionBase: Add returns the new item's position, and
''' the indexer casts each stored entry back.
''' </summary>
Public Class DbConnectionCollection : Inherits CollectionBase

  Default Public ReadOnly Property Item(ByVal index As Integer) As DbConnection
    Get
      Return CType(List(index), DbConnection)
    End Get
  End Property

  Public Function Add(ByVal item As DbConnection) As Integer
    Return List.Add(item)
  End Function

End Class
