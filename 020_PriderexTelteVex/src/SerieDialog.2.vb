' Constructor that captions the add button, its menu item and the TER_AUF_NUMMER grid column from
' Config.Auftrag.S1. It binds the current user name and login time into the status command and the
' three combo commands, then fills those combos. Dispose releases the designer components before
' the base form.
Option Strict On
Partial Public Class SerieDialog
    Inherits Priderex.Control.FormBase

    Private m_Auftrag As Integer = 0
	Private m_Berufsgruppe As Object = 0
	Private m_Geraetegruppe As Object = 0
    Private m_HasChanges As Boolean = True
    Private m_Offset As Integer = 0
    Private m_Post As Integer = 0
	Private m_Qualifikation As Object = 0
	Private m_Raumgruppe As Object = 0
	Private m_TextChanged As Boolean = False

	Public Sub New()
		InitializeComponent()

        btnAddAuftrag.Text = Priderex.TelteVex.Config.Config.Auftrag.S1 & " hinzufügen"
		menAddAuftrag.Text = btnAddAuftrag.Text
        ' Under Option Strict, grdPatient must be cast to GridEX before RootTable can be reached.
        CType(grdPatient, Global.Janus.Windows.GridEX.GridEX).RootTable.Columns.Item("TER_AUF_NUMMER").Caption = Priderex.TelteVex.Config.Config.Auftrag.S1


#Region "Kommandos"
        ' Both parameters are set before the command is handed to patSerie, so it receives them
        ' already bound.
        dbcStatus.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcStatus.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        patSerie.StatusCommand = dbcStatus

#End Region

#Region "Leistungen"
        grdLeistung.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
        grdLeistung.AutomaticSort = False
#End Region
#Region "Combos"
        ' NullValue and both query parameters are set before Fill, so the combo loads for the
        ' logged-in user. The same order repeats for cboRaum and cboGeraet.
        cboMitarbeiter.NullValue = 0
        dbcMitarbeiter.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcMitarbeiter.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        cboMitarbeiter.Fill()

        cboRaum.NullValue = 0
        dbcRaum.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcRaum.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        cboRaum.Fill()

        cboGeraet.NullValue = 0
        dbcGeraet.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcGeraet.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        cboGeraet.Fill()
#End Region
        ' A strikeout format style, kept in m_DeletedStyle.
        m_DeletedStyle = New Janus.Windows.GridEX.GridEXFormatStyle
        m_DeletedStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True

    End Sub

    'Control overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

	'Required by the Windows Form Designer

End Class
