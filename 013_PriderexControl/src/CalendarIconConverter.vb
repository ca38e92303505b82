' A type converter whose only customization is naming CalendarIcon as its target type for the
' shared component converter base.
Imports Priderex.Common
Public Class CalendarIconConverter
    Inherits ComponentTypeConverterBase

#Region " Constructor & Destructor "

    Public Sub New()
        MyBase.New()

    End Sub

#End Region

#Region " Properties "

    Protected Overrides ReadOnly Property Type() As System.Type
        Get
            Return GetType(CalendarIcon)
        End Get
    End Property

#End Region

End Class
