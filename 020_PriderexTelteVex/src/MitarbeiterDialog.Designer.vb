Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Priderex.Common

Partial Public Class MitarbeiterDialog
    Inherits Priderex.Control.DialogBase
#Region "Erzeugt vom Windows Form-Designer"
    Friend WithEvents plzMitarbeiter As Database.DbPlz
    Friend WithEvents dbcPlz As DbCommand
    Friend WithEvents dbpPlzLand As DbParameter
    Friend WithEvents dbpUpdateTakt As DbParameter
    Friend WithEvents dbpUpdateHausbesuch As DbParameter
    Friend WithEvents dbpInsertTakt As DbParameter
    Friend WithEvents dbpInsertHausbesuch As DbParameter
    Friend WithEvents lblTakt As Label
    Friend WithEvents numTakt As IntegerUpDownBase
    Friend WithEvents lblTakt2 As Label
    Friend WithEvents chkHausbesuch As CheckBoxBase
    Friend WithEvents dbpMandantBenKurz As DbParameter
    Friend WithEvents dbpMandantAnmZeit As DbParameter
    Friend WithEvents dbpUpdateKurz As DbParameter
    Friend WithEvents dbpInsertKurz As DbParameter
    Friend WithEvents tabArbeitszeit As Windows.Forms.TabPage
    Friend WithEvents panArbeitszeitTop1 As PanelBase
    Friend WithEvents panArbeitszeitTop2 As Panel
    Friend WithEvents panArbeitszeitBottom As Panel
    Friend WithEvents panArbeitszeitLeft As Panel
    Friend WithEvents panArbeitszeitRight As PanelBase
    Friend WithEvents lblStunden As Label
    Friend WithEvents panZeitContainer As Panel
    Friend WithEvents grdPlan As TimeStatusGrid
    Friend WithEvents grpSettings As GroupBoxBase
    Friend WithEvents radArbeitszeit As Windows.Forms.RadioButton
    Friend WithEvents radPause As Windows.Forms.RadioButton
    Friend WithEvents radBereitschaft As Windows.Forms.RadioButton
    Friend WithEvents btnBereitschaft As Windows.Forms.Button
    Friend WithEvents btnPause As Windows.Forms.Button
    Friend WithEvents btnArbeitszeit As Windows.Forms.Button
    Friend WithEvents radAbwesend As Windows.Forms.RadioButton
    Friend WithEvents setArbeitszeitColor As DbSetting
    Friend WithEvents setPauseColor As DbSetting
    Friend WithEvents setBereitschaftColor As DbSetting
    Friend WithEvents setAbwesendColor As DbSetting
    Friend WithEvents setGeschlossenColor As DbSetting
    Friend WithEvents btnAbwesend As Windows.Forms.Button
    Friend WithEvents dbcLoadPlan As DbCommand
    Friend WithEvents dbpLoadPlanBenKurz As DbParameter
    Friend WithEvents dbpLoadPlanAnmZeit As DbParameter
    Friend WithEvents dbpMandantPlanBenKurz As DbParameter
    Friend WithEvents dbpMandantPlanAnmZeit As DbParameter
    Friend WithEvents dbcClearPlan As DbCommand
    Friend WithEvents dbpClearPlanBenKurz As DbParameter
    Friend WithEvents dbpClearPlanAnmZeit As DbParameter
    Friend WithEvents dbpClearPlanTyp As DbParameter
    Friend WithEvents dbpClearPlanBeginn As DbParameter
    Friend WithEvents dbpClearPlanEnde As DbParameter
    Friend WithEvents dbpClearPlanMitId As DbParameter
    Friend WithEvents dbpClearPlanRauId As DbParameter
    Friend WithEvents dbpClearPlanGerId As DbParameter
    Friend WithEvents dbpClearPlanPatId As DbParameter
    Friend WithEvents dbcInsertPlan As DbCommand
    Friend WithEvents dbpInsertPlanBenKurz As DbParameter
    Friend WithEvents dbpInsertPlanAnmZeit As DbParameter
    Friend WithEvents dbpInsertPlanTyp As DbParameter
    Friend WithEvents dbpInsertPlanWochentag As DbParameter
    Friend WithEvents dbpInsertPlanBeginn As DbParameter
    Friend WithEvents dbpInsertPlanEnde As DbParameter
    Friend WithEvents dbpInsertPlanMitId As DbParameter
    Friend WithEvents dbpInsertPlanRauId As DbParameter
    Friend WithEvents dbpInsertPlanGerId As DbParameter
    Friend WithEvents dbpInsertPlanPatId As DbParameter
#End Region 'Erzeugt vom Windows Form-Designer
End Class
