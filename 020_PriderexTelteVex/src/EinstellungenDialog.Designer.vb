Partial Public Class EinstellungenDialog
    Inherits Priderex.Control.DialogBase

    Public Sub New()
        m_SMSSettings = New Priderex.TelteVex.Database.DbShortMessageSettings()
        m_Initialized = False
        m_SaveTakt = 0
        m_Save5in2 = False
        m_MailTemplate = ""
        m_MailStencil = ""
        m_SaveReportActive = True
        InitializeComponent()
        m_Initialized = True
        btnDelete.Visible = False
        btnGeoeffnet.BackColor = setGeoeffnetColor.GetColor()
        btnReserve.BackColor = setReserveColor.GetColor()
        btnGeschlossen.BackColor = setGeschlossenColor.GetColor()
        btnAbgesagt.BackColor = setAbgesagtColor.GetColor()
        btnAusgefallen.BackColor = setAusgefallenColor.GetColor()
        btnFrei.BackColor = setFreiColor.GetColor()
        btnReserviert.BackColor = setReserviertColor.GetColor()
        btnTerminiert.BackColor = setTerminiertColor.GetColor()
        btnWahrgenommen.BackColor = setWahrgenommenColor.GetColor()
        grdPlan.DefaultValue = 102
        grdPlan.AddValue(101, btnGeoeffnet.BackColor, radGeoeffnet.Text)
        grdPlan.AddValue(103, btnReserve.BackColor, radReserve.Text)
        grdPlan.AddValue(102, btnGeschlossen.BackColor, radGeschlossen.Text)
        lblAutoFillPatient.Text = "Setzen Sie diesen Schalter, um bei neuen Terminen für " & Priderex.TelteVex.Config.Config.Patient.P1 & " automatisch die Leistungen des vorhergehenden Termins vorzuschlagen sowie ggf. vorhandene offene " & Priderex.TelteVex.Config.Config.Auftrag.P1 & " zu verwenden."
        chkAutoFillAuftrag.Text = Priderex.TelteVex.Config.Config.Auftrag.S1 & " automatisch buchen"
        tabEinstellungen.SelectedTab = tabAllgemein
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents grdPlan As Priderex.Control.TimeStatusGrid
    Friend WithEvents grpSettings As Priderex.Control.GroupBoxBase
    Friend WithEvents dteEnde As Priderex.Control.CalendarComboBase
    Friend WithEvents dteBeginn As Priderex.Control.CalendarComboBase
    Friend WithEvents lblEnde As System.Windows.Forms.Label
    Friend WithEvents btnGeschlossen As System.Windows.Forms.Button
    Friend WithEvents btnReserve As System.Windows.Forms.Button
    Friend WithEvents btnGeoeffnet As System.Windows.Forms.Button
    Friend WithEvents tabZeit As TabPage
    Friend WithEvents radGeschlossen As RadioButton
    Friend WithEvents radGeoeffnet As RadioButton
    Friend WithEvents radReserve As RadioButton
    Friend WithEvents panZeitTop1 As Control.PanelBase
    Friend WithEvents panZeitLeft1 As Panel
    Friend WithEvents panZeitRight1 As Control.PanelBase
    Friend WithEvents panZeitTop2 As Panel
    Friend WithEvents panZeitTop3 As Panel
    Friend WithEvents lblBeginn2 As Label
    Friend WithEvents lblEnde2 As Label
    Friend WithEvents panZeitContainer As Panel
    Friend WithEvents panDataLeft As Panel
    Friend WithEvents panDataRight As Panel
    Friend WithEvents lblName As Label
    Friend WithEvents txtName As Control.TextBoxBase
    Friend WithEvents dbcLoad As Common.DbCommand
    Friend WithEvents dbcUpdate As Common.DbCommand
    Friend WithEvents dbpLoadId As Common.DbParameter
    Friend WithEvents dbpUpdateName As Common.DbParameter
    Friend WithEvents dbpUpdateId As Common.DbParameter
    Friend WithEvents dbpUpdateKurz As Common.DbParameter
    Friend WithEvents dbpUpdateText As Common.DbParameter
    Friend WithEvents lblKurz As Label
    Friend WithEvents lblText As Label
    Friend WithEvents txtText As Control.TextBoxBase
    Friend WithEvents dbcMandantPlan As Common.DbCommand
    Friend WithEvents dbpLoadPlanBenKurz As Common.DbParameter
    Friend WithEvents dbpLoadPlanAnmZeit As Common.DbParameter
    Friend WithEvents dbcClearPlan As Common.DbCommand
    Friend WithEvents dbpClearPlanBenKurz As Common.DbParameter
    Friend WithEvents dbpClearPlanAnmZeit As Common.DbParameter
    Friend WithEvents dbpClearPlanTyp As Common.DbParameter
    Friend WithEvents dbpClearPlanBeginn As Common.DbParameter
    Friend WithEvents dbpClearPlanEnde As Common.DbParameter
    Friend WithEvents dbpClearPlanMitId As Common.DbParameter
    Friend WithEvents dbpClearPlanRauId As Common.DbParameter
    Friend WithEvents dbpClearPlanGerId As Common.DbParameter
    Friend WithEvents dbpClearPlanPatId As Common.DbParameter
    Friend WithEvents dbcInsertPlan As Common.DbCommand
    Friend WithEvents dbpInsertPlanBenKurz As Common.DbParameter
    Friend WithEvents dbpInsertPlanAnmZeit As Common.DbParameter
    Friend WithEvents dbpInsertPlanTyp As Common.DbParameter
    Friend WithEvents dbpInsertPlanWochentag As Common.DbParameter
    Friend WithEvents dbpInsertPlanBeginn As Common.DbParameter
    Friend WithEvents dbpInsertPlanEnde As Common.DbParameter
    Friend WithEvents dbpInsertPlanMitId As Common.DbParameter
    Friend WithEvents dbpInsertPlanRauId As Common.DbParameter
    Friend WithEvents dbpInsertPlanGerId As Common.DbParameter
    Friend WithEvents dbpInsertPlanPatId As Common.DbParameter
    Friend WithEvents dbpInsertPlanWert As Common.DbParameter
    Friend WithEvents dbpInsertPlanStatus As Common.DbParameter
End Class
