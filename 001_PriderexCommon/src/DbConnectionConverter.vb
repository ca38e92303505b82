' Binds the shared component converter base to DbConnection by returning that type from the Type
' override.
Imports System
Imports System.ComponentModel


Public Class DbConnectionConverter : Inherits ComponentTypeConverterBase
  Protected Overrides ReadOnly Property Type() As Type
    Get
      Return GetType(DbConnection)
    End Get
  End Property
End Class
