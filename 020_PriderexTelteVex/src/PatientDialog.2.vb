Imports System.Data.SqlClient
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Partial Public Class PatientDialog
    Inherits DialogBase

#Region " components "
    'Dialog:
#End Region 'components

End Class
