Partial Public Class CalendarForm
    Inherits Priderex.Control.FormBase

    Friend WithEvents dbpUpdateTerminKatId As Priderex.Common.DbParameter
    Friend WithEvents setHolidayColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setVacationColor As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setTerminsucheModus As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setTerminReserviert As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setTerminTerminiert As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setTerminAbgesagt As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setTerminWahrgenommen As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setTerminAusgefallen As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setTerminFrei As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setTimeToolTip As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbcCheckGruppeAuftragPatient As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckGruppeAuftragPatientGruppe As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckGruppeAuftragPatientAuftrag As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckGruppeAuftragPatientDatum As Priderex.Common.DbParameter
    Friend WithEvents dbpFillGruppeTerminPatientPatient As Priderex.Common.DbParameter
    Friend WithEvents dbpFillGruppeTerminPatientGruppe As Priderex.Common.DbParameter
    Friend WithEvents dbpFillGruppeTerminPatientDatum As Priderex.Common.DbParameter
    Friend WithEvents dbcFillGruppeTerminPatient As Priderex.Common.DbCommand
    Friend WithEvents dbcRecalcAuftrag As Priderex.Common.DbCommand
    Friend WithEvents dbpRecalcAuftragAnmId As Priderex.Common.DbParameter
    Friend WithEvents dbpRecalcAuftragAufId As Priderex.Common.DbParameter

    Friend WithEvents menEmail As System.Windows.Forms.MenuItem
    Friend WithEvents setConfirmUpdate As Priderex.TelteVex.Database.DbSetting

    Friend WithEvents menDocument As System.Windows.Forms.MenuItem


    Friend WithEvents setCalendarRefresh As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents menPrintReport As System.Windows.Forms.MenuItem
    Friend WithEvents icoMail As Priderex.Control.CalendarIcon
    Friend WithEvents dbcSelectTerminMailed As Priderex.Common.DbCommand
    Friend WithEvents dbpSelectTerminMailedTerId As Priderex.Common.DbParameter
    Friend WithEvents setIconMail As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateKatId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBemerkung As Priderex.Common.DbParameter
    Friend WithEvents dbcUpdateTerminMailed As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateTerminMailedBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminMailedAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminMailedTerId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminMailed As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAuftragTerminLeistungAleId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAuftragTerminAufId As Priderex.Common.DbParameter
    Friend WithEvents dbcAddPassivleistung As Priderex.Common.DbCommand
    Friend WithEvents dbpAddPassivleistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpAddPassivleistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpAddPassivleistungAleId As Priderex.Common.DbParameter
    Friend WithEvents dbpAddPassivleistungTerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientTerminLeiId As Priderex.Common.DbParameter
    Friend WithEvents setCheckHoliday As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setBeginn As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setCellRightBorder As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpInsertAuftragTerminRecalc As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientTerminRecalc As Priderex.Common.DbParameter
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents setAutomoveRoom As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setAutomoveDevice As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setPatientValnotia As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpInsertAuftragTerminTemp As Priderex.Common.DbParameter
    Friend WithEvents setCheckStrict As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpInsertPatientTerminTemp As Common.DbParameter
    Friend WithEvents dbpInsertGruppeTerminTemp As Common.DbParameter
    Friend WithEvents dbpInsertAuftragTerminLeistungTemp As Common.DbParameter
End Class
