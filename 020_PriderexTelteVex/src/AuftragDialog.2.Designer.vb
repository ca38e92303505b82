Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Public Partial Class AuftragDialog
    Inherits Priderex.Control.DialogBase

    Friend WithEvents btnPatientNeu As Priderex.Control.FormLink
    Friend WithEvents dbpLeistungsgruppeId As DbParameter
    Friend WithEvents tabBottom As Priderex.Control.TabControlBase
    Friend WithEvents tabLeistungen As System.Windows.Forms.TabPage
    Friend WithEvents tabHausbesuch As System.Windows.Forms.TabPage
    Friend WithEvents chkHausbesuch As Priderex.Control.CheckBoxBase
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As Priderex.Control.TextBoxBase
    Friend WithEvents panHausbesuchLeft As System.Windows.Forms.Panel
    Friend WithEvents panHausbesuchRight As Priderex.Control.PanelBase
    Friend WithEvents lblWegezeit As System.Windows.Forms.Label
    Friend WithEvents lblWegezeit2 As System.Windows.Forms.Label
    Friend WithEvents numWegezeit As Priderex.Control.IntegerUpDownBase
    Friend WithEvents dbpMandantId As DbParameter
    Friend WithEvents dbpInsertLeistungOffen As DbParameter
    Friend WithEvents tabTermine As TabPage
    Friend WithEvents panTermine As Panel
    Friend WithEvents grdTermin As GridExBase
    Friend WithEvents dbcTermin As DbCommand
    Friend WithEvents dbpTerminBenKurz As DbParameter
    Friend WithEvents dbpTerminAnmZeit As DbParameter
    Friend WithEvents dbpTerminDeleted As DbParameter
    Friend WithEvents dbpTerminAufId As DbParameter
    Friend WithEvents dtsTermin As DbDataSet
    Friend WithEvents setShowDeleted As DbSetting
    Friend WithEvents dbpInsertLeistungLgrId As DbParameter
    Friend WithEvents menExpandLeistungsgruppe As MenuItem
    Friend WithEvents dbcCheckAuftragLeistung As DbCommand
    Friend WithEvents dbpCheckAuftragLeistungBenKurz As DbParameter
    Friend WithEvents dbpCheckAuftragLeistungAnmZeit As DbParameter
    Friend WithEvents dbpCheckAuftragLeistungAufId As DbParameter
    Friend WithEvents dbpCheckAuftragLeistungLeiId As DbParameter
    Friend WithEvents dbpUpdateStatus As DbParameter
    Friend WithEvents chkVollstaendig As CheckBoxBase
    Friend WithEvents dbcCheck As DbCommand
    Friend WithEvents dbpCheckBenKurz As DbParameter
    Friend WithEvents dbpCheckAnmZeit As DbParameter
    Friend WithEvents dbpCheckId As DbParameter
    Friend WithEvents dbpTerminStatus As DbParameter
    Friend WithEvents dbpUpdateExtern As DbParameter
    Friend WithEvents dbpInsertExtern As DbParameter
    Friend WithEvents dbpLeistungId As DbParameter
    Friend WithEvents setCopyAuftrag As DbSetting
    Friend WithEvents dbpPatientBenKurz As DbParameter
    Friend WithEvents dbpPatientAnmZeit As DbParameter
    Friend WithEvents dbpPatientDeleted As DbParameter
    Friend WithEvents dbpPatientUnique As DbParameter
    Friend WithEvents panMandantLeft As PanelBase
    Friend WithEvents panMandantRight As PanelBase
    Friend WithEvents lblMandant As Label
    Friend WithEvents cboMandant As DbMultiColumnCombo
    Friend WithEvents dbcMandant As DbCommand
    Friend WithEvents dbpMandantDeleted As DbParameter
    Friend WithEvents dbpMandantInactive As DbParameter
    Friend WithEvents dbpInsertNummer As DbParameter
    Friend WithEvents dbpTarifIK As DbParameter
    Friend WithEvents dbpInsertIK As DbParameter
    Friend WithEvents btnTerminChange As Button
    Friend WithEvents btnTerminDelete As Button
    Friend WithEvents menTermin As ContextMenu
    Friend WithEvents menTerminChange As MenuItem
    Friend WithEvents menTerminDelete As MenuItem
    Friend WithEvents dbcDeleteTerminGruppe As DbCommand
    Friend WithEvents dbpDeleteTerminGruppeBenKurz As DbParameter
End Class
