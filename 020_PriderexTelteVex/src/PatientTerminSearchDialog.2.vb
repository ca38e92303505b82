' Sets up and tears down this search dialog. The constructor first creates empty lookup
' dictionaries, the task list and the hit list, then runs designer initialization. It then labels
' the patient and Auftrag fields from configuration and fills the combo boxes. It subscribes to
' changes of the shared "PatientUnique" data set, which Dispose unsubscribes.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Partial Public Class PatientTerminSearchDialog
	Inherits DialogBase

#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		btnPatientSuche = New PatientLink()
		m_AleOffen = 0
		m_LeistungId = New Dictionary(Of String, Integer)()
		m_LeistungGuid = New Dictionary(Of Integer, Guid)()
		m_LeistungsgruppeId = New Dictionary(Of String, Integer)()
		m_LeistungsgruppeGuid = New Dictionary(Of Integer, Guid)()
		m_NewPatient = False
		m_SaveAuftrag = 0
		m_SavePatient = 0
		m_TaskList = New TaskList()
		TrefferCollection = New ArrayList()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		'Dialog-groesse benötigt Seiten-Component -> ist erst hier gesetzt
		MyBase.Size = MinimumSize

		lblPatient.Text = Config.Config.Patient.S1
		cboPatient.EmptyText = Config.Config.Patient.EmptyText
		cboPatient.NullText = Config.Config.Patient.NullText
		cboPatient.ValidateName = Config.Config.Patient.S1
		lblAuftrag.Text = Config.Config.Auftrag.S1
		cboAuftrag.EmptyText = Config.Config.Auftrag.EmptyText
		cboAuftrag.NullText = Config.Config.Auftrag.NullText
		cboAuftrag.ValidateName = Config.Config.Auftrag.S1

		' The handler is registered before the combo is bound; Dispose removes it again using the
		' same name and method.
		DataSetFactory.AddHandler("PatientUnique", AddressOf PatientDataSetChangedHandler)
		cboPatient.NullValue = 0
		cboPatient.DataSource = DataSetFactory.Get("PatientUnique", Me.Name)
		cboPatient.Fill()
		cboMitarbeiter.NullValue = 0
		' The employee query is parameterized with the current user name and login time before
		' Fill runs.
		dbcMitarbeiter.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcMitarbeiter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		cboMitarbeiter.Fill()
		StartControl = cboPatient
		calDatum.Value = Date.Now.Date
		numTage.Value = setDays.GetInteger      'tbSearchDays muss vor Me.PatientChanged sein

		'oeffnungstage ermitteln
		Dim maxWochenTag As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select MAX(PLA_WOCHENTAG) FROM ST_PLAN WHERE PLA_STATUS='GEOEFFNET'", True))
		' The weekend display follows the highest open weekday in ST_PLAN: 6 shows only Saturday,
		' 7 shows Saturday and Sunday, and any other value hides the weekend.
		Select Case maxWochenTag
			Case 6
				DayTimeSelector.ShowWeekend = DayTimeSelector.WeekendDisplay.ShowSaturday
			Case 7
				DayTimeSelector.ShowWeekend = DayTimeSelector.WeekendDisplay.ShowSaturdayAndSunday
			Case Else
				DayTimeSelector.ShowWeekend = DayTimeSelector.WeekendDisplay.DontShowWeekend
		End Select

	End Sub

	'Dialog overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The handler and components are released only on explicit disposal, while base disposal
		' runs in both cases.
		If disposing Then
			DataSetFactory.RemoveHandler("PatientUnique", AddressOf PatientDataSetChangedHandler)
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

#End Region

End Class
