' Type converter that gives the shared component converter base AppointmentStatus as its target
' type.
Imports Priderex.Common
Public Class AppointmentStatusConverter
	Inherits ComponentTypeConverterBase

	Protected Overrides ReadOnly Property Type() As System.Type
		Get
			Return GetType(AppointmentStatus)
		End Get
	End Property

End Class 'AppointmentStatusConverter
