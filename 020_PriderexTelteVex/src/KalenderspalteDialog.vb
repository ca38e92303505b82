' Dialog for setting up a column that is bound to one employee, room or device, a weekday (or the
' working week) and, optionally, a default service whose text says it is applied when a patient is
' dragged into the column. The constructor builds the weekday list in memory and fills the four
' lookup combos from queries scoped to the current user and login time. The ValueChanged handlers
' keep the three resource combos mutually exclusive. Validate checks the chosen service against
' the chosen resource with COUNT queries. The OK handler runs Validate, stores the chosen
' resource's ID in IndexValue and closes the dialog with OK.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Database

Public Class KalenderspalteDialog
    Inherits FormBase

#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()

		' Fill Weekdays
		Dim weekdaySet As DataSet = New DataSet()
		Dim weekdayTable As DataTable = New DataTable("WOCHENTAG")
		weekdayTable.Columns.Add(New DataColumn("ID", GetType(Integer)))
		weekdayTable.Columns.Add(New DataColumn("NAME", GetType(String)))

		Dim row As DataRow
		' Runs from 0 to 7 inclusive, so the table gets eight rows, each with its Wochentag enum
		' text as the display name.
		For index As Integer = 0 To 7
			row = weekdayTable.NewRow()

			row("ID") = index
			' DataRow lookup by column name ignores case here, so "Name" writes into the NAME
			' column.
			row("Name") = CType(index, Priderex.Common.Wochentag).ToString()

			weekdayTable.Rows.Add(row)
		Next
		weekdaySet.Tables.Add(weekdayTable)
		dtsWochentag.DataSet = weekdaySet

		' Fill Combobox
		Me.cboWochentag.DataSource = Me.dtsWochentag.DataSet
		Me.cboWochentag.SelectFirst()


		' Each lookup combo gets its user and login-time parameters before Fill, because Fill runs
		' the query with those values.
		Me.cboMitarbeiter.NullValue = 0
		Me.dbcMitarbeiter.GetParameter("@ben_kurz").Value = DbConnection.UserName
		Me.dbcMitarbeiter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		Me.cboMitarbeiter.Fill()

		Me.cboRaum.NullValue = 0
		Me.dbcRaum.GetParameter("@ben_kurz").Value = DbConnection.UserName
		Me.dbcRaum.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		Me.cboRaum.Fill()

		Me.cboGeraet.NullValue = 0
		Me.dbcGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
		Me.dbcGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		Me.cboGeraet.Fill()

		Me.cboLeistung.NullValue = 0
		Me.dbcLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
		Me.dbcLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		Me.cboLeistung.Fill()

		lblLeistung3.Text = String.Format("{0} {1} in diese Spalte gezogen wird.", Config.Config.Patient.U1, Config.Config.Patient.S1)

		' With the standard-service setting off, all service controls are hidden, so Leistung
		' stays at its empty value and Validate skips every service check.
		If Not setStandardleistung.GetBoolean() Then
			Me.lblLeistung.Visible = False
			Me.lblLeistung2.Visible = False
			Me.lblLeistung3.Visible = False
			Me.cboLeistung.Visible = False
		End If

		StartControl = cboMitarbeiter
	End Sub

#End Region

#Region "Properties"

	Public Property Geraet() As Object
		Get
			Return Me.cboGeraet.Value
		End Get
		Set(ByVal Value As Object)
			' A DBNull argument is turned into the combo's NullValue instead of being assigned
			' directly.
			If Value IsNot DBNull.Value Then
				Me.cboGeraet.Value = Value
			Else
				Me.cboGeraet.Value = Me.cboGeraet.NullValue
			End If
		End Set
	End Property

	''' <summary>
	''' Uses the first non-empty combo in the order employee, room, device, and returns Nothing when
	''' all three are empty.
	''' </summary>
	Public ReadOnly Property Kurzname() As String
		Get
			If Me.cboMitarbeiter.Value IsNot DBNull.Value Then
				Return DataConvert.ReadString(Me.cboMitarbeiter.GetValue("MIT_KURZ"))
			ElseIf Me.cboRaum.Value IsNot DBNull.Value Then
				Return DataConvert.ReadString(Me.cboRaum.GetValue("RAU_KURZ"))
			ElseIf Me.cboGeraet.Value IsNot DBNull.Value Then
				Return DataConvert.ReadString(Me.cboGeraet.GetValue("GER_KURZ"))
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Same priority as Kurzname, but reads the long-name columns.
	''' </summary>
	Public ReadOnly Property Langname() As String
		Get
			If Me.cboMitarbeiter.Value IsNot DBNull.Value Then
				Return DataConvert.ReadString(Me.cboMitarbeiter.GetValue("MIT_NAME"))
			ElseIf Me.cboRaum.Value IsNot DBNull.Value Then
				Return DataConvert.ReadString(Me.cboRaum.GetValue("RAU_NAME"))
			ElseIf Me.cboGeraet.Value IsNot DBNull.Value Then
				Return DataConvert.ReadString(Me.cboGeraet.GetValue("GER_NAME"))
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public Property Leistung() As Object
		Get
			Return Me.cboLeistung.Value
		End Get
		Set(ByVal Value As Object)
			If Value IsNot DBNull.Value Then
				Me.cboLeistung.Value = Value
			Else
				Me.cboLeistung.Value = Me.cboLeistung.NullValue
			End If
		End Set
	End Property

	''' <summary>
	''' Reads the LEI_KURZ column of the row currently selected in the service combo.
	''' </summary>
	Public ReadOnly Property LeistungName() As String
		Get
			Return DataConvert.ReadString(Me.cboLeistung.GetValue("LEI_KURZ"))
		End Get
	End Property

	Public Property Mitarbeiter() As Object
		Get
			Return Me.cboMitarbeiter.Value
		End Get
		Set(ByVal Value As Object)
			If Value IsNot DBNull.Value Then
				Me.cboMitarbeiter.Value = Value
			Else
				Me.cboMitarbeiter.Value = Me.cboMitarbeiter.NullValue
			End If
		End Set
	End Property

	Public Property Raum() As Object
		Get
			Return Me.cboRaum.Value
		End Get
		Set(ByVal Value As Object)
			If Value IsNot DBNull.Value Then
				Me.cboRaum.Value = Value
			Else
				Me.cboRaum.Value = Me.cboRaum.NullValue
			End If
		End Set
	End Property

	''' <summary>
	''' Backing field for Wochentag, also updated by WochentagChangedHandler. A negative value means
	''' the whole working week.
	''' </summary>
	Private m_Wochentag As Integer
	Public Property Wochentag() As Integer
		Get
			Return m_Wochentag
		End Get
		Set(ByVal Value As Integer)
			m_Wochentag = Value

			' Example: setting 3 selects row ID 3 and makes the combo required, while setting -1
			' disables it, drops the requirement and shows "Arbeitswoche" as its text.
			If m_Wochentag >= 0 Then
				Me.cboWochentag.Value = Value
				Me.cboWochentag.Enabled = True
				Me.cboWochentag.Required = True
			Else
				Me.cboWochentag.Required = False
				' Kein Wochentag => Arbeitswoche
				Me.cboWochentag.Enabled = False
				Me.cboWochentag.Text = "Arbeitswoche"
			End If
		End Set
	End Property

	''' <summary>
	''' Returns the combo's display text, so a negative Wochentag yields "Arbeitswoche".
	''' </summary>
	Public ReadOnly Property WochentagText() As String
		Get
			Return Me.cboWochentag.Text
		End Get
	End Property

#End Region

	Public Overrides Sub Activate()
		' The lblRaum.Visible check makes the Express hiding run only on the first activation.
		' Room and device are also made optional so base validation does not demand them.
		If Config.Config.Express AndAlso lblRaum.Visible Then
			lblRaum.Visible = False
			cboRaum.Required = False
			cboRaum.Visible = False

			lblGeraet.Visible = False
			cboGeraet.Required = False
			cboGeraet.Visible = False
		End If
	End Sub

#Region "Layout"

	''' <summary>
	''' Layout is stored and loaded under the form's Name.
	''' </summary>
	Protected Overrides Function LoadLayout() As String
		Return DbLayout.LoadLayout(Me.Name)
	End Function

	Protected Overrides Sub SaveLayout(ByVal xml As String)
		DbLayout.SaveLayout(Me.Name, xml)
	End Sub

#End Region

	''' <summary>
	''' Base validation runs first. Every further check runs only when a service is chosen, and the
	''' first failure shows a message and returns False.
	''' </summary>
	Public Overrides Function Validate(Optional showMessage As Boolean = True) As Boolean
		If MyBase.Validate(showMessage) Then
			If Me.cboLeistung.Value IsNot DBNull.Value Then
				Dim command As DbCommand = New DbCommand()

				If Me.cboMitarbeiter.Value IsNot DBNull.Value Then
					' Counts links between the employee's job groups and the service's job group.
					' A result of 0 means the employee does not belong to the group the service
					' needs.
					command.CommandText = "SELECT COUNT(*) FROM ST_MITARBEITER INNER JOIN ST_MITARBEITER_BERUFSGRUPPE ON MIT_ID = MBE_MIT_ID" _
					 + " INNER JOIN ST_LEISTUNG ON MBE_BER_ID = LEI_BER_ID WHERE MIT_ID = " _
					 + DataConvert.Write(CInt(Me.cboMitarbeiter.Value)) + " AND LEI_ID = " _
					 + DataConvert.Write(CInt(Me.cboLeistung.Value))

					If DataConvert.ReadInteger(command.ExecuteScalar()) = 0 Then
						MessageBox.Show("Für die Leistung ist ein geeigneter Mitarbeiter erforderlich.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
						Return False
					End If

					' The qualification check runs only when the service has a positive
					' LEI_QUA_ID. It reuses the same command object with new SQL.
					If DataConvert.ReadInteger(Me.cboLeistung.GetValue("LEI_QUA_ID")) > 0 Then
						command.CommandText = "SELECT COUNT(*) FROM ST_MITARBEITER INNER JOIN ST_MITARBEITER_QUALIFIKATION ON MIT_ID = MQU_MIT_ID" _
						 + " INNER JOIN ST_LEISTUNG ON MQU_QUA_ID = LEI_QUA_ID WHERE MIT_ID = " _
						 + DataConvert.Write(CInt(Me.cboMitarbeiter.Value)) + " AND LEI_ID = " _
						 + DataConvert.Write(CInt(Me.cboLeistung.Value))

						If DataConvert.ReadInteger(command.ExecuteScalar()) = 0 Then
							MessageBox.Show("Für die Leistung ist ein geeigneter Mitarbeiter erforderlich.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
							Return False
						End If
					End If
				End If

				If Me.cboRaum.Value IsNot DBNull.Value Then
					' Same pattern for rooms, joined through the room-group table.
					command.CommandText = "SELECT COUNT(*) FROM ST_RAUM INNER JOIN ST_RAUM_RAUMGRUPPE ON RAU_ID = RRG_RAU_ID" _
					+ " INNER JOIN ST_LEISTUNG ON RRG_RGR_ID = LEI_RGR_ID WHERE RAU_ID = " _
					+ DataConvert.Write(CInt(Me.cboRaum.Value)) + " AND LEI_ID = " _
					+ DataConvert.Write(CInt(Me.cboLeistung.Value))

					If DataConvert.ReadInteger(command.ExecuteScalar()) = 0 Then
						MessageBox.Show("Für die Leistung ist ein geeigneter Raum erforderlich.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
						Return False
					End If
				End If

				If Me.cboGeraet.Value IsNot DBNull.Value Then
					' Same pattern for devices, joined through the device-group table.
					command.CommandText = "SELECT COUNT(*) FROM ST_GERAET INNER JOIN ST_GERAET_GERAETEGRUPPE ON GER_ID = GGG_GER_ID" _
					+ " INNER JOIN ST_LEISTUNG ON GGG_GGR_ID = LEI_GGR_ID WHERE GER_ID = " _
					+ DataConvert.Write(CInt(Me.cboGeraet.Value)) + " AND LEI_ID = " _
					+ DataConvert.Write(CInt(Me.cboLeistung.Value))

					If DataConvert.ReadInteger(command.ExecuteScalar()) = 0 Then
						MessageBox.Show("Für die Leistung ist ein geeignetes Gerät erforderlich.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
						Return False
					End If
				End If

				' A zero duration is rejected even when every resource check has passed.
				If DataConvert.ReadInteger(Me.cboLeistung.GetValue("LEI_DAUER")) = 0 Then
					MessageBox.Show("Die Dauer der Leistung ist 0.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
					Return False
				End If
			End If
			Return True
		Else
			Return False
		End If
	End Function

#Region "Event Handling"

	Private Sub WochentagChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWochentag.ValueChanged
		' Keeps the field in sync with what the user picks in the combo.
		m_Wochentag = DataConvert.ReadInteger(cboWochentag.Value)
	End Sub

	Private Sub MitarbeiterChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMitarbeiter.ValueChanged
		' Picking an employee clears room and device and makes them optional. Clearing the
		' employee makes it required again, so one of the three must be chosen. Required is set
		' after the clear, so if clearing raises the other combo's handler, which can mark it
		' required, this line still leaves it optional.
		If Me.cboMitarbeiter.Value IsNot DBNull.Value Then
			Me.cboRaum.Value = Me.cboRaum.NullValue
			Me.cboRaum.Required = False
			Me.cboGeraet.Value = Me.cboGeraet.NullValue
			Me.cboGeraet.Required = False
		Else
			Me.cboMitarbeiter.Required = True
		End If
	End Sub

	Private Sub RaumChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRaum.ValueChanged
		' Mirror of the employee handler, with the room as the chosen resource.
		If Me.cboRaum.Value IsNot DBNull.Value Then
			Me.cboMitarbeiter.Value = Me.cboMitarbeiter.NullValue
			Me.cboMitarbeiter.Required = False
			Me.cboGeraet.Value = Me.cboGeraet.NullValue
			Me.cboGeraet.Required = False
		Else
			Me.cboRaum.Required = True
		End If
	End Sub

	Private Sub GeraetChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGeraet.ValueChanged
		' Mirror of the employee handler, with the device as the chosen resource.
		If Me.cboGeraet.Value IsNot DBNull.Value Then
			Me.cboMitarbeiter.Value = Me.cboMitarbeiter.NullValue
			Me.cboMitarbeiter.Required = False
			Me.cboRaum.Value = Me.cboRaum.NullValue
			Me.cboRaum.Required = False
		Else
			Me.cboGeraet.Required = True
		End If
	End Sub

	Private Sub OKButtonClickHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		' If Validate fails, the dialog stays open with the user's entries unchanged.
		If Me.Validate(True) Then
			' Uses the same employee, room, device priority as Kurzname to pick the ID returned in
			' IndexValue.
			If Me.cboMitarbeiter.Value IsNot DBNull.Value Then
				Me.IndexValue = Me.cboMitarbeiter.Value
			ElseIf Me.cboRaum.Value IsNot DBNull.Value Then
				Me.IndexValue = Me.cboRaum.Value
			ElseIf Me.cboGeraet.Value IsNot DBNull.Value Then
				Me.IndexValue = Me.cboGeraet.Value
			End If

			Me.DialogResult = DialogResult.OK
			Me.Close()
		End If
	End Sub

#End Region

End Class
