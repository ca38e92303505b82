' Binds the shared converter base to DbDataSet, the converter that DbDataSet names in its
' TypeConverter attribute.
Imports System.ComponentModel

Public Class DbDataSetConverter : Inherits ComponentTypeConverterBase
  Protected Overrides ReadOnly Property Type() As Type
    Get
      Return GetType(DbDataSet)
    End Get
  End Property
End Class
