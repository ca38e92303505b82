''' <summary>
''' A type converter for DbCommand, built on the shared base by returning that type from Type.
''' </summary>
Public Class DbCommandConverter
  Inherits ComponentTypeConverterBase

  Protected Overrides ReadOnly Property Type() As System.Type
    Get
      Return GetType(DbCommand)
    End Get
  End Property

End Class
