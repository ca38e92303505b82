' Supplies DbPlz as the component type handled by the shared type converter base.
Imports Priderex.Common

Public Class DbPlzConverter
    Inherits ComponentTypeConverterBase

    Protected Overrides ReadOnly Property Type() As Type
        Get
            Return GetType(DbPlz)
        End Get
    End Property
End Class
