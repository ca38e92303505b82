Imports Janus.Windows.GridEX
Imports Priderex.Common
Imports Priderex.Control


Partial Public Class GruppeDialog
    Inherits Priderex.Control.DialogBase

End Class
