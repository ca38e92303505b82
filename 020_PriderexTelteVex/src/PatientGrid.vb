' Shows the patient list as a GridBase grid over ST_PATIENT and passes every successful insert,
' change, deactivation or deletion on to MainWindow.RefreshPatientTask. Fill either reuses the
' DataSet cached in DataSetFactory or runs the dbcSelect query, then caches the result when the
' view is unfiltered. The constructor registers OnTimer with the factory, so OnTimer swaps in new
' cached data when it changes. The search text is kept in m_LocatorText and used by GetDialog to
' pre-fill the name fields of a new patient.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Janus.Windows.GridEX
Imports TelteVex

Public Class PatientGrid
	Inherits Control.GridBase

	Public Sub New()

		' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
		Text = Config.Config.Patient.S1 & " auswählen"
		' GridControl has to be assigned before LocatorSort, because the sort is set through it.
		GridControl = grdPatient
		GridControl.LocatorSort = "MandantName ASC, PAT_NAME ASC"

		TableName = "ST_PATIENT"
		TablePrefix = "PAT"
		StatusMember = "PAT_STATUS"

		EditRights = "P"
		' OnTimer is called whenever the factory reports a change to the ST_PATIENT data set.
		DataSetFactory.[AddHandler](TableName, New DataSetFactory.DataSetFactoryChangeHandler(AddressOf OnTimer))
		menDeactivate.Visible = True
	End Sub

	''' <summary>
	''' The base result is returned unchanged, and the patient task is refreshed only on OK.
	''' </summary>
	Public Overrides Function Change() As DialogResult
		Change = MyBase.Change

		If Change = DialogResult.OK Then MainWindow.RefreshPatientTask()
	End Function

	Public Overrides Function Deactivate(Optional ByVal activate As Boolean = False) As Boolean
		Deactivate = MyBase.Deactivate(activate)

		If Deactivate Then MainWindow.RefreshPatientTask()
	End Function

	Public Overrides Function Delete() As Boolean
		Delete = MyBase.Delete

		If Delete Then MainWindow.RefreshPatientTask()
	End Function

	Public Overrides Sub Fill()
		Dim Data As DataSet
		' With more than one active mandant and a visible group box, the grid is grouped by
		' mandant. Otherwise the mandant column, its IK column and the MAN_ID sort key are removed
		' from view.
		Dim CntMan As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(1) from ST_MANDANT where MAN_STATUS = 'A'", True))
		Dim MandantColumn As GridEXColumn = grdPatient.RootTable.Columns("MandantName")
		Dim GroupHide As Boolean
		Dim GroupCount As Integer

		If CntMan > 1 AndAlso grdPatient.GroupByBoxVisible Then
			GroupCount = DirectCast(grdPatient.RootTable.Groups, ICollection).Count
			' The group is added only when no group exists yet, so repeated Fill calls do not
			' stack groups.
			If GroupCount = 0 Then
				Dim MandantGroup As GridEXGroup

				MandantGroup = New GridEXGroup(MandantColumn)
				MandantColumn.Visible = True
				grdPatient.RootTable.Groups.Add(MandantGroup)
			End If
		Else
			Dim SortKey As GridEXSortKey = Nothing

			MandantColumn.Visible = False
			For Each VarSortKey As GridEXSortKey In grdPatient.RootTable.SortKeys
				If VarSortKey.Column.Key = "MAN_ID" Then
					SortKey = VarSortKey
					Exit For
				End If
			Next
			If SortKey IsNot Nothing Then
				grdPatient.RootTable.SortKeys.Remove(SortKey)
			End If
			grdPatient.RootTable.Columns("MAN_IK").Visible = False
		End If

		' Column Kategorie verstecken, wenn keine Kategorien vorhanden
		GroupHide = (CInt(DbCommand.ExecuteScalar("select count(KAT_ID) from ST_KATEGORIE where KAT_STATUS = 'A'", True)) > 0)
		grdPatient.RootTable.Columns("PAT_KAT_NAME").Visible = GroupHide

		' With a user name, the setting becomes per user, for example "ShowDeleted.abc". Without
		' one, the existing name is kept.
		If DbConnection.UserName > "" Then
			setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
		End If
		setShowDeleted.Read()

		Data = Nothing
		dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		' When the grid is opened by a caller to pick a patient, deleted rows are never shown.
		If Me.Caller Is Nothing Then
			dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
		Else
			dbcSelect.GetParameter("@deleted").ValueObject = False
		End If
		dbcSelect.GetParameter("@mandanten").ValueObject = grdPatient.GroupByBoxVisible

		' The cache is used only without a group and with deleted rows hidden. A grid with Gruppe
		' 5, for example, always queries the database and stores nothing.
		If DataConvert.ReadInteger(Me.Gruppe) = 0 AndAlso Not setShowDeleted.GetBoolean Then
			Data = DataSetFactory.Get(TableName, Name)
		End If
		If Data Is Nothing Then
			Data = New DataSet
			dbcSelect.GetParameter("@gru_id").ValueObject = Me.Gruppe
			dbcSelect.Fill(Data)
			' On query errors the DataSource stays as it was.
			If dbcSelect.HasErrors Then Exit Sub
		End If
		If DataConvert.ReadInteger(Me.Gruppe) = 0 AndAlso Not setShowDeleted.GetBoolean Then
			DataSetFactory.Set(TableName, Name, Data)
		End If
		grdPatient.DataSource = Data
	End Sub


	Public Overrides Function GetDialog() As Control.DialogBase
		Dim dialog As PatientDialog = New PatientDialog()
		Dim nachname As String = String.Empty, vorname As String = String.Empty

		dialog.GroupByBoxVisible = grdPatient.GroupByBoxVisible
		Try
			' The text "müller, hans" splits at the comma into "Müller" and "Hans". Text without a
			' comma fills only the last name. An empty last name makes the index (0) throw, which
			' the empty Catch swallows, so the dialog is returned with whatever was set.
			If m_LocatorText > "" Then
				Dim pos As Integer = m_LocatorText.IndexOf(","c)

				If pos > 0 Then
					nachname = Trim(m_LocatorText.Substring(0, pos))
					vorname = Trim(m_LocatorText.Substring(pos + 1))
				Else
					nachname = Trim(Me.LocatorText)
				End If

				nachname = nachname.ToLower
				nachname = nachname.ToUpper()(0) & nachname.Substring(1)
				dialog.txtNachname.Text = nachname
				If vorname > "" Then
					vorname = vorname.ToLower
					vorname = vorname.ToUpper()(0) & vorname.Substring(1)
					dialog.txtVorname.Text = vorname
				End If
			End If
		Catch ex As Exception
		End Try

		Return dialog
	End Function

	''' <summary>
	''' A result other than Nothing means a row was inserted.
	''' </summary>
	Public Overrides Function Insert() As Object
		Dim result As Object

		result = MyBase.Insert()
		If result IsNot Nothing Then MainWindow.RefreshPatientTask()

		Return result
	End Function

	Protected Overrides Function LoadLayout() As String
		Return DbLayout.LoadLayout(Name)
	End Function

	Public Overrides Sub OnPrintReport()
		Dim report As ReportGrid = New ReportGrid()

		report.ReportBereich = "Patienten"
		report.Caller = Me
		If report.ShowDialog() = DialogResult.OK Then
			Print(report.ReportName)
		End If
		report.Dispose()
	End Sub

	Public Overrides Sub Print(Optional ByVal reportName As String = "")
		If reportName = "" Then
			' Without a name, the report file is the lower-cased Patient.P1 text plus ".rpx".
			reportName = Config.Config.Patient.P1.ToLower & ".rpx"
		End If

		Dim viewer As ReportViewer = New ReportViewer()

		With viewer
			.Text = .Text & " - " & Config.Config.Patient.P1
			.ReportName = reportName
			.Parameters.Add("@BEN_KURZ", DbConnection.UserName)
			.Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)
			.Show()
		End With
	End Sub

	Public Overrides Sub Refresh()
		' The flag is cleared first, so the check in OnTimer does not trigger a second refresh.
		DbPatient.ShouldGridRefresh = False
		MyBase.Refresh()
	End Sub

	Protected Overrides Sub SaveLayout(ByVal xml As String)
		DbLayout.SaveLayout(Name, xml)
	End Sub

	Private m_Gruppe As Object = System.DBNull.Value
	''' <summary>
	''' DBNull means no group. Setting a group loads its GRU_NAME and appends it to the caption.
	''' </summary>
	Public Property Gruppe() As Object
		Get
			Return m_Gruppe
		End Get
		Set(ByVal Value As Object)
			m_Gruppe = Value
			If Caller IsNot Nothing Then
				Text = "Patienten auswählen"
			Else
				Text = "Patienten"
			End If
			If m_Gruppe IsNot System.DBNull.Value Then
				dtsGruppe.Clear()
				dbcGruppe.GetParameter("@id").ValueObject = m_Gruppe
				dbcGruppe.Fill(dtsGruppe.DataSet)
				Text = Text & ": " & dtsGruppe.GetString("GRU_NAME")
			End If
		End Set
	End Property

	Public WriteOnly Property SearchText() As String
		Set(ByVal Value As String)
			' Placeholder texts that start with "Bitte wählen " and are longer than 13 characters
			' are ignored. A value of exactly those 13 characters is still taken.
			If Value.Length > 13 AndAlso Value.Substring(0, 13) = "Bitte wählen " Then Exit Property
			LocatorText = Value
			txtSearch.Text = Value
			m_LocatorText = Value
		End Set
	End Property

	Public Event ItemStatusChanged(ByVal status As String)

	''' <summary>
	''' When deleted rows are shown, the data is not cached, so the base timer runs, and only if the
	''' patient timer setting is on. Otherwise the factory's changed data set replaces the data
	''' source. Errors are ignored, and ShouldGridRefresh is checked in both cases.
	''' </summary>
	Public Overrides Sub OnTimer()
		Dim VarData As DataSet

		Try
			If setShowDeleted.GetBoolean Then
				If Not setPatientTimer.GetBoolean Then Exit Sub
				MyBase.OnTimer()
			ElseIf DataSetFactory.HasChanges(TableName, Name) Then
				VarData = DataSetFactory.Get(TableName, Name)
				grdPatient.DataSource = VarData
			End If
		Catch
		End Try
		If DbPatient.ShouldGridRefresh Then Me.Refresh()
	End Sub

	Public Shadows Sub LocatorTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
		' This keeps m_LocatorText in step with the search box for GetDialog.
		m_LocatorText = txtSearch.Text
	End Sub

	Protected Overrides Sub OnGridFormattingRow(ByVal e As RowLoadEventArgs)
		MyBase.OnGridFormattingRow(e)

		If e.Row.DataRow IsNot Nothing Then
			' Rows with a category ID above zero get that category's icon in the name cell, if one
			' exists.
			Dim categoryId As Integer = DataConvert.ReadInteger(e.Row.Cells("PAT_KAT_ID").Value)

			If categoryId > 0 Then
				Dim image As Image = MainWindow.GetCategoryIcons().GetIcon(categoryId)

				If image IsNot Nothing Then
					e.Row.Cells("PAT_KAT_NAME").Image = image
				End If
			End If
		End If
	End Sub

	Protected Overrides Sub OnGridSelectionChanged(ByVal e As EventArgs)
		Dim value As String

		MyBase.OnGridSelectionChanged(e)
		' The current row's PAT_STATUS value is raised as text through ItemStatusChanged.
		value = DataConvert.ReadString(GridControl.GetValue(StatusMember))
		RaiseEvent ItemStatusChanged(value)
	End Sub

	Private m_LocatorText As String = ""
End Class
