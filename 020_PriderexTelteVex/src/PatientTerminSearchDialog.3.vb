Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Priderex.Control

Partial Public Class PatientTerminSearchDialog
	Inherits DialogBase

#Region "Fields"

#End Region


End Class
