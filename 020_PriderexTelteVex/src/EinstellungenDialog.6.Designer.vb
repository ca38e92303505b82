Partial Class EinstellungenDialog
    Inherits Priderex.Control.DialogBase

    Friend WithEvents lblSmtpSSL As System.Windows.Forms.Label
    Friend WithEvents lblSmtpPort As System.Windows.Forms.Label
    Friend WithEvents numSmtpPort As Priderex.Control.IntegerUpDownBase
    Friend WithEvents setMailPort As TelteVex.Database.DbSetting
    Friend WithEvents setMailSSL As TelteVex.Database.DbSetting
    Friend WithEvents setMailBenutzer As TelteVex.Database.DbSetting
    Friend WithEvents setMailPasswort As TelteVex.Database.DbSetting
    Friend WithEvents btnImportReport As System.Windows.Forms.Button
    Friend WithEvents dbpReportBereich As Priderex.Common.DbParameter
    Friend WithEvents lblTerminheld As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkBackup As Priderex.Control.CheckBoxBase
    Friend WithEvents chkOnlineUpdate As Priderex.Control.CheckBoxBase
    Friend WithEvents setBackup As TelteVex.Database.DbSetting
    Friend WithEvents setOnlineUpdate As TelteVex.Database.DbSetting
    Friend WithEvents btnKartenleser As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtCtApi As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblKartenleser As System.Windows.Forms.Label
    Friend WithEvents ofdKartenleser As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cboPort As Priderex.Control.DbComboBox
    Friend WithEvents lblFarbeFeiertag As System.Windows.Forms.Label
    Friend WithEvents btnFarbeFeiertag As System.Windows.Forms.Button
    Friend WithEvents btnWebApiSync As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkShowAusgefallen As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkShowAbgesagt As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chk5in2 As Priderex.Control.CheckBoxBase
End Class
