Partial Public Class MitarbeiterDialog
    Inherits Priderex.Control.DialogBase

    Friend WithEvents dbpRaumAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumRgrId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertRauId As Priderex.Common.DbParameter
    Friend WithEvents chkDeaktiviert As Priderex.Control.CheckBoxBase
    Friend WithEvents dbpUpdateStatus As Priderex.Common.DbParameter
    Friend WithEvents set5in2 As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents btnInfoKurz As System.Windows.Forms.Button
    Friend WithEvents dbpInsertTagesansicht As Priderex.Common.DbParameter
End Class
