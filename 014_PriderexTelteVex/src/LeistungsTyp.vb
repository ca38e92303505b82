Imports System.Runtime.InteropServices
''' <summary>
''' Kind of a LeistungST entry (its Typ): a single service or a service group.
''' </summary>
<ComVisible(False)>
Public Enum LeistungsTyp
  l = 1
  lg = 2
End Enum
