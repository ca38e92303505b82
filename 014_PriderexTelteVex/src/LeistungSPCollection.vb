' Typed CollectionBase for LeistungSP entries. DisplayMember joins each entry's own pipe string
' with another pipe, giving one flat pipe-separated list of all numbers.
Imports System.Runtime.InteropServices
<ComVisible(False)>
Public Class LeistungSPCollection
  Inherits CollectionBase

  Default Public ReadOnly Property Item(ByVal index As Integer) As LeistungSP
    Get
      Return CType(List(index), LeistungSP)
    End Get
  End Property

  Public Function Add(ByVal item As LeistungSP) As Integer
    Return List.Add(item)
  End Function

  Public Sub Remove(ByVal item As LeistungSP)
    List.Remove(item)
  End Sub

  Public Function DisplayMember() As String
    Dim tmp As String = String.Empty
    For Each item As LeistungSP In List
      tmp &= item.DisplayMember & "|"
    Next
    ' Removes the final pipe, so an empty collection returns an empty string.
    If tmp > "" Then tmp = tmp.Substring(0, tmp.Length - 1)
    Return tmp
  End Function

End Class
