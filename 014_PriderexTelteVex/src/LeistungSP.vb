' Stores an entry's number strings together with several counters. DisplayMember joins the numbers
' with pipes, and Add splits a pipe string back into separate entries. The merging constructor
' appends a second entry's joined string and then re-sorts the list. CompareTo orders entries by
' how many numbers they hold, largest first.
Imports System.Runtime.InteropServices
<ComVisible(False)> Public Class LeistungSP
  Implements IComparable
  Private m_Nummer As New ArrayList

  Public Sub New()
  End Sub
  ''' <summary>
  ''' Copies each Nummer entry into this instance's own list, along with five counters; Typ, Id,
  ''' Kurz and FrequenzVon keep their defaults.
  ''' </summary>
  Public Sub New(ByVal cloneItem As LeistungSP)
    For Each item As String In cloneItem.Nummer
      Nummer.Add(item)
    Next
    Anzahl = cloneItem.Anzahl
    Offen = cloneItem.Offen
    Vorrangig = cloneItem.Vorrangig
    BlankoIntervalle = cloneItem.BlankoIntervalle
    BlankoExtern = cloneItem.BlankoExtern
  End Sub
  Public Sub New(ByVal cloneItem As LeistungSP, newItem As LeistungSP)
    For Each item As String In cloneItem.Nummer
      Nummer.Add(item)
    Next
    ' The other entry goes in as one element, so "3|4" stays a single string; the list is then
    ' sorted with the default comparer.
    Nummer.Add(newItem.DisplayMember)
    Nummer.Sort()
    Anzahl = cloneItem.Anzahl
    Offen = cloneItem.Offen
    Vorrangig = cloneItem.Vorrangig
    BlankoIntervalle = cloneItem.BlankoIntervalle
    BlankoExtern = cloneItem.BlankoExtern
  End Sub

  Public Property Typ As Integer
  Public Property Id As Integer
  Public Property Kurz As String

  Public ReadOnly Property Count As Integer
    Get
      Return m_Nummer.Count
    End Get
  End Property
  Public ReadOnly Property DisplayMember As String
    Get
      Dim tmp As String = String.Empty
      For Each item As String In Nummer
        tmp &= item & "|"
      Next
      ' Removes the trailing separator, so ["1","2"] builds "1|2|" and returns "1|2"; an empty
      ' list returns an empty string.
      If tmp > "" Then tmp = tmp.Substring(0, tmp.Length - 1)
      Return tmp
    End Get
  End Property
  Public ReadOnly Property Nummer As ArrayList
    Get
      Return m_Nummer
    End Get
  End Property
  Public Property Anzahl As Integer
  Public Property Offen As Integer
  Public Property FrequenzVon As Integer
  Public Property Vorrangig As Integer
  Public Property BlankoIntervalle As Integer
  Public Property BlankoExtern As Integer

  Public Sub Add(ByVal values As String)
    ' Each part becomes its own entry, and an empty input still adds one empty string.
    For Each value As String In values.Split("|"c)
      Nummer.Add(value)
    Next
  End Sub

#Region "CompareTo"
  Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
    If Not obj Is Nothing Then
      If TypeOf obj Is LeistungSP Then
        ' The other's count minus this count sorts larger lists first: if this has 2 and the other
        ' 3, the result is 1 and this sorts after.
        Return CType(obj, LeistungSP).Count - Count
      Else
        Throw New ArgumentException("Typ " & obj.GetType().FullName & " kann nicht mit LeistungSP verglichen werden.")
      End If
    Else
      Throw New ArgumentException("Nothing kann nicht mit LeistungSP verglichen werden.")
    End If
  End Function

#End Region

End Class
