' Sets up a dialog for a person's record. The constructor clears the m_Save baseline fields, runs
' the designer setup, and adapts the tabs and button bar to configuration. It then fills the
' lookup combos using the current login and registers the plan grid's status values. The plan grid
' reuses the colors already applied to the status buttons. Dispose releases the designer's
' components before the base cleanup.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config.Config
Imports Priderex.TelteVex.Database
Imports Janus.Windows.GridEX
Imports Serilog

Partial Public Class MitarbeiterDialog
    Inherits DialogBase

    ''' <summary>
    ''' Shared by every instance of the dialog; both start as Nothing.
    ''' </summary>
    Private Shared m_FillTerminMitarbeiterCommand As DbCommand = Nothing
    Private Shared m_RecalcAuftragCommand As DbCommand = Nothing

    Public Sub New()
        m_Deactivated = False
        m_Initialized = False
        m_SaveBeginn = Date.MinValue
        m_SaveKurzname = ""
        m_SaveTakt = 0
        m_Save5in2 = False
        m_SaveNachname = ""
        m_SaveVorname = ""
        m_SaveGeschlecht = ""
        m_SaveTitel = ""
        m_SaveNamenszusatz = ""
        m_SaveAnredeKurz = ""
        m_SaveLand = ""
        InitializeComponent()
        ' Marks the point after which designer setup has finished.
        m_Initialized = True
        If Config.Config.Express Then
            tabData.TabPages.Remove(tabUrlaub)
        End If
        ' With the shift-change setting on, the help button is removed and re-added so it ends up
        ' last in the bar; otherwise the shift-change button is dropped.
        If setSchichtwechsel.GetBoolean() Then
            barCommand.Buttons.Remove(btnHelp)
            barCommand.Buttons.Add(btnHelp)
        Else
            barCommand.Buttons.Remove(btnSchichtwechsel)
        End If
        numTakt.Value = setTakt.GetInteger()
        ' Baselines are read only after the controls hold their starting values.
        m_SaveTakt = numTakt.Value
        m_Save5in2 = chk5in2.Checked
        m_SaveBeginn = calBeginn.Value
        m_Beginn = setBeginn.GetDateTime()
        m_Ende = setEnde.GetDateTime()
        calGeburtsdatum.MaxDate = Today
        cboGeschlecht.NullValue = ""
        ' Each lookup command gets the user name and login time before its combo is filled, so
        ' these assignments must precede Fill.
        dbcGeschlecht.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGeschlecht.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboGeschlecht.Fill()
        cboTitel.NullValue = ""
        dbcTitel.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcTitel.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboTitel.Fill()
        cboNamenszusatz.NullValue = ""
        dbcNamenszusatz.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcNamenszusatz.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboNamenszusatz.Fill()
        cboAnredeKurz.NullValue = ""
        dbcAnredeKurz.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcAnredeKurz.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboAnredeKurz.Fill()
        ' The postal-code list is limited to plzMitarbeiter's country.
        txtLand.Text = plzMitarbeiter.Land
        cboPlz.NullValue = ""
        dbcPlz.GetParameter("@land").Value = plzMitarbeiter.Land
        cboPlz.Fill()
        ' The room combo treats 0 as empty, unlike the string combos.
        cboRaum.NullValue = 0
        dbcRaum.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcRaum.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboRaum.Fill()
        SetText()
        btnArbeitszeit.BackColor = setArbeitszeitColor.GetColor()
        btnPause.BackColor = setPauseColor.GetColor()
        btnBereitschaft.BackColor = setBereitschaftColor.GetColor()
        btnAbwesend.BackColor = setAbwesendColor.GetColor()
        ' Empty cells show ABWESEND and blocked cells GESCHLOSSEN; the other statuses take the
        ' button colors set just above.
        grdPlan.DefaultValue = MitarbeiterPlanStatus.ABWESEND
        grdPlan.BlockedValue = MitarbeiterPlanStatus.GESCHLOSSEN
        grdPlan.AddValue(MitarbeiterPlanStatus.GESCHLOSSEN, setGeschlossenColor.GetColor(), "Geschlossen")
        grdPlan.AddValue(MitarbeiterPlanStatus.ARBEITSZEIT, btnArbeitszeit.BackColor, radArbeitszeit.Text)
        grdPlan.AddValue(MitarbeiterPlanStatus.PAUSE, btnPause.BackColor, radPause.Text)
        grdPlan.AddValue(MitarbeiterPlanStatus.BEREITSCHAFT, btnBereitschaft.BackColor, radBereitschaft.Text)
        grdPlan.AddValue(MitarbeiterPlanStatus.ABWESEND, btnAbwesend.BackColor, radAbwesend.Text)
        ' Rows here can be edited but not added.
        grdBerufsgruppe.AllowAddNew = InheritableBoolean.False
        grdBerufsgruppe.AllowEdit = InheritableBoolean.True
        grdQualifikation.AllowAddNew = InheritableBoolean.False
        grdQualifikation.AllowEdit = InheritableBoolean.True
        Me.StartControl = txtKurzname
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
