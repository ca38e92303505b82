' Sets up the Auftrag dialog's controls when it is built and releases its designer components when
' it is disposed. The constructor takes caption texts from Config.Config, fills the Mandant,
' Tarif, Patient and Typ combo boxes, and configures both grids. It then registers one colour per
' TerminStatus in two places: the AppointmentStati collection and a style table keyed by the
' status name. Settings decide whether the card check box and the frequency fields are shown.
' Further fields hold per-instance state for the rest of the partial class.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Janus.Windows.GridEX

Partial Public Class AuftragDialog

    Inherits DialogBase

    ' Commands
    Private Shared m_FillTerminAuftragCommand As DbCommand = Nothing
    ''' <summary>
    ''' Shared, so a single command object serves every open AuftragDialog; it stays Nothing until
    ''' other code assigns it.
    ''' </summary>
    Private Shared m_RecalcAuftragCommand As DbCommand = Nothing
    Private Shared m_UpdateTerminAuftragCommand As DbCommand = Nothing

    Private m_AnzahlTermine As Integer = 0
    Private m_CheckHausbesuch As Boolean = False ' kann beim Laden zurück gesetzt werden. 
    Private m_Extern As Integer = 0
    ''' <summary>
    ''' Typed Object and defaulting to 0 rather than Nothing, which matches the combo boxes'
    ''' NullValue of 0.
    ''' </summary>
    Private m_Patient As Object = 0

    Private m_CanEdit As Boolean = True
    ''' <summary>
    ''' Starts as an empty DbDataSet for each dialog instance.
    ''' </summary>
    Private m_Deleted As DbDataSet = New DbDataSet

    Private m_Voranschlag As Decimal = 0
    Private m_Zuzahlung As Decimal = 0
    Private m_ZuzStatus As Integer = 0
    Private m_ZuzBetrag As Decimal = 0

    Private m_Blanko As Boolean = False
    Private m_BlankoGelb As Integer = 0
    Private m_BlankoRot As Integer = 0
    Private m_BlankoExtern As Integer = 0

    Private m_AppointmentStati As New AppointmentStatusCollection
    ''' <summary>
    ''' Maps a status name string to its GridEXFormatStyle; filled only in the constructor below.
    ''' </summary>
    Private m_AppointmentStyles As New Hashtable
    Private m_NewPatient As Boolean = False
    ''' <summary>
    ''' The m_Save* fields default to 0, False or 0-valued Objects until other code sets them.
    ''' </summary>
    Private m_SaveMandant As Object = 0
    Private m_SavePatient As Object = 0
    Private m_SaveAnzahl As Integer = 0
    Private m_SaveBisher As Integer = 0
    Private m_SaveHausbesuch As Boolean = False
    Private m_SaveTarif As Object = 0

    Public Sub New()

        'This call is required by the Win Form Designer.
        InitializeComponent()

        ' The patient label, validation name and empty/null texts all come from
        ' Config.Config.Patient, so the captions follow the configured wording.
        Me.lblPatient.Text = Config.Config.Patient.S1
        Me.cboPatient.EmptyText = Config.Config.Patient.EmptyText
        Me.cboPatient.NullText = Config.Config.Patient.NullText
        Me.cboPatient.ValidateName = Config.Config.Patient.S1

        Me.Text = Config.Config.Auftrag.S1
        ' The "&" marks the next character as the keyboard access key; the menu item and the
        ' button build the same caption.
        Me.menExpandLeistungsgruppe.Text = "&" & Config.Config.Leistungsgruppe.S1 & " auflösen"
        Me.menAddLeistungsgruppe.Text = "&" & Config.Config.Leistungsgruppe.S1 & " hinzufügen"
        Me.btnAddLeistungsgruppe.Text = "&" & Config.Config.Leistungsgruppe.S1 & " hinzufügen"

        'vor dem fill ausführen .... 
        Me.cboMandant.NullValue = 0
        ' Mandant is filled before the Tarif check further down, because XmlInterface.SyncAuftrag
        ' is passed Me.Mandant.
        Me.cboMandant.Fill()

        Me.cboTarif.NullValue = 0
        ' Each query gets the current user name and login time before Fill runs, so its parameters
        ' are set when the rows load.
        Me.dbcTarif.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcTarif.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.cboTarif.Fill()

        ' Tarif becomes mandatory only if the "default" XML interface is active and syncs orders
        ' for this Mandant, and either Express is off or Schnittstelle is on.
        If XmlInterface.Active("default") AndAlso XmlInterface.SyncAuftrag(Me.Mandant) Then
            If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                Me.cboTarif.Required = True
            End If
        End If

        ' When setKarte is on, the box is shown already checked and disabled, so the user cannot
        ' clear it.
        If setKarte.GetBoolean Then
            Me.chkKarte.Visible = True
            Me.chkKarte.Checked = True
            Me.chkKarte.Enabled = False
        End If

        Me.cboPatient.NullValue = 0
        Me.dbcPatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcPatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.cboPatient.Fill()

        Me.cboTyp.NullValue = 0
        Me.dbcTyp.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcTyp.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.cboTyp.Fill()

        ' Rows cannot be added directly in the grid, and automatic sorting is off, so rows keep
        ' the order the data source gives them.
        Me.grdLeistung.AllowAddNew = InheritableBoolean.False
        Me.grdLeistung.AllowEdit = InheritableBoolean.True
        Me.grdLeistung.AutomaticSort = False

        ' Strikeout font style.
        Me.m_DeletedStyle = New GridEXFormatStyle
        Me.m_DeletedStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True

        Me.grdTermin.AllowAddNew = InheritableBoolean.False
        ' Multiple selection lets one action apply to several appointment rows at once.
        Me.grdTermin.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.numWegezeit.Value = setWegezeit.GetInteger

        ' Both checks run only after the Typ and Tarif combos have been filled.
        Me.CheckHausbesuch()
        Me.CheckTypDringlichEntlass()


        Dim m As String
        Dim s As GridEXFormatStyle


        '
        'Angemeldet
        '
        m = TerminStatus.ANGEMELDET.ToString
        ' Fore and back colour are the same, so a status cell shows only a block of colour and
        ' hides its text. The style table is keyed by the enum name, and Hashtable.Add throws on a
        ' duplicate key, so each status may be added only once. This status, KOPIERT and
        ' GEBLOCKT use fixed colours; the others take theirs from settings.
        Me.AppointmentStati.Add(New AppointmentStatus(TerminStatus.ANGEMELDET, m, Color.Gainsboro))
        s = New GridEXFormatStyle
        s.ForeColor = Color.Gainsboro
        s.BackColor = Color.Gainsboro
        Me.m_AppointmentStyles.Add(m, s)

        '
        'Termin frei
        '

        m = TerminStatus.FREI.ToString()
        ' Read is called before GetColor so the colour comes from the stored setting; GetColor is
        ' then used three times for the same status.
        setTerminFrei.Read()
        Me.AppointmentStati.Add(New AppointmentStatus(TerminStatus.FREI, m, setTerminFrei.GetColor))
        s = New GridEXFormatStyle
        s.ForeColor = setTerminFrei.GetColor
        s.BackColor = setTerminFrei.GetColor
        Me.m_AppointmentStyles.Add(m, s)

        '
        'TerminReserviert
        '
        m = TerminStatus.RESERVIERT.ToString

        setTerminReserviert.Read()
        Me.AppointmentStati.Add(New AppointmentStatus(TerminStatus.RESERVIERT, m, setTerminReserviert.GetColor))

        s = New GridEXFormatStyle
        s.ForeColor = setTerminReserviert.GetColor
        s.BackColor = setTerminReserviert.GetColor
        Me.m_AppointmentStyles.Add(m, s)


        '
        'TerminTerminiert
        '
        m = TerminStatus.TERMINIERT.ToString
        setTerminTerminiert.Read()
        Me.AppointmentStati.Add(New AppointmentStatus(TerminStatus.TERMINIERT, m, setTerminTerminiert.GetColor))

        s = New GridEXFormatStyle
        s.ForeColor = setTerminTerminiert.GetColor
        s.BackColor = setTerminTerminiert.GetColor
        Me.m_AppointmentStyles.Add(m, s)

        '
        'TerminAbgesagt
        '
        m = TerminStatus.ABGESAGT.ToString


        setTerminAbgesagt.Read()

        Me.AppointmentStati.Add(New AppointmentStatus(TerminStatus.ABGESAGT, m, setTerminAbgesagt.GetColor))
        s = New GridEXFormatStyle
        s.ForeColor = setTerminAbgesagt.GetColor
        s.BackColor = setTerminAbgesagt.GetColor
        Me.m_AppointmentStyles.Add(m, s)


        '
        'TerminWahrgenommen
        '
        m = TerminStatus.WAHRGENOMMEN.ToString

        setTerminWahrgenommen.Read()

        Me.AppointmentStati.Add(New AppointmentStatus(TerminStatus.WAHRGENOMMEN, m, setTerminWahrgenommen.GetColor))
        s = New GridEXFormatStyle
        s.ForeColor = setTerminWahrgenommen.GetColor
        s.BackColor = setTerminWahrgenommen.GetColor
        Me.m_AppointmentStyles.Add(m, s)

        '
        'TerminAusgefallen
        '
        m = TerminStatus.AUSGEFALLEN.ToString
        setTerminAusgefallen.Read()
        Me.AppointmentStati.Add(New AppointmentStatus(TerminStatus.AUSGEFALLEN, m, setTerminAusgefallen.GetColor()))
        s = New GridEXFormatStyle
        s.ForeColor = setTerminAusgefallen.GetColor
        s.BackColor = setTerminAusgefallen.GetColor
        Me.m_AppointmentStyles.Add(m, s)

        '
        'Kopiert
        '
        m = TerminStatus.KOPIERT.ToString
        Me.AppointmentStati.Add(New AppointmentStatus(TerminStatus.KOPIERT, m, Color.DarkOrchid))
        s = New GridEXFormatStyle
        s.ForeColor = Color.DarkOrchid
        s.BackColor = Color.DarkOrchid
        Me.m_AppointmentStyles.Add(m, s)

        '
        'Geblockt
        '
        m = TerminStatus.GEBLOCKT.ToString
        Me.AppointmentStati.Add(New AppointmentStatus(TerminStatus.GEBLOCKT, m, Color.DarkGray))
        s = New GridEXFormatStyle
        s.ForeColor = Color.DarkGray
        s.BackColor = Color.DarkGray
        Me.m_AppointmentStyles.Add(m, s)

        ' All four frequency controls are switched on together, and only when setCheckFrequenz is
        ' set.
        If setCheckFrequenz.GetBoolean Then
            'frequenz
            Me.lblFrequenz.Visible = True
            Me.numFrequenzVon.Visible = True
            Me.lblFrequenz2.Visible = True
            Me.numFrequenzBis.Visible = True
        End If

        If TelteVex.Database.Database.InterfaceActive Then
            ' With an active interface, ALE_VORRANGIG becomes read-only in the service grid, while
            ' the grid's other columns stay editable.
            Me.grdLeistung.RootTable.Columns("ALE_VORRANGIG").EditType = EditType.NoEdit
        End If

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' The designer components are disposed only on an explicit Dispose call, not during
        ' finalization; the base class is called in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

End Class
