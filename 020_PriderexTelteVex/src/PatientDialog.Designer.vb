Partial Class PatientDialog
  Inherits Priderex.Control.DialogBase

  Friend WithEvents txtVersichertenstatus As Priderex.Control.TextBoxBase
  Friend WithEvents txtKasseName As Priderex.Control.TextBoxBase
  Friend WithEvents txtKasseIK As Priderex.Control.TextBoxBase
  Friend WithEvents txtVersichertennummer As Priderex.Control.TextBoxBase
  Friend WithEvents lblVersichertenstatus As System.Windows.Forms.Label
  Friend WithEvents lblKasseName As System.Windows.Forms.Label
  Friend WithEvents lblKasseIK As System.Windows.Forms.Label
  Friend WithEvents lblVersichertennummer As System.Windows.Forms.Label
  Friend WithEvents dbpInsertVNummer As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertVStatus As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertKasIK As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertKasName As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateVNummer As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateVStatus As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateKasIK As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateKasName As Priderex.Common.DbParameter
  Friend WithEvents dtsWarteliste As Priderex.Common.DbDataSet
  Friend WithEvents dbcWarteliste As Priderex.Common.DbCommand
  Friend WithEvents dbpWartelisteBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpWartelisteAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpWartelistePatId As Priderex.Common.DbParameter
  Friend WithEvents setPatientValnotia As Priderex.TelteVex.Database.DbSetting
  Friend WithEvents tabMandanten As System.Windows.Forms.TabPage
  Friend WithEvents grdMandant As Priderex.Control.GridExBase
  Friend WithEvents dbcFillPatientMandant As Priderex.Common.DbCommand
  Friend WithEvents dbpFillPatientMandantPatId As Priderex.Common.DbParameter
  Friend WithEvents lblKategorie As System.Windows.Forms.Label
  Friend WithEvents dbpUpdateKategorie As Priderex.Common.DbParameter
  Friend WithEvents dbcTermineZukunft As Priderex.Common.DbCommand
  Friend WithEvents dbpTermineZukunftPatId As Priderex.Common.DbParameter

  Private m_AppointmentStati As Priderex.Control.AppointmentStatusCollection = New Priderex.Control.AppointmentStatusCollection
  Private m_AppointmentStyles As Hashtable = New Hashtable
  Private m_PatientMandanten As Dictionary(Of Integer, Boolean) = New Dictionary(Of Integer, Boolean)
  Private m_SaveKategorie As Integer = 0
  Private m_SaveKey As String = ""
  Private m_SaveMandant As Object = 0
  Private m_SaveNachname As String = ""
  Private m_SaveVorname As String = ""
  Private m_SaveGeburtsdatum As Date = Date.MinValue
  Private m_SaveGeschlecht As String = ""
  Private m_SaveTitel As String = ""
  Private m_SaveNamenszusatz As String = ""
  Private m_SaveAnredeKurz As String = ""
  Private m_SaveLand As String = ""

#Region "Windows Form Designer generated code"

  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content), _
  System.ComponentModel.Editor(GetType(System.ComponentModel.Design.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Public ReadOnly Property AppointmentStati() As Priderex.Control.AppointmentStatusCollection
    Get
      Return m_AppointmentStati
    End Get
  End Property

  Public Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
    If Config.Config.IsReadOnly Then IsReadOnly = True
    Text = Config.Config.Patient.S1
    cboKategorie.ValidateName = Config.Config.Kategorie.S1

    barCommand.Buttons.Remove(btnDelete)
    barCommand.Buttons.Remove(btnHelp)
    barCommand.Buttons.Add(btnDelete)
    barCommand.Buttons.Add(btnHelp)
    If setPatientValnotia.GetBoolean Then
      btnErweitert.Text = "G&eburtstagsbuchung"
    Else
      barCommand.Buttons.Remove(btnErweitert)
    End If

    ' Kategorie
    cboKategorie.NullValue = 0
    dbcKategorie.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
    dbcKategorie.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime

    ' Tarif
    cboTarif.NullValue = 0
    dbcTarif.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
    dbcTarif.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime

    ' Mandant
    cboMandant.NullValue = 0
    cboMandant.Fill()

    ' Geburtsdatum
    calGeburtsdatum.MaxDate = Today

    ' Geschlecht
    cboGeschlecht.NullValue = ""
    dbcGeschlecht.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
    dbcGeschlecht.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
    cboGeschlecht.Fill()

    ' Titel
    cboTitel.NullValue = ""
    dbcTitel.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
    dbcTitel.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
    cboTitel.Fill()

    ' Namenszusatz
    cboNamenszusatz.NullValue = ""
    dbcNamenszusatz.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
    dbcNamenszusatz.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
    cboNamenszusatz.Fill()

    ' Anrede
    cboAnredeKurz.NullValue = ""
    dbcAnredeKurz.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
    dbcAnredeKurz.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
    cboAnredeKurz.Fill()

    ' Postleitzahl
    txtLand.Text = plzPatient.Land
    cboPlz.NullValue = ""
    dbcPlz.GetParameter("@land").Value = plzPatient.Land
    cboPlz.Fill()

    SetText()

    ' Grid Termin

    m_DeletedStyle = New Janus.Windows.GridEX.GridEXFormatStyle
    m_DeletedStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
    grdTermin.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
    grdTermin.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection

    grdWarteliste.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True

    Dim Key As String
    Dim Style As Janus.Windows.GridEX.GridEXFormatStyle
    ' Angemeldet
    Key = Database.TerminStatus.ANGEMELDET.ToString
    m_AppointmentStati.Add(New Priderex.Control.AppointmentStatus( _
      Database.TerminStatus.ANGEMELDET, _
      Key, _
      Color.Gainsboro))
    Style = New Janus.Windows.GridEX.GridEXFormatStyle
    Style.ForeColor = Color.Gainsboro
    Style.BackColor = Color.Gainsboro
    m_AppointmentStyles.Add(Key, Style)
    ' Termin Frei
    Key = Database.TerminStatus.FREI.ToString
    setTerminFrei.Read()
    m_AppointmentStati.Add(New Priderex.Control.AppointmentStatus( _
      Database.TerminStatus.FREI, _
      Key, _
      setTerminFrei.GetColor))
    Style = New Janus.Windows.GridEX.GridEXFormatStyle
    Style.ForeColor = setTerminFrei.GetColor
    Style.BackColor = setTerminFrei.GetColor
    m_AppointmentStyles.Add(Key, Style)
    ' Termin Reserviert
    Key = Database.TerminStatus.RESERVIERT.ToString
    setTerminReserviert.Read()
    m_AppointmentStati.Add(New Priderex.Control.AppointmentStatus( _
      Database.TerminStatus.RESERVIERT, _
      Key, _
      setTerminReserviert.GetColor))
    Style = New Janus.Windows.GridEX.GridEXFormatStyle
    Style.ForeColor = setTerminReserviert.GetColor
    Style.BackColor = setTerminReserviert.GetColor
    m_AppointmentStyles.Add(Key, Style)
    ' Termin Terminiert
    Key = Database.TerminStatus.TERMINIERT.ToString
    setTerminTerminiert.Read()
    m_AppointmentStati.Add(New Priderex.Control.AppointmentStatus( _
      Database.TerminStatus.TERMINIERT, _
      Key, _
      setTerminTerminiert.GetColor))
    Style = New Janus.Windows.GridEX.GridEXFormatStyle
    Style.ForeColor = setTerminTerminiert.GetColor
    Style.BackColor = setTerminTerminiert.GetColor
    m_AppointmentStyles.Add(Key, Style)
    ' Termin Abgesagt
    Key = Database.TerminStatus.ABGESAGT.ToString
    setTerminAbgesagt.Read()
    m_AppointmentStati.Add(New Priderex.Control.AppointmentStatus( _
      Database.TerminStatus.ABGESAGT, _
      Key, _
      setTerminAbgesagt.GetColor))
    Style = New Janus.Windows.GridEX.GridEXFormatStyle
    Style.ForeColor = setTerminAbgesagt.GetColor
    Style.BackColor = setTerminAbgesagt.GetColor
    m_AppointmentStyles.Add(Key, Style)
    ' Termin Wahrgenommen
    Key = Database.TerminStatus.WAHRGENOMMEN.ToString
    setTerminWahrgenommen.Read()
    m_AppointmentStati.Add(New Priderex.Control.AppointmentStatus( _
      Database.TerminStatus.WAHRGENOMMEN, _
      Key, _
      setTerminWahrgenommen.GetColor))
    Style = New Janus.Windows.GridEX.GridEXFormatStyle
    Style.ForeColor = setTerminWahrgenommen.GetColor
    Style.BackColor = setTerminWahrgenommen.GetColor
    m_AppointmentStyles.Add(Key, Style)
    ' Termin Ausgefallen
    Key = Database.TerminStatus.AUSGEFALLEN.ToString
    setTerminAusgefallen.Read()
    m_AppointmentStati.Add(New Priderex.Control.AppointmentStatus( _
      Database.TerminStatus.AUSGEFALLEN, _
      Key, _
      setTerminAusgefallen.GetColor))
    Style = New Janus.Windows.GridEX.GridEXFormatStyle
    Style.ForeColor = setTerminAusgefallen.GetColor
    Style.BackColor = setTerminAusgefallen.GetColor
    m_AppointmentStyles.Add(Key, Style)
    ' Kopiert
    Key = Database.TerminStatus.KOPIERT.ToString
    m_AppointmentStati.Add(New Priderex.Control.AppointmentStatus( _
      Database.TerminStatus.KOPIERT, _
      Key, _
      Color.DarkOrchid))
    Style = New Janus.Windows.GridEX.GridEXFormatStyle
    Style.ForeColor = Color.DarkOrchid
    Style.BackColor = Color.DarkOrchid
    m_AppointmentStyles.Add(Key, Style)
    ' Geblockt
    Key = Database.TerminStatus.GEBLOCKT.ToString
    m_AppointmentStati.Add(New Priderex.Control.AppointmentStatus( _
      Database.TerminStatus.GEBLOCKT, _
      Key, _
      Color.DarkGray))
    Style = New Janus.Windows.GridEX.GridEXFormatStyle
    Style.ForeColor = Color.DarkGray
    Style.BackColor = Color.DarkGray
    m_AppointmentStyles.Add(Key, Style)

    ' SMS-Optionen ausblenden falls SMS deaktiviert
    If New Database.DbShortMessageSettings().Aktiv = False Then
      lblSms.Visible = False
      chkSmsEinzel.Visible = False
      chkSmsGruppe.Visible = False
      lblTarif.Top -= 30
      lblText.Top -= 30
      cboTarif.Top -= 30
      txtText.Top -= 30
    End If
  End Sub

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  Friend WithEvents tabAllgemein As System.Windows.Forms.TabPage
  Friend WithEvents tabData As Priderex.Control.TabControlBase
  Friend WithEvents panData As Priderex.Control.PanelBase
  Friend WithEvents panAllgemein As Priderex.Control.PanelBase
  Friend WithEvents panMandant As Priderex.Control.PanelBase
  Friend WithEvents panAllgemeinLeft As System.Windows.Forms.Panel
  Friend WithEvents panAllgemeinRight As Priderex.Control.PanelBase
  Friend WithEvents txtNummer As Priderex.Control.TextBoxBase
  Friend WithEvents dbcLoad As Priderex.Common.DbCommand
  Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
  Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
  Friend WithEvents dbcDelete As Priderex.Common.DbCommand
  Friend WithEvents dbpDeleteBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpDeleteAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpDeleteTablename As Priderex.Common.DbParameter
  Friend WithEvents dbpDeletePrefix As Priderex.Common.DbParameter
  Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
  Friend WithEvents dbcAnonymize As Priderex.Common.DbCommand

#End Region

  End Class
