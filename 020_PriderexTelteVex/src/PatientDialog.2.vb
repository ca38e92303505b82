Imports System.Data.SqlClient
Imports Priderex.Util
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Priderex.TelteVex.Interface

Partial Public Class PatientDialog
    Inherits DialogBase

#Region " components "
    'Dialog:
#End Region 'components

End Class
