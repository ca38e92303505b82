''' <summary>
''' Keeps DbCommand objects in CollectionBase's list; Item casts each element back, and Add returns
''' the new index.
''' </summary>
Public Class DbCommandCollection
  Inherits CollectionBase

  Default Public ReadOnly Property Item(index As Integer) As DbCommand
    Get
      Return CType(List.Item(index), DbCommand)
    End Get
  End Property

  Public Function Add(item As DbCommand) As Integer
    Return List.Add(item)
  End Function

End Class
