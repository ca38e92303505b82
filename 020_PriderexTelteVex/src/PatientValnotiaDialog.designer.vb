Partial Public Class PatientValnotiaDialog
    Inherits Priderex.Control.FormBase

    Friend WithEvents dbpInsertTerminText As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminInit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminCheckPast As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminStatus As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertTermin As Priderex.Common.DbCommand
End Class
