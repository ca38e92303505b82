' Typed CollectionBase of LeistungST entries. Its DisplayMember can keep only entries of one Typ
' before joining their pipe strings.
Imports System.Runtime.InteropServices
<ComVisible(False)>
Public Class LeistungSTCollection
  Inherits CollectionBase

  Default Public ReadOnly Property Item(ByVal index As Integer) As LeistungST
    Get
      Return CType(List(index), LeistungST)
    End Get
  End Property

  Public Function Add(ByVal item As LeistungST) As Integer
    Return List.Add(item)
  End Function

  Public Sub Remove(ByVal item As LeistungST)
    List.Remove(item)
  End Sub

  Public Enum TypeFilter
    Leistung
    Leistungsgruppe
    Alle
  End Enum

  Public Function DisplayMember(Optional ByVal filter As TypeFilter = TypeFilter.Alle) As String
    Dim tmp As String = String.Empty
    For Each item As LeistungST In List
      ' Alle keeps every entry; the other two filters keep only entries whose Typ matches
      ' LeistungsTyp.l or lg, so any other Typ is skipped.
      If filter = TypeFilter.Alle Then
        tmp &= item.DisplayMember & "|"
      ElseIf filter = TypeFilter.Leistung And item.Typ = LeistungsTyp.l Then
        tmp &= item.DisplayMember & "|"
      ElseIf filter = TypeFilter.Leistungsgruppe And item.Typ = LeistungsTyp.lg Then
        tmp &= item.DisplayMember & "|"
      End If
    Next
    ' Removes the last pipe; if no entry matched, the result is an empty string.
    If tmp > "" Then tmp = tmp.Substring(0, tmp.Length - 1)
    Return tmp
  End Function


End Class
