Imports Priderex.TelteVex.Database
Imports Priderex.Common
Imports Priderex.Control

Partial Public Class MitarbeiterDialog
    Inherits Priderex.Control.DialogBase

#Region " Designer generated Code "

#End Region

End Class
