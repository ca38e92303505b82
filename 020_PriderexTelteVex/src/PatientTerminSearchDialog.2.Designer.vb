Partial Class PatientTerminSearchDialog
    Inherits Priderex.Control.DialogBase

    Friend WithEvents DbpInsertSerieDefinitionText As Priderex.Common.DbParameter
    Friend WithEvents DbpInsertSerieDefinitionForce As Priderex.Common.DbParameter
    Friend WithEvents dbpBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dpbLeiId As Priderex.Common.DbParameter
    Friend WithEvents panLeistungenRight As Priderex.Control.PanelBase
    Friend WithEvents panLeistungenLeft As System.Windows.Forms.Panel
    Friend WithEvents lblLeistungen As System.Windows.Forms.Label
    Friend WithEvents lblTage As System.Windows.Forms.Label
    Friend WithEvents numTage As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblTage2 As System.Windows.Forms.Label
    Friend WithEvents calDatum As Priderex.Control.CalendarComboBase
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents btnAddLeistungsgruppe As Priderex.Control.FormLink
    Friend WithEvents btnRemove As Priderex.Control.FormLink
    Friend WithEvents btnAddLeistung As Priderex.Control.FormLink
    Friend WithEvents cboMitarbeiter As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents btnAuftragNeu As Priderex.Control.FormLink
    Friend WithEvents panDayTimeSelector As Priderex.Control.PanelBase
    Friend WithEvents panDayTimeSelectorRight As Priderex.Control.PanelBase
    Friend WithEvents panLeistungen As Priderex.Control.PanelBase
    Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents panDate As Priderex.Control.PanelBase
    Friend WithEvents panDateRight As Priderex.Control.PanelBase
    Friend WithEvents panDateLeft As System.Windows.Forms.Panel
    Friend WithEvents panSearchResults As Priderex.Control.PanelBase
    Friend WithEvents grdTermin As Priderex.Control.GridExBase

    Friend WithEvents dbcFind As Priderex.Common.DbCommand
    Friend WithEvents dbpFindBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpFindAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpFindGuid As Priderex.Common.DbParameter
    Friend WithEvents dbpFindBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpFindDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpFindAnzahl As Priderex.Common.DbParameter
    Friend WithEvents dbpFindHausbesuch As Priderex.Common.DbParameter
    Friend WithEvents dtsTermin As Priderex.Common.DbDataSet
    Friend WithEvents btnTermin As System.Windows.Forms.Button
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents DayTimeSelector As Priderex.Control.DayTimeSelector
    Friend WithEvents dbpFindMitarbeiter As Priderex.Common.DbParameter
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents setCheckPast As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents txtTaskList As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents setDays As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents chkHausbesuch As Priderex.Control.CheckBoxBase
    Friend WithEvents setWegezeit As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpFindHorizont As Priderex.Common.DbParameter
    Friend WithEvents dbpFindWegezeit As Priderex.Common.DbParameter
    Friend WithEvents dbcUpdateTerminFarbe As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateTerminFarbeId As Priderex.Common.DbParameter
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnOpenPatient As Priderex.TelteVex.Database.PatientLink

    Friend WithEvents dbpInsertGesamtdauer As Priderex.Common.DbParameter
End Class
