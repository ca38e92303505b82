Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Priderex.TelteVex.Config
Imports Janus.Windows.EditControls

Partial Public Class EinstellungenDialog 
    Inherits DialogBase

    Friend WithEvents panMailRight As PanelBase
    Friend WithEvents txtSMTPServer As TextBoxBase
    Friend WithEvents btnDurchsuchen As System.Windows.Forms.Button
    Friend WithEvents ofdVorlage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents setMailFrom As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setMailCC As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setMailBCC As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setMailServer As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setMailTemplate As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setMailStencil As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setMailSubject As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents rtfTemplate As System.Windows.Forms.RichTextBox
    Friend WithEvents lblTemplateVorhanden As System.Windows.Forms.Label
    Friend WithEvents txtSubject As Priderex.Control.TextBoxBase
    Friend WithEvents txtFrom As Priderex.Control.TextBoxBase
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents lblTemplate As System.Windows.Forms.Label
    Friend WithEvents txtBcc As Priderex.Control.TextBoxBase
    Friend WithEvents txtCc As Priderex.Control.TextBoxBase
    Friend WithEvents lblBcc As System.Windows.Forms.Label
    Friend WithEvents lblCc As System.Windows.Forms.Label

    Friend WithEvents chkTerminText As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents setCellTerminText As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setCellTerminZahl As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setAutoFillAuftrag As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents chkAutoFillAuftrag As Priderex.Control.CheckBoxBase
    Friend WithEvents lblTerminliste As System.Windows.Forms.Label
    Friend WithEvents txtTerminliste As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnTerminliste As Janus.Windows.EditControls.UIButton
    Friend WithEvents setTerminliste As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents chkTerminZahl As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents tabSMS As System.Windows.Forms.TabPage
    Friend WithEvents PanelBase1 As Priderex.Control.PanelBase
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboSmsVorlauf As Priderex.Control.DbComboBox
    Friend WithEvents lblVorlauf As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSMSText As Priderex.Control.TextBoxBase
    Friend WithEvents txtSMSSender As Priderex.Control.TextBoxBase
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSMSGroupAppointment As Priderex.Control.CheckBoxBase
    Friend WithEvents chkSMSSingleAppointment As Priderex.Control.CheckBoxBase
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSMSSingle As System.Windows.Forms.Label
    Friend WithEvents txtSMSClientNumber As TextBoxBase
    Friend WithEvents txtSMSPassword As TextBoxBase
    Friend WithEvents txtSmsUser As TextBoxBase
    Friend WithEvents TextBoxBase2 As TextBoxBase
    Friend WithEvents TextBoxBase3 As TextBoxBase
    Friend WithEvents CheckBoxBase2 As CheckBoxBase
    Friend WithEvents TextBoxBase4 As TextBoxBase
    Friend WithEvents TextBoxBase5 As TextBoxBase
    Friend WithEvents btnFarbeUrlaub As Windows.Forms.Button
    Friend WithEvents lblFarbeUrlaub As Windows.Forms.Label
    Friend WithEvents setUrlaubColor As DbSetting
    Friend WithEvents setFeiertagColor As DbSetting
    Friend WithEvents btnFarbePatientenkalender As Windows.Forms.Button
    Friend WithEvents lblFarbePatientenkalender As Windows.Forms.Label
    Friend WithEvents chkSmtpSSL As CheckBoxBase
    Friend WithEvents txtSmtpPasswort As TextBoxBase
    Friend WithEvents lblSmtpPasswort As Windows.Forms.Label
    Friend WithEvents txtSmtpBenutzer As TextBoxBase
    Friend WithEvents lblSmtpBenutzer As Windows.Forms.Label
End Class
