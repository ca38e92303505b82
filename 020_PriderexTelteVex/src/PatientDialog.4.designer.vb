Partial Public Class PatientDialog
    Inherits Priderex.Control.DialogBase

#Region "Wird vom Windows Form Designer benötigt."
    Friend WithEvents setTerminWahrgenommen As Database.DbSetting
    Friend WithEvents setTerminAusgefallen As Database.DbSetting
    Friend WithEvents setTerminReserviert As Database.DbSetting
    Friend WithEvents setTerminFrei As Database.DbSetting
    Friend WithEvents setTerminTerminiert As Database.DbSetting
    Friend WithEvents setTerminAbgesagt As Database.DbSetting
    Friend WithEvents dbcFillWarteliste As Common.DbCommand
    Friend WithEvents dbpFillWartelisteBenKurz As Common.DbParameter
    Friend WithEvents dbpFillWartelisteAnmZeit As Common.DbParameter
    Friend WithEvents dbpFillWartelisteTerId As Common.DbParameter
    Friend WithEvents dbcCreateTerminWarteliste As Common.DbCommand
    Friend WithEvents dbpCreateTerminWartelisteBenKurz As Common.DbParameter
    Friend WithEvents dbpCreateTerminWartelisteAnmZeit As Common.DbParameter
    Friend WithEvents dbpCreateTerminWartelisteTerId As Common.DbParameter
    Friend WithEvents setWartelisteSms As Database.DbSetting
    Friend WithEvents setPatientTerminSort As Database.DbSetting
    Friend WithEvents dbpUpdateSmsEinzel As Common.DbParameter
    Friend WithEvents dbpUpdateSmsGruppe As Common.DbParameter
    Friend WithEvents dbpInsertSmsEinzel As Common.DbParameter
    Friend WithEvents dbpInsertSmsGruppe As Common.DbParameter
    Friend WithEvents lblSms As Label
    Friend WithEvents chkSmsEinzel As Control.CheckBoxBase
    Friend WithEvents chkSmsGruppe As Control.CheckBoxBase
    Friend WithEvents tabVersicherung As TabPage
    Friend WithEvents panVersicherung As Control.PanelBase
    Friend WithEvents panVersicherungLeft As Panel
    Friend WithEvents panVersicherungRight As Control.PanelBase
    Friend WithEvents tabWarteliste As TabPage
    Friend WithEvents panWarteliste As Panel
    Friend WithEvents grdWarteliste As Control.GridExBase
    Friend WithEvents btnWartelisteChange As Button
    Friend WithEvents menWarteliste As ContextMenu
    Friend WithEvents menWartelisteChange As MenuItem
    Friend WithEvents btnDeactivate As DotNetWidgets.DotNetToolbarButtonItem
    Friend WithEvents btnErweitert As DotNetWidgets.DotNetToolbarButtonItem
#End Region

End Class
