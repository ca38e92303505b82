Partial Class CalendarForm
    Inherits Priderex.Control.FormBase

    Friend WithEvents icoGreen As Priderex.Control.CalendarIcon
    Friend WithEvents icoRed As Priderex.Control.CalendarIcon
    Friend WithEvents icoInfoGreen As Priderex.Control.CalendarIcon
    Friend WithEvents icoInfoRed As Priderex.Control.CalendarIcon
    Friend WithEvents icoGray As Priderex.Control.CalendarIcon
    Friend WithEvents icoInfoGray As Priderex.Control.CalendarIcon


    Friend WithEvents icoVideobehandlung As Priderex.Control.CalendarIcon
    Friend WithEvents icoZuzahlung As Priderex.Control.CalendarIcon

#Region " Datenbank "

    Friend WithEvents dbpUpdateTerminSms As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminTerminprotokoll As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminVideobehandlung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAuftragTerminLeistungRecalc As Priderex.Common.DbParameter

#End Region

End Class
