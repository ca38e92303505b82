' Mirrors LeistungSP with an extra FrequenzBis value. It keeps a number list that is shown
' pipe-joined, filled by splitting a pipe string, and compared by list size with larger lists
' first. It has only the merging copy constructor.
Imports System.Runtime.InteropServices
<ComVisible(False)> Public Class LeistungST
    Implements IComparable
  Private m_Nummer As New ArrayList

  Public Sub New()

  End Sub
  ''' <summary>
  ''' Copies the numbers, appends newItem's joined string as one element and sorts; only Anzahl,
  ''' Offen and Vorrangig carry over, and every other property starts at its default.
  ''' </summary>
  Public Sub New(ByVal cloneItem As LeistungST, ByVal newItem As LeistungST)
    For Each item As String In cloneItem.Nummer
      Nummer.Add(item)
    Next
    Nummer.Add(newItem.DisplayMember)
    Nummer.Sort()
    Anzahl = cloneItem.Anzahl
    Offen = cloneItem.Offen
    Vorrangig = cloneItem.Vorrangig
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
      ' Removes the trailing pipe; with no numbers the result is an empty string.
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
  Public Property FrequenzBis As Integer
  Public Property Vorrangig As Integer
  Public Property BlankoIntervalle As Integer
  Public Property BlankoExtern As Integer

  Public Sub Add(ByVal values As String)
    For Each value As String In values.Split("|"c)
      Nummer.Add(value)
    Next
  End Sub

#Region "CompareTo"
  Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
    If obj IsNot Nothing Then
      If TypeOf obj Is LeistungST Then
        ' If this has 5 numbers and the other 2, the result is -3, so this sorts first; the order
        ' is descending by Count.
        Return CType(obj, LeistungST).Count - Count
      Else
        Throw New ArgumentException("Typ " & obj.GetType().FullName & " kann nicht mit LeistungST verglichen werden.")
      End If
    Else
      Throw New ArgumentException("Nothing kann nicht mit LeistungST verglichen werden.")
    End If
  End Function
#End Region


End Class
