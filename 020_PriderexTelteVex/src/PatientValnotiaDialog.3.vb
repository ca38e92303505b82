Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Partial Public Class PatientValnotiaDialog
    Inherits FormBase

End Class
