' Represents one appointment in a calendar view. The row constructor copies values out of a
' DataRow whose column names come from the overridable Member properties, and the other members
' hold those values or further column and table names used to build SQL. ToolTip builds a
' multi-line German text from the cell's values, the info row that GetCellInfo gets from the
' owning Calendar, and extra DbCommand queries; FormatActivity and FormatMeeting add sections and
' report whether they ran. The text is cached in m_ToolTip and rebuilt only when that cache is
' empty or ZuzahlungStatus differs from TipZuzahlungStatus, and RefreshTooltip clears it. Calendar
' must be assigned before HasFocus, ToolTip or the base GetCellInfo and RefreshData are used,
' since they dereference it.
Imports Priderex.Common

''' <summary>
''' Default column and table names live in the private field initializers at the end of the class,
''' so a cell keeps reading and querying those columns unless the properties are reassigned or
''' overridden.
''' </summary>
Public Class CalendarCell

	''' <summary>
	''' Leaves every value at its field default: Serie, Mitarbeiter, Raum and Geraet stay
	''' DBNull.Value and LastChange stays Date.MinValue, and ToolTip treats both as absent.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	''' <summary>
	''' Copies one appointment row into the cell. The row must contain every column named by the
	''' member properties read below, because indexing a DataRow by an unknown column name throws.
	''' Those properties are Overridable, so a derived class's overrides already apply during this
	''' constructor, before that class's own field initializers have run.
	''' </summary>
	Public Sub New(row As DataRow)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		IndexValue = DataConvert.ReadInteger(row(IndexMember))
		Beginn = DataConvert.ReadDateTime(row(StartTimeMember))
		Dauer = DataConvert.ReadInteger(row(DurationMember))
		Ende = DataConvert.ReadDateTime(row(EndTimeMember))

		' Device, employee, room and series are kept as raw objects so that a database null stays
		' DBNull.Value; ToolTip tests them against DBNull.Value to decide which lines to show.
		Geraet = row(DeviceMember)
		Mitarbeiter = row(EmployeeMember)
		Raum = row(RoomMember)
		Serie = row(SeriesMember)

		Status = DataConvert.ReadString(row(StatusMember))
		' Normalizes capitalization, e.g. "TERMINIERT" becomes "Terminiert" and "GELOESCHT"
		' becomes "Geloescht", the form ToolTip compares against. In VB the > "" test is false for
		' both Nothing and an empty string, so Substring never runs on them.
		If Status > "" Then Status = Status.Substring(0,1).ToUpper + Status.Substring(1).ToLower
		LastChange = DataConvert.ReadDateTime(row(TimestampMember))
		User = DataConvert.ReadString(row(UserMember))
		' The sync columns are stored unconverted; RefreshData and RefreshSyncData replace them
		' later.
		SyncStatus = row(SyncStatusMember)
		SyncSent = row(SyncSentMember)
		Text = DataConvert.ReadString(row(TextMember))
		Typ = DataConvert.ReadInteger(row(TypeMember))

		Zuzahlung = DataConvert.ReadDecimal(row(CopaymentMember))
		' And 7 keeps only the three lowest bits, so the stored value lies between 0 and 7; e.g.
		' 13 becomes 5. ToolTip compares this value with TipZuzahlungStatus to decide whether its
		' cached text is stale.
		ZuzahlungStatus = DataConvert.ReadInteger(row(CopaymentStateMember)) And 7
	End Sub


	''' <summary>
	''' This property and the others ending in Member or TableName hold database column and table
	''' names. They are used both to index rows and to assemble SQL text, and their defaults come
	''' from the matching private fields.
	''' </summary>
	Public Property ActivityDisplayMember() As String
		Get
			Return m_ActivityDisplayMember
		End Get
		Set(value As String)
			m_ActivityDisplayMember = value
		End Set
	End Property

	Public Property ActivityGroupMember() As String
		Get
			Return m_ActivityGroupMember
		End Get
		Set(value As String)
			m_ActivityGroupMember = value
		End Set
	End Property

	Public Property ActivityGroupNameMember() As String
		Get
			Return m_ActivityGroupNameMember
		End Get
		Set(value As String)
			m_ActivityGroupNameMember = value
		End Set
	End Property

	Public Property ActivityIndexMember() As String
		Get
			Return m_ActivityIndexMember
		End Get
		Set(value As String)
			m_ActivityIndexMember = value
		End Set
	End Property

	Public Property ActivityMember() As String
		Get
			Return m_ActivityMember
		End Get
		Set(value As String)
			m_ActivityMember = value
		End Set
	End Property

	Public Property ActivityNameMember() As String
		Get
			Return m_ActivityNameMember
		End Get
		Set(value As String)
			m_ActivityNameMember = value
		End Set
	End Property

	Public Property ActivityTableName() As String
		Get
			Return m_ActivityTableName
		End Get
		Set(value As String)
			m_ActivityTableName = value
		End Set
	End Property

	''' <summary>
	''' Start time: Datum is its date part, and ToolTip prints its time in short format.
	''' </summary>
	Public Property Beginn() As Date
		Get
			Return m_Beginn
		End Get
		Set(value As Date)
			m_Beginn = value
		End Set
	End Property

	''' <summary>
	''' Returns Text up to the first CR LF pair, e.g. "Kontrolle" + CR LF + "mit Befund" gives
	''' "Kontrolle". Text without that pair, including text split only by a bare LF, is returned
	''' whole, and Nothing is returned as it is.
	''' </summary>
	Public ReadOnly Property Betreff() As String
		Get
			If Text > "" Then
				Dim i As Integer = Text.IndexOf(Chr(13) + Chr(10))
				If i >= 0 Then Return Text.Substring(0, i)
			End If
			Return Text
		End Get
	End Property


	Public Overridable Property BusinessMember() As String
		Get
			Return m_BusinessMember
		End Get
		Set(value As String)
			m_BusinessMember = value
		End Set
	End Property

	''' <summary>
	''' Owning calendar. HasFocus, the base GetCellInfo and the order label in ToolTip all read from
	''' it, so it must be set first.
	''' </summary>
	Public Property Calendar() As CalendarBase
		Get
			Return m_Calendar
		End Get
		Set(value As CalendarBase)
			m_Calendar = value
		End Set
	End Property

	Public Property ColumnIndex() As Integer
		Get
			Return m_ColumnIndex
		End Get
		Set(value As Integer)
			m_ColumnIndex = value
		End Set
	End Property

	Public Overridable Property CopaymentMember() As String
		Get
			Return m_CopaymentMember
		End Get
		Set(value As String)
			m_CopaymentMember = value
		End Set
	End Property

	Public Overridable Property CopaymentPaidMember() As String
		Get
			Return m_CopaymentPaidMember
		End Get
		Set(value As String)
			m_CopaymentPaidMember = value
		End Set
	End Property

	Public Overridable Property CopaymentStateMember() As String
		Get
			Return m_CopaymentStateMember
		End Get
		Set(value As String)
			m_CopaymentStateMember = value
		End Set
	End Property

	Public ReadOnly Property Datum() As Date
		Get
			Return Beginn.Date
		End Get
	End Property


	''' <summary>
	''' Duration in minutes, as printed by ToolTip. A value of 1440 or more (24 hours) is shown as
	''' an all-day event instead of a time span.
	''' </summary>
	Public Property Dauer() As Integer
		Get
			Return m_Dauer
		End Get
		Set(value As Integer)
			m_Dauer = value
		End Set
	End Property

	Public Overridable Property DeletedMember() As String
		Get
			Return m_DeletedMember
		End Get
		Set(value As String)
			m_DeletedMember = value
		End Set
	End Property

	Public Property DeviceDisplayMember() As String
		Get
			Return m_DeviceDisplayMember
		End Get
		Set(value As String)
			m_DeviceDisplayMember = value
		End Set
	End Property

	Public Property DeviceIndexMember() As String
		Get
			Return m_DeviceIndexMember
		End Get
		Set(value As String)
			m_DeviceIndexMember = value
		End Set
	End Property

	Public Overridable Property DeviceMember() As String
		Get
			Return m_DeviceMember
		End Get
		Set(value As String)
			m_DeviceMember = value
		End Set
	End Property

	Public Property DeviceNameMember() As String
		Get
			Return m_DeviceNameMember
		End Get
		Set(value As String)
			m_DeviceNameMember = value
		End Set
	End Property

	Public Property DeviceTableName() As String
		Get
			Return m_DeviceTableName
		End Get
		Set(value As String)
			m_DeviceTableName = value
		End Set
	End Property

	Public Overridable Property DurationMember() As String
		Get
			Return m_DurationMember
		End Get
		Set(value As String)
			m_DurationMember = value
		End Set
	End Property

	Public Overridable Property EMailMember() As String
		Get
			Return m_EMailMember
		End Get
		Set(value As String)
			m_EMailMember = value
		End Set
	End Property

	Public Property EmployeeDisplayMember() As String
		Get
			Return m_EmployeeDisplayMember
		End Get
		Set(value As String)
			m_EmployeeDisplayMember = value
		End Set
	End Property

	Public Property EmployeeIndexMember() As String
		Get
			Return m_EmployeeIndexMember
		End Get
		Set(value As String)
			m_EmployeeIndexMember = value
		End Set
	End Property

	Public Overridable Property EmployeeMember() As String
		Get
			Return m_EmployeeMember
		End Get
		Set(value As String)
			m_EmployeeMember = value
		End Set
	End Property

	Public Property EmployeeNameMember() As String
		Get
			Return m_EmployeeNameMember
		End Get
		Set(value As String)
			m_EmployeeNameMember = value
		End Set
	End Property

	Public Property EmployeeTableName() As String
		Get
			Return m_EmployeeTableName
		End Get
		Set(value As String)
			m_EmployeeTableName = value
		End Set
	End Property

	Public Property Ende() As Date
		Get
			Return m_Ende
		End Get
		Set(value As Date)
			m_Ende = value
		End Set
	End Property

	Public Overridable Property EndTimeMember() As String
		Get
			Return m_EndTimeMember
		End Get
		Set(value As String)
			m_EndTimeMember = value
		End Set
	End Property

	Public Overridable Property FollowUpMember() As String
		Get
			Return m_FollowUpMember
		End Get
		Set(value As String)
			m_FollowUpMember = value
		End Set
	End Property

	Public Property Geraet() As Object
		Get
			Return m_Geraet
		End Get
		Set(value As Object)
			m_Geraet = value
		End Set
	End Property

	Public Overridable Property GroupOrderCountMember() As String
		Get
			Return m_GroupOrderCountMember
		End Get
		Set(value As String)
			m_GroupOrderCountMember = value
		End Set
	End Property

	Public Overridable Property GroupOrderMember() As String
		Get
			Return m_GroupOrderMember
		End Get
		Set(value As String)
			m_GroupOrderMember = value
		End Set
	End Property

	Public Overridable Property GroupOrderTotalMember() As String
		Get
			Return m_GroupOrderTotalMember
		End Get
		Set(value As String)
			m_GroupOrderTotalMember = value
		End Set
	End Property

	Public Overridable Property GroupRelationTableName() As String
		Get
			Return m_GroupRelationTableName
		End Get
		Set(value As String)
			m_GroupRelationTableName = value
		End Set
	End Property

	''' <summary>
	''' Group name. A non-empty value makes ToolTip add the participant range and run the
	''' participant query.
	''' </summary>
	Public Overridable Property Gruppe() As String
		Get
			Return m_Gruppe
		End Get
		Set(value As String)
			m_Gruppe = value
		End Set
	End Property

	''' <summary>
	''' Counts the rows in the group relation table that belong to this appointment and have one of
	''' the three listed statuses. Any failure of the query or of converting its result yields 0, so
	''' callers see the same value for an error as for an empty group.
	''' </summary>
	Public Overridable ReadOnly Property GruppeCount() As Integer
		Get
			Dim command As New DbCommand("select count(*) from " + GroupRelationTableName _
				 + " where " + IndexMember + " = " + DataConvert.Write(IndexValue) _
				 + " and " + StatusMember + " in ('WAHRGENOMMEN', 'TERMINIERT', 'RESERVIERT')")
			Try
				Return CType(command.ExecuteScalar(), Integer)
			Catch
			End Try
			Return 0
		End Get
	End Property

	Public Overridable Property GruppeIndex() As Object
		Get
			Return m_GruppeIndex
		End Get
		Set(value As Object)
			m_GruppeIndex = value
		End Set
	End Property

	Public Overridable Property GruppeMaximum() As Integer
		Get
			Return m_GruppeMaximum
		End Get
		Set(value As Integer)
			m_GruppeMaximum = value
		End Set
	End Property

	Public Overridable Property GruppeMinimum() As Integer
		Get
			Return m_GruppeMinimum
		End Get
		Set(value As Integer)
			m_GruppeMinimum = value
		End Set
	End Property

	''' <summary>
	''' Compares string forms, so a boxed Integer index and a SelectedIndex of another type with the
	''' same digits still match, e.g. 42 and "42". With no selection the result is False.
	''' </summary>
	Public ReadOnly Property HasFocus() As Boolean
		Get
			Return Calendar.SelectedIndex IsNot Nothing AndAlso IndexValue.ToString = Calendar.SelectedIndex.ToString
		End Get
	End Property


	Public Property Hausbesuch() As Boolean
		Get
			Return m_Hausbesuch
		End Get
		Set(value As Boolean)
			m_Hausbesuch = value
		End Set
	End Property

	Public Overridable Property IndexMember() As String
		Get
			Return m_IndexMember
		End Get
		Set(value As String)
			m_IndexMember = value
		End Set
	End Property

	''' <summary>
	''' Primary key of the appointment. It is the key passed to GetCellInfo, it is compared in
	''' HasFocus, and it is written into the WHERE clauses of GruppeCount and the group query in
	''' ToolTip.
	''' </summary>
	Public Property IndexValue() As Object
		Get
			Return m_IndexValue
		End Get
		Set(value As Object)
			m_IndexValue = value
		End Set
	End Property

	Public Property Kategorie() As String
		Get
			Return m_Kategorie
		End Get
		Set(value As String)
			m_Kategorie = value
		End Set
	End Property

	Public Property KategorieIndex() As Integer
		Get
			Return m_KategorieIndex
		End Get
		Set(value As Integer)
			m_KategorieIndex = value
		End Set
	End Property

	Public Property LastChange() As Date
		Get
			Return m_LastChange
		End Get
		Set(value As Date)
			m_LastChange = value
		End Set
	End Property

	Public Property Leistung() As String
		Get
			Return m_Leistung
		End Get
		Set(value As String)
			m_Leistung = value
		End Set
	End Property

	Public Property Mailed() As Boolean
		Get
			Return m_Mailed
		End Get
		Set(value As Boolean)
			m_Mailed = value
		End Set
	End Property

	Public Property Mitarbeiter() As Object
		Get
			Return m_Mitarbeiter
		End Get
		Set(value As Object)
			m_Mitarbeiter = value
		End Set
	End Property

	Public Overridable Property MailedMember() As String
		Get
			Return m_MailedMember
		End Get
		Set(value As String)
			m_MailedMember = value
		End Set
	End Property

	Public Overridable Property MobileMember() As String
		Get
			Return m_MobileMember
		End Get
		Set(value As String)
			m_MobileMember = value
		End Set
	End Property

	Public Property MouseIsDown() As Boolean
		Get
			Return m_MouseIsDown
		End Get
		Set(value As Boolean)
			m_MouseIsDown = value
		End Set
	End Property

	Public Property Nachname() As String
		Get
			Return m_Nachname
		End Get
		Set(value As String)
			m_Nachname = value
		End Set
	End Property

	''' <summary>
	''' OrderCountMember and GroupOrderCountMember share the same default column, as do
	''' OrderTotalMember and GroupOrderTotalMember. The Order pair is read from the cell's own info
	''' row, while the Group pair is selected in the group relation query.
	''' </summary>
	Public Property OrderCountMember() As String
		Get
			Return m_OrderCountMember
		End Get
		Set(value As String)
			m_OrderCountMember = value
		End Set
	End Property

	Public Property OrderDateMember() As String
		Get
			Return m_OrderDateMember
		End Get
		Set(value As String)
			m_OrderDateMember = value
		End Set
	End Property

	Public Property OrderDisplayMember() As String
		Get
			Return m_OrderDisplayMember
		End Get
		Set(value As String)
			m_OrderDisplayMember = value
		End Set
	End Property

	Public Property OrderNullMember() As String
		Get
			Return m_OrderNullMember
		End Get
		Set(value As String)
			m_OrderNullMember = value
		End Set
	End Property

	Public Property OrderTotalMember() As String
		Get
			Return m_OrderTotalMember
		End Get
		Set(value As String)
			m_OrderTotalMember = value
		End Set
	End Property

	''' <summary>
	''' Formats "Nachname, Vorname", e.g. "Muster, Eva", or only the last name when there is no
	''' first name. This matches the CASE expression used for group participants in ToolTip.
	''' </summary>
	Public ReadOnly Property Patient() As String
		Get
			If Vorname > "" Then Return Nachname + ", " + Vorname
			Return Nachname
		End Get
	End Property

	Public Overridable Property PatientFirstNameMember() As String
		Get
			Return m_PatientFirstNameMember
		End Get
		Set(value As String)
			m_PatientFirstNameMember = value
		End Set
	End Property

	Public Overridable Property PatientIndexMember() As String
		Get
			Return m_PatientIndexMember
		End Get
		Set(value As String)
			m_PatientIndexMember = value
		End Set
	End Property

	Public Overridable Property PatientLastNameMember() As String
		Get
			Return m_PatientLastNameMember
		End Get
		Set(value As String)
			m_PatientLastNameMember = value
		End Set
	End Property

	Public Overridable Property PatientMember() As String
		Get
			Return m_PatientMember
		End Get
		Set(value As String)
			m_PatientMember = value
		End Set
	End Property

	Public Overridable Property PatientTableName() As String
		Get
			Return m_PatientTableName
		End Get
		Set(value As String)
			m_PatientTableName = value
		End Set
	End Property

	Public Overridable Property PhoneMember() As String
		Get
			Return m_PhoneMember
		End Get
		Set(value As String)
			m_PhoneMember = value
		End Set
	End Property

	Public Overridable Property PreparationMember() As String
		Get
			Return m_PreparationMember
		End Get
		Set(value As String)
			m_PreparationMember = value
		End Set
	End Property

	Public Overridable Property BlankoMember() As String
		Get
			Return m_BlankoMember
		End Get
		Set(value As String)
			m_BlankoMember = value
		End Set
	End Property

	Public Overridable Property BlankoGelbMember() As String
		Get
			Return m_BlankoGelbMember
		End Get
		Set(value As String)
			m_BlankoGelbMember = value
		End Set
	End Property

	Public Overridable Property BlankoRotMember() As String
		Get
			Return m_BlankoRotMember
		End Get
		Set(value As String)
			m_BlankoRotMember = value
		End Set
	End Property

	Public Overridable Property AuftragTableName() As String
		Get
			Return m_AuftragTableName
		End Get
		Set(value As String)
			m_AuftragTableName = value
		End Set
	End Property

	Public Overridable Property AuftragIndexMember() As String
		Get
			Return m_AuftragIndexMember
		End Get
		Set(value As String)
			m_AuftragIndexMember = value
		End Set
	End Property

	Public Overridable Property AuftragMember() As String
		Get
			Return m_AuftragMember
		End Get
		Set(value As String)
			m_AuftragMember = value
		End Set
	End Property

	''' <summary>
	''' The base version supplies no items and returns Nothing, so callers must handle Nothing;
	''' derived classes can override it.
	''' </summary>
	Public Overridable ReadOnly Property PrintMenuItems() As ArrayList
		Get
			Return Nothing
		End Get
	End Property


	Public Property Raum() As Object
		Get
			Return m_Raum
		End Get
		Set(value As Object)
			m_Raum = value
		End Set
	End Property

	Public Overridable Property ReferenceMember() As String
		Get
			Return m_ReferenceMember
		End Get
		Set(value As String)
			m_ReferenceMember = value
		End Set
	End Property

	Public Overridable Property RoomDisplayMember() As String
		Get
			Return m_RoomDisplayMember
		End Get
		Set(value As String)
			m_RoomDisplayMember = value
		End Set
	End Property

	Public Overridable Property RoomIndexMember() As String
		Get
			Return m_RoomIndexMember
		End Get
		Set(value As String)
			m_RoomIndexMember = value
		End Set
	End Property

	Public Overridable Property RoomMember() As String
		Get
			Return m_RoomMember
		End Get
		Set(value As String)
			m_RoomMember = value
		End Set
	End Property

	Public Overridable Property RoomNameMember() As String
		Get
			Return m_RoomNameMember
		End Get
		Set(value As String)
			m_RoomNameMember = value
		End Set
	End Property

	Public Overridable Property RoomTableName() As String
		Get
			Return m_RoomTableName
		End Get
		Set(value As String)
			m_RoomTableName = value
		End Set
	End Property

	Public Property RowIndex() As Integer
		Get
			Return m_RowIndex
		End Get
		Set(value As Integer)
			m_RowIndex = value
		End Set
	End Property

	Public Overridable Property SequenceMember() As String
		Get
			Return m_SequenceMember
		End Get
		Set(value As String)
			m_SequenceMember = value
		End Set
	End Property

	Public Property Serie() As Object
		Get
			Return m_Serie
		End Get
		Set(value As Object)
			m_Serie = value
		End Set
	End Property

	Public Property SerieBeginn() As Date
		Get
			Return m_SerieBeginn
		End Get
		Set(value As Date)
			m_SerieBeginn = value
		End Set
	End Property

	Public Property SerieDauer() As Integer
		Get
			Return m_SerieDauer
		End Get
		Set(value As Integer)
			m_SerieDauer = value
		End Set
	End Property

	Public Property SerieEnde() As Date
		Get
			Return m_SerieEnde
		End Get
		Set(value As Date)
			m_SerieEnde = value
		End Set
	End Property

	Public Property SerieGeraet() As Object
		Get
			Return m_SerieGeraet
		End Get
		Set(value As Object)
			m_SerieGeraet = value
		End Set
	End Property

	Public Property SerieMitarbeiter() As Object
		Get
			Return m_SerieMitarbeiter
		End Get
		Set(value As Object)
			m_SerieMitarbeiter = value
		End Set
	End Property

	Public Property SerieRaum() As Object
		Get
			Return m_SerieRaum
		End Get
		Set(value As Object)
			m_SerieRaum = value
		End Set
	End Property

	Public Property SerieText() As Object
		Get
			Return m_SerieText
		End Get
		Set(value As Object)
			m_SerieText = value
		End Set
	End Property

	Public Overridable Property SeriesDeviceMember() As String
		Get
			Return m_SeriesDeviceMember
		End Get
		Set(value As String)
			m_SeriesDeviceMember = value
		End Set
	End Property

	Public Overridable Property SeriesDurationMember() As String
		Get
			Return m_SeriesDurationMember
		End Get
		Set(value As String)
			m_SeriesDurationMember = value
		End Set
	End Property

	Public Overridable Property SeriesEmployeeMember() As String
		Get
			Return m_SeriesEmployeeMember
		End Get
		Set(value As String)
			m_SeriesEmployeeMember = value
		End Set
	End Property

	Public Overridable Property SeriesEndTimeMember() As String
		Get
			Return m_SeriesEndTimeMember
		End Get
		Set(value As String)
			m_SeriesEndTimeMember = value
		End Set
	End Property

	Public Overridable Property SeriesMember() As String
		Get
			Return m_SeriesMember
		End Get
		Set(value As String)
			m_SeriesMember = value
		End Set
	End Property

	Public Overridable Property SeriesRoomMember() As String
		Get
			Return m_SeriesRoomMember
		End Get
		Set(value As String)
			m_SeriesRoomMember = value
		End Set
	End Property

	Public Overridable Property SeriesStartTimeMember() As String
		Get
			Return m_SeriesStartTimeMember
		End Get
		Set(value As String)
			m_SeriesStartTimeMember = value
		End Set
	End Property

	''' <summary>
	''' Backed by m_SeriesTextMember. ToolTip reads this column from the info row to show the series
	''' text.
	''' </summary>
	Public Overridable Property SerieTextMember() As String
		Get
			Return m_SeriesTextMember
		End Get
		Set(value As String)
			m_SeriesTextMember = value
		End Set
	End Property

	Public Overridable Property StartTimeMember() As String
		Get
			Return m_StartTimeMember
		End Get
		Set(value As String)
			m_StartTimeMember = value
		End Set
	End Property

	Public Property Status() As String
		Get
			Return m_Status
		End Get
		Set(value As String)
			m_Status = value
		End Set
	End Property

	Public Overridable Property StatusMember() As String
		Get
			Return m_StatusMember
		End Get
		Set(value As String)
			m_StatusMember = value
		End Set
	End Property

	Public Overridable Property SyncSent() As Object
		Get
			Return m_SyncSent
		End Get
		Set(value As Object)
			m_SyncSent = value
		End Set
	End Property

	Public Overridable Property SyncSentMember() As String
		Get
			Return m_SyncSentMember
		End Get
		Set(value As String)
			m_SyncSentMember = value
		End Set
	End Property

	Public Overridable Property SyncStatus() As Object
		Get
			Return m_SyncStatus
		End Get
		Set(value As Object)
			m_SyncStatus = value
		End Set
	End Property

	Public Overridable Property SyncStatusMember() As String
		Get
			Return m_SyncStatusMember
		End Get
		Set(value As String)
			m_SyncStatusMember = value
		End Set
	End Property

	Public Overridable Property TableName() As String
		Get
			Return m_TableName
		End Get
		Set(value As String)
			m_TableName = value
		End Set
	End Property

	Public Property Text() As String
		Get
			Return m_Text
		End Get
		Set(value As String)
			m_Text = value
		End Set
	End Property

	Public Overridable Property TextMember() As String
		Get
			Return m_TextMember
		End Get
		Set(value As String)
			m_TextMember = value
		End Set
	End Property

	Public Overridable Property TimestampMember() As String
		Get
			Return m_TimestampMember
		End Get
		Set(value As String)
			m_TimestampMember = value
		End Set
	End Property

	''' <summary>
	''' Shared by all cells: while it is False, the copayment line is left out of every tooltip.
	''' Changing it does not clear tooltips that are already cached; they keep their text until
	''' RefreshTooltip runs or the copayment status changes.
	''' </summary>
	Public Shared Property ZuzahlungActive As Boolean = False

	''' <summary>
	''' Holds the ZuzahlungStatus that the cached tooltip was built with. It starts at -1, which is
	''' below any masked status the row constructor can produce.
	''' </summary>
	Public Property TipZuzahlungStatus As Integer = -1
	''' <summary>
	''' Builds the hover text section by section: date and time, flags and status, patient with
	''' contact data, group participants, order and copayment, activities or meeting resources,
	''' assigned resources, free text, series text and last change. Every step appends to val, and
	''' only the finished string is stored, so a half-built text never reaches m_ToolTip. Any
	''' exception leaves the cache empty and returns "", so the next read tries again.
	''' </summary>
	Public ReadOnly Property ToolTip As String
	Get
		Try
			' ToolTip aktualisieren, wenn 
			' nicht vorhanden oder
			' sich der Zuzahlungsstatus geaendert hat
			If m_ToolTip <= "" OrElse ZuzahlungStatus <> TipZuzahlungStatus Then
				' Recorded before building, so that the stored text and its status marker describe
				' the same state.
				TipZuzahlungStatus = ZuzahlungStatus
				' May be Nothing; every section that reads contact, order, activity or resource
				' columns checks dr first.
				Dim dr As DataRow = GetCellInfo(IndexValue)
				Dim val As String = Datum.ToShortDateString() + " "
				Dim auf_nummer As String = ""
				Dim menge As Integer = 0
				Dim nummer As Integer = 0
				Dim nummer_gelb As Integer = 0
				Dim nummer_rot As Integer = 0
				' For example, Beginn 09:00, Ende 09:30 and Dauer 30 give "09:00 - 09:30 (30
				' Minuten)", with times in the current culture's short time format.
				If Dauer >= 1440 Then
					val += "Ganztägiges Ereignis"
				Else
					val += Beginn.ToShortTimeString() + " - " + Ende.ToShortTimeString() _
						+ " (" + Dauer.ToString() + " Minuten)"
				End If
				val += ControlChars.NewLine
				If Hausbesuch Then
					val += "Hausbesuch, "
				End If
				' A Serie value other than DBNull.Value adds "Serie, " to the flags line, before
				' the status.
				If CObj(Serie) IsNot DBNull.Value Then
					val += "Serie, "
				End If
				' Status was normalized in the row constructor, so "GELOESCHT" from the database
				' arrives here as "Geloescht" and is printed with the umlaut.
				If Status = "Geloescht" Then
					val += "Gelöscht"
				Else
					val += Status
				End If
				If Kategorie > "" Then
					val += ", " + Kategorie
				End If
				val += ControlChars.NewLine
				If Patient > "" Then
					val += ControlChars.NewLine + Patient
					' Contact lines need the info row; without it, only the name is shown. Phone,
					' mobile, business and e-mail each appear only when non-empty.
					If dr IsNot Nothing Then
						Dim tel As String = DataConvert.ReadString(dr(PhoneMember))
						If tel > "" Then
							val += ControlChars.NewLine + " Telefon: " + tel
						End If
						Dim mobil As String = DataConvert.ReadString(dr(MobileMember))
						If mobil > "" Then
							val += ControlChars.NewLine + " Mobil: " + mobil
						End If
						Dim business As String = DataConvert.ReadString(dr(BusinessMember))
						If business > "" Then
							val += ControlChars.NewLine + " Geschäftlich: " + business
						End If
						Dim mail As String = DataConvert.ReadString(dr(EMailMember))
						If mail > "" Then
							val += ControlChars.NewLine + " E-Mail: " + mail
						End If
					End If
					val += ControlChars.NewLine
				End If
				If Gruppe > "" Then
					val += ControlChars.NewLine + Gruppe
					' Participant range: min 3 and max 8 give " (3 - 8 Teilnehmer)", min 3 alone
					' gives " (min. 3 Teilnehmer)", and max 8 alone gives " (max. 8 Teilnehmer)".
					' When both are 0 or less, no range is shown.
					If GruppeMinimum > 0 OrElse GruppeMaximum > 0 Then
						val += " ("
						If GruppeMinimum > 0 Then
							If GruppeMaximum <= 0 Then
								val += "min. "
							End If
							val += GruppeMinimum.ToString()
							If GruppeMaximum > 0 Then
								val += " - "
							End If
						Else
							val += "max. "
						End If
						If GruppeMaximum > 0 Then
							val += GruppeMaximum.ToString()
						End If
						val += " Teilnehmer)"
					End If
					val += ControlChars.NewLine
					Dim ds As New DataSet()
					' Lists this group appointment's participants that have one of the three
					' statuses, joined to the patient and order tables. The display name is built
					' in SQL the same way as the Patient property. Columns are aliased so that the
					' loop below reads them by fixed names, whatever column names are configured.
					Dim command As New DbCommand("select case when " & PatientFirstNameMember & " > '' then  " +
					 PatientLastNameMember + " + ', ' + " & PatientFirstNameMember + " else " & PatientLastNameMember + " end as Patient, " +
					 PhoneMember & " as Telefon, " & GroupOrderMember & " as Auftrag,  " +
					 GroupOrderCountMember + " as Nummer,  " + GroupOrderTotalMember + " as Anzahl,  " +
					  BlankoMember + " as Blanko,  " + BlankoRotMember + " as BlankoRot,  " + BlankoGelbMember + " as BlankoGelb from " + GroupRelationTableName +
					  " left join " + PatientTableName +
					  " on " + PatientIndexMember + " = " + PatientMember +
					  " left join " + AuftragTableName +
					  " on " + AuftragIndexMember + " = " + AuftragMember +
					  " where " + IndexMember + " = " + DataConvert.Write(IndexValue) +
					  " and " + StatusMember + " in ('WAHRGENOMMEN', 'TERMINIERT', 'RESERVIERT')" +
					  " order by Patient")

					command.Fill(ds)
					' With a query error or no participants, the section ends after the group name
					' line.
					If Not command.HasErrors AndAlso ds.Tables(0).Rows.Count > 0 Then
						val += ControlChars.NewLine
						For Each dr2 As DataRow In ds.Tables(0).Rows
							val += DataConvert.ReadString(dr2("Patient")) + " (" + DataConvert.ReadString(dr2("Telefon")) + ")"
							auf_nummer = DataConvert.ReadString(dr2("Auftrag"))
							If auf_nummer > "" Then
								val += ", " + auf_nummer
							End If
							menge = DataConvert.ReadInteger(dr2("Anzahl"))
							nummer = DataConvert.ReadInteger(dr2("Nummer"))
							' Progress is shown only when both counts are positive. Non-blanko
							' orders give e.g. ", 3. von 10". For blanko orders the red threshold
							' is tested before the yellow one; with yellow 6 and red 9, number 5
							' is grün, 7 is gelb, and 9 or more is rot.
							If nummer > 0 AndAlso menge > 0 Then
								Dim blanko As Boolean = DataConvert.ReadBoolean(dr2("Blanko"))
								nummer_gelb = DataConvert.ReadInteger(dr2("BlankoGelb"))
								nummer_rot = DataConvert.ReadInteger(dr2("BlankoRot"))
								If blanko Then
									If nummer >= nummer_rot Then
										val += ", " + nummer.ToString() + ". Zeitintervall von " + menge.ToString() + " (rot)"
									Else
										If nummer >= nummer_gelb Then
											val += ", " + nummer.ToString() + ". Zeitintervall von " + menge.ToString() + " (gelb)"
										Else
											val += ", " + nummer.ToString() + ". Zeitintervall von " + menge.ToString() + " (grün)"
										End If
									End If
								Else
									val += ", " + nummer.ToString() + ". von " + menge.ToString()

								End If
							End If
							val += ControlChars.NewLine
						Next
					End If
				End If
				Dim has_activity As Boolean = False
				Dim has_meeting As Boolean = False
				' Order section from the info row: order number and date, then progress, then
				' copayment. The whole section is skipped when the row has no order number.
				If dr IsNot Nothing Then
					auf_nummer = DataConvert.ReadString(dr(OrderDisplayMember))
					If auf_nummer > "" Then
						' Calendar.OrderLabel supplies the word placed before the order number,
						' which is followed by the order date in short date form.
						val += ControlChars.NewLine + Calendar.OrderLabel + " " + auf_nummer + " (" + DataConvert.ReadDateTime(dr(OrderDateMember)).ToShortDateString() + ")"

						menge = DataConvert.ReadInteger(dr(OrderTotalMember))
						' A null count skips the progress line, but menge is read in any case. The
						' colour rules match the group loop above, but the non-blanko text here
						' reads ". Termin von".
						If Not IsDBNull(dr(OrderCountMember)) Then
							nummer = DataConvert.ReadInteger(dr(OrderCountMember))
							If nummer > 0 AndAlso menge > 0 Then
								Dim blanko As Boolean = DataConvert.ReadBoolean(dr(BlankoMember))
								nummer_gelb = DataConvert.ReadInteger(dr(BlankoGelbMember))
								nummer_rot = DataConvert.ReadInteger(dr(BlankoRotMember))
								If blanko Then
									If nummer >= nummer_rot Then
										val += ControlChars.NewLine + nummer.ToString() + ". Zeitintervall von " + menge.ToString() + " (rot)"
									Else
										If nummer >= nummer_gelb Then
											val += ControlChars.NewLine + nummer.ToString() + ". Zeitintervall von " + menge.ToString() + " (gelb)"
										Else
											val += ControlChars.NewLine + nummer.ToString() + ". Zeitintervall von " + menge.ToString() + " (grün)"
										End If
									End If
								Else
									val += ControlChars.NewLine + nummer.ToString() + ". Termin von " + menge.ToString()

								End If
							End If
						End If
						' With Zuzahlung 20, a paid amount of 20 appends " bezahlt" and a paid
						' amount of 5 appends ", bereits gezahlt: 5 €". When nothing is paid, no
						' suffix is added.
						If Zuzahlung > 0D AndAlso ZuzahlungActive Then
							val += ControlChars.NewLine + "Zuzahlung: " + Zuzahlung.ToString() + " €"
							Dim bezahlt As Decimal = DataConvert.ReadDecimal(dr(CopaymentPaidMember))
							If bezahlt > 0D Then
								If bezahlt = Zuzahlung Then
									val += " bezahlt"
								Else
									val += ", bereits gezahlt: " + bezahlt.ToString() + " €"
								End If
							End If
						End If
					End If
					' Runs at most one of FormatActivity and FormatMeeting. Preparation or
					' follow-up flags, or a reference GUID together with a Leistung, list the
					' linked activities; a reference GUID without a Leistung lists the meeting's
					' resources. Their return values suppress the plain Leistung line and the
					' single resource lines below, which would repeat what they wrote.
					If DataConvert.ReadBoolean(dr(PreparationMember)) OrElse DataConvert.ReadBoolean(dr(FollowUpMember)) Then
						' Vorbereitung oder Nachbereitung
						has_activity = FormatActivity(val, dr, auf_nummer)
					Else
						If dr(ReferenceMember) IsNot DBNull.Value Then
							If Leistung > "" Then
								has_activity = FormatActivity(val, dr, auf_nummer)
							Else
								has_meeting = FormatMeeting(val, dr)
							End If
						End If
					End If
				End If
				' Fallback activity line, used when FormatActivity did not run or its query
				' failed. An extra blank line separates it from an order section.
				If Not has_activity AndAlso Leistung > "" Then
					If auf_nummer > "" Then
						val += ControlChars.NewLine
					End If
					val += ControlChars.NewLine + Leistung
					If dr IsNot Nothing Then
						Dim bezeichnung As String = DataConvert.ReadString(dr(ActivityNameMember))
						If bezeichnung > "" Then
							val += " " + bezeichnung
						End If
					End If
					val += ControlChars.NewLine
				End If
				' Adds one line each for the assigned employee, room and device: the short name
				' plus the name, trimmed so that a missing part leaves no stray space, e.g. "MB "
				' + "" becomes "MB". These lines are skipped after FormatMeeting, which already
				' listed the resources of all linked rows.
				If Not has_meeting AndAlso dr IsNot Nothing Then
					If Mitarbeiter IsNot DBNull.Value Then
						Dim kurz As String = DataConvert.ReadString(dr(EmployeeDisplayMember))
						Dim bezeichnung As String = DataConvert.ReadString(dr(EmployeeNameMember))
						val += ControlChars.NewLine + (kurz + " " + bezeichnung).Trim()
					End If
					If Raum IsNot DBNull.Value Then
						Dim kurz As String = DataConvert.ReadString(dr(RoomDisplayMember))
						Dim bezeichnung As String = DataConvert.ReadString(dr(RoomNameMember))
						val += ControlChars.NewLine + (kurz + " " + bezeichnung).Trim()
					End If
					If Geraet IsNot DBNull.Value Then
						Dim kurz As String = DataConvert.ReadString(dr(DeviceDisplayMember))
						Dim bezeichnung As String = DataConvert.ReadString(dr(DeviceNameMember))
						val += ControlChars.NewLine + (kurz + " " + bezeichnung).Trim()
					End If
					If Text > "" Then
						val += ControlChars.NewLine
					End If
				End If
				If Text > "" Then
					val += ControlChars.NewLine + Text
				End If
				If CObj(Serie) IsNot DBNull.Value AndAlso dr IsNot Nothing Then
					Dim serText As String = DataConvert.ReadString(dr(SerieTextMember))
					' The series text is added only when it is non-empty and differs from the
					' appointment's own text, so identical text is not shown twice.
					If serText > "" And serText <> Text Then
						val += ControlChars.NewLine + ControlChars.NewLine +
							DataConvert.ReadString(dr(SerieTextMember))
					End If
				End If
				' Date.MinValue is the field default, so a row without a usable timestamp shows no
				' last-change line. The format is fixed rather than culture-dependent.
				If LastChange > Date.MinValue Then
					val += ControlChars.NewLine + ControlChars.NewLine +
						"Letzte Änderung: " + LastChange.ToString("dd.MM.yyyy HH:mm")
				End If
				' The user is compared in upper case. SMS, SUPER and WEB add nothing, XML adds a
				' fixed name, and any other user is appended as written, e.g. " von mb".
				If User > "" Then
					Dim owner As String = User.ToUpper()
					If owner <> "SMS" AndAlso owner <> "SUPER" AndAlso owner <> "WEB" Then
						If owner = "XML" Then
							val += " von TERMINHELD"
						Else
							val += " von " + User
						End If
					End If
				End If
				m_ToolTip = val
				dr = Nothing
			End If
		Catch err As Exception
			' Leaving the cache empty makes the next read rebuild the text.
			m_ToolTip = ""
		End Try
		Return m_ToolTip
	End Get
	End Property

	''' <summary>Values of Typ (TER_TYP) that the calendar's callers tell apart.</summary>
	Public Enum EnumZeitart
		Termin = 1
		Gruppe = 4
		Besprechung = 5
	End Enum

	''' <summary>The same values of Typ under the names the calendar form uses.</summary>
	Public Enum CellTypes
		''' <summary>
		''' Typ value 5 has no member in this enumeration.
		''' </summary>
		Appointment = 1
		GroupAppointment = 4
	End Enum

	Public Property Typ() As Integer
		Get
			Return m_Typ
		End Get
		Set(value As Integer)
			m_Typ = value
		End Set
	End Property

	Public Overridable Property TypeMember() As String
		Get
			Return m_TypeMember
		End Get
		Set(value As String)
			m_TypeMember = value
		End Set
	End Property

	Public Property User() As String
		Get
			Return m_User
		End Get
		Set(value As String)
			m_User = value
		End Set
	End Property

	Public Overridable Property UserMember() As String
		Get
			Return m_UserMember
		End Get
		Set(value As String)
			m_UserMember = value
		End Set
	End Property

	Public Overridable Property Videobehandlung As Boolean

	Public Property Vorname() As String
		Get
			Return m_Vorname
		End Get
		Set(value As String)
			m_Vorname = value
		End Set
	End Property

	''' <summary>
	''' Copayment amount read through CopaymentMember. ToolTip shows it only when it is positive and
	''' ZuzahlungActive is set.
	''' </summary>
	Public Property Zuzahlung As Decimal

	Public Property ZuzahlungStatus As Integer

	''' <summary>
	''' Cached tooltip text; Nothing or an empty string means it must be rebuilt. Derived classes
	''' can read or reset it directly.
	''' </summary>
	Protected m_ToolTip As String


	''' <summary>
	''' Default column and table names. Every row read and query in this class goes through the
	''' properties that wrap these fields, so changing a default here changes both.
	''' </summary>
	Private m_ActivityDisplayMember As String = "TER_LEI_KURZ"
	Private m_ActivityGroupMember As String = "TER_LGR_ID"
	Private m_ActivityGroupNameMember As String = "LGR_NAME"
	Private m_ActivityIndexMember As String = "LEI_ID"
	Private m_ActivityMember As String = "TER_LEI_ID"
	Private m_ActivityNameMember As String = "LEI_NAME"
	Private m_ActivityTableName As String = "ST_LEISTUNG"
	Private m_Beginn As Date
	Private m_BusinessMember As String = "PAT_FIRMA"
	Private m_Calendar As CalendarBase
	Private m_ColumnIndex As Integer
	Private m_CopaymentMember As String = "AUF_VORANSCHLAG"
	Private m_CopaymentPaidMember As String = "AUF_ZUZ_BETRAG"
	Private m_CopaymentStateMember As String = "AUF_ZUZ_STATUS"
	Private m_Dauer As Integer
	Private m_DeletedMember As String = "TER_DELETED"

	Private m_DeviceDisplayMember As String = "TER_GER_KURZ"
	Private m_DeviceIndexMember As String = "GER_ID"
	Private m_DeviceMember As String = "TER_GER_ID"
	Private m_DeviceNameMember As String = "GER_NAME"
	Private m_DeviceTableName As String = "ST_GERAET"
	Private m_DurationMember As String = "TER_DAUER"
	Private m_EMailMember As String = "PAT_EMAIL"
	Private m_EmployeeDisplayMember As String = "TER_MIT_KURZ"
	Private m_EmployeeIndexMember As String = "MIT_ID"
	Private m_EmployeeMember As String = "TER_MIT_ID"
	Private m_EmployeeNameMember As String = "MIT_NAME"
	Private m_EmployeeTableName As String = "ST_MITARBEITER"
	Private m_Ende As Date
	Private m_EndTimeMember As String = "TER_ENDE"
	Private m_FollowUpMember As String = "TER_NACHBEREITUNG"
	''' <summary>
	''' DBNull.Value rather than Nothing marks an unassigned resource or series, which matches what
	''' a null database column yields when it is copied from a row.
	''' </summary>
	Private m_Geraet As Object = DBNull.Value
	Private m_Gruppe As String
	Private m_GruppeIndex As Object
	Private m_GruppeMaximum As Integer
	Private m_GruppeMinimum As Integer
	Private m_GroupOrderCountMember As String = "TER_NUMMER"
	Private m_GroupOrderMember As String = "TER_AUF_NUMMER"
	Private m_GroupOrderTotalMember As String = "TER_AUF_ANZAHL"
	Private m_GroupRelationTableName As String = "ST_TERMIN_GRUPPE"
	Private m_Hausbesuch As Boolean
	Private m_IndexMember As String = "TER_ID"
	Private m_IndexValue As Object
	Private m_Kategorie As String
	Private m_KategorieIndex As Integer
	Private m_LastChange As Date = Date.MinValue
	Private m_Leistung As String
	Private m_Mailed As Boolean
	Private m_MailedMember As String = "TER_MAILED"
	Private m_Mitarbeiter As Object = DBNull.Value	
	Private m_MobileMember As String = "PAT_MOBIL"
	Private m_MouseIsDown As Boolean
	Private m_Nachname As String
	Private m_OrderCountMember As String = "TER_NUMMER"
	Private m_OrderDateMember As String = "AUF_DATUM"
	Private m_OrderDisplayMember As String = "AUF_NUMMER"
	Private m_OrderNullMember As String = "LEI_LEERZEICHEN"
	Private m_OrderTotalMember As String = "TER_AUF_ANZAHL"
	Private m_PatientFirstNameMember As String = "TER_PAT_VORNAME"
	Private m_PatientIndexMember As String = "PAT_ID"
	Private m_PatientLastNameMember As String = "TER_PAT_NACHNAME"
	Private m_PatientMember As String = "TER_PAT_ID"
	Private m_PatientTableName As String = "ST_PATIENT"
	Private m_PhoneMember As String = "PAT_TELEFON"
	Private m_PreparationMember As String = "TER_VORBEREITUNG"

	Private m_BlankoMember As String = "AUF_BLANKO"
	Private m_BlankoGelbMember As String = "AUF_BLANKO_GELB"
	Private m_BlankoRotMember As String = "AUF_BLANKO_ROT"
	Private m_AuftragTableName As String = "ST_AUFTRAG"
	Private m_AuftragIndexMember As String = "AUF_ID"
	Private m_AuftragMember As String = "TER_AUF_ID"
	Private m_Raum As Object = DBNull.Value
	Private m_ReferenceMember As String = "TER_GUID"
	Private m_RoomDisplayMember As String = "TER_RAU_KURZ"
	Private m_RoomIndexMember As String = "RAU_ID"
	Private m_RoomMember As String = "TER_RAU_ID"
	Private m_RoomNameMember As String = "RAU_NAME"
	Private m_RoomTableName As String = "ST_RAUM"
	Private m_RowIndex As Integer
	Private m_SequenceMember As String = "TER_FOLGE"
	Private m_Serie As Object = DBNull.Value
	Private m_SerieBeginn As Date
	Private m_SerieDauer As Integer = -1
	Private m_SerieEnde As Date
	Private m_SerieGeraet As Object = DBNull.Value
	Private m_SerieMitarbeiter As Object = DBNull.Value
	Private m_SerieRaum As Object = DBNull.Value
	Private m_SerieText As Object = DBNull.Value
	Private m_SeriesDeviceMember As String = "SER_GER_ID"
	Private m_SeriesDurationMember As String = "SER_DAUER"
	Private m_SeriesEmployeeMember As String = "SER_MIT_ID"
	Private m_SeriesEndTimeMember As String = "SER_ENDE"
	Private m_SeriesMember As String = "TER_SER_ID"
	Private m_SeriesRoomMember As String = "SER_RAU_ID"
	Private m_SeriesStartTimeMember As String = "SER_BEGINN"
	Private m_SeriesTextMember As String = "SER_TEXT"
	Private m_StartTimeMember As String = "TER_BEGINN"
	Private m_Status As String
	Private m_StatusMember As String = "TER_STATUS"
	Private m_SyncSent As Object = DBNull.Value
	Private m_SyncSentMember As String = "TER_SYNC_SENT"
	Private m_SyncStatus As Object = DBNull.Value
	Private m_SyncStatusMember As String = "TER_SYNC_STATUS"
	Private m_TableName As String = "ST_TERMIN"
	Private m_Text As String
	Private m_TextMember As String = "TER_TEXT"
	Private m_TimestampMember As String = "TER_TIMESTAMP"
	Private m_Typ As Integer
	Private m_TypeMember As String = "TER_TYP"
	Private m_User As String
	Private m_UserMember As String = "TER_BEN_KURZ"
	Private m_Vorname As String

	''' <summary>
	''' The base cell draws nothing; derived classes override it.
	''' </summary>
	Public Overridable Sub Draw()

	End Sub

	''' <summary>
	''' Appends this appointment's activity schedule to str: a blank line when an order number was
	''' printed, the activity group name, then one line per activity with its start time, short name
	''' and name. It returns True when the query ran without errors, even if it found no rows.
	''' Otherwise it returns False, so ToolTip prints its plain Leistung line instead.
	''' </summary>
	Private Function FormatActivity(ByRef str As String, row As DataRow, auf_nummer As String) As Boolean
		Dim ds As New DataSet()
		' Because AND binds tighter than OR, the filter means: this row by key, or any non-deleted
		' row sharing its reference GUID, and in both cases the sequence column must be null. Rows
		' come back in start order.
		Dim command As New DbCommand("select " + StartTimeMember + ", " +
			ActivityDisplayMember + ", " + ActivityNameMember + " from " + TableName +
			" left join " + ActivityTableName +
			" on " + ActivityIndexMember + " = " + ActivityMember +
			" where (" + IndexMember + " = " + DataConvert.Write(row(IndexMember)) +
			" or (" + ReferenceMember + " = " + DataConvert.Write(row(ReferenceMember)) +
			") and " + DeletedMember + " = 0) and " + SequenceMember +
			" is null order by " + StartTimeMember)

		command.Fill(ds)
		If Not command.HasErrors Then
			If auf_nummer > "" Then
				str += ControlChars.NewLine
			End If
			' Read before the loop below, because that loop reuses the row parameter as its loop
			' variable and so replaces the info row.
			Dim groupName As String = DataConvert.ReadString(row("LGR_NAME"))
			If groupName > "" Then
				str += ControlChars.NewLine + groupName
			End If
			For Each row In ds.Tables(0).Rows
				str += ControlChars.NewLine + DataConvert.ReadDateTime(row(StartTimeMember)).ToShortTimeString() + " " + DataConvert.ReadString(row(ActivityDisplayMember))
				Dim activityName As String = DataConvert.ReadString(row(ActivityNameMember))
				If activityName > "" Then
					str += " " + activityName
				End If
			Next
			str += ControlChars.NewLine
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Appends one line per employee, room and device of this appointment and of every non-deleted
	''' appointment with the same reference GUID and start time, so all resources booked for one
	''' meeting show together. A pair whose short name is null is skipped. It returns True when the
	''' query had no errors, which tells ToolTip to skip its own resource lines.
	''' </summary>
	Private Function FormatMeeting(ByRef str As String, row As DataRow) As Boolean
		Dim ds As New DataSet()
		' Sorted by device, then room, then employee short name, so the lines keep the same order
		' between rebuilds.
		Dim command As New DbCommand("select " +
			EmployeeDisplayMember + ", " + EmployeeNameMember + ", " +
			RoomDisplayMember + ", " + RoomNameMember + ", " +
			DeviceDisplayMember + ", " + DeviceNameMember +
			" from " + TableName +
			" left join " + EmployeeTableName +
			" on " + EmployeeIndexMember + " = " + EmployeeMember +
			" left join " + RoomTableName +
			" on " + RoomIndexMember + " = " + RoomMember +
			" left join " + DeviceTableName +
			" on " + DeviceIndexMember + " = " + DeviceMember +
			" where " + IndexMember + " = " + DataConvert.Write(row(IndexMember)) +
			" or (" + ReferenceMember + " = " + DataConvert.Write(row(ReferenceMember)) +
			" and " + StartTimeMember + " = " + DataConvert.Write(row(StartTimeMember)) +
			" and " + DeletedMember + " = 0) " +
			"order by " + DeviceDisplayMember + ", " + RoomDisplayMember + ", " + EmployeeDisplayMember)

		command.Fill(ds)
		If Not command.HasErrors Then
			For Each row In ds.Tables(0).Rows
				If row(EmployeeDisplayMember) IsNot DBNull.Value Then
					str += ControlChars.NewLine + (DataConvert.ReadString(row(EmployeeDisplayMember)) + " " + DataConvert.ReadString(row(EmployeeNameMember))).Trim
				End If
				If row(RoomDisplayMember) IsNot DBNull.Value Then
					str += ControlChars.NewLine + (DataConvert.ReadString(row(RoomDisplayMember)) + " " + DataConvert.ReadString(row(RoomNameMember))).Trim
				End If
				If row(DeviceDisplayMember) IsNot DBNull.Value Then
					str += ControlChars.NewLine + (DataConvert.ReadString(row(DeviceDisplayMember)) + " " + DataConvert.ReadString(row(DeviceNameMember))).Trim
				End If
			Next
			str += ControlChars.NewLine
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Looks up the activity's OrderNullMember value, with '-' substituted by ISNULL when the
	''' column is null. The result is cached in the shared NullNumbers table under the integer
	''' activity id, so later calls for the same id, from any cell, return it without a query.
	''' </summary>
	Protected Function GetActivityNullNumber(row As DataRow) As String
		Dim num As Integer = DataConvert.ReadInteger(row(ActivityMember))

		If Not NullNumbers.ContainsKey(num) Then
			Dim res As String = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT ISNULL(" _
			                                        + OrderNullMember _
			                                        + ", '-') FROM " + ActivityTableName + " WHERE " _
			                                        + ActivityIndexMember + " = " _
			                                        + DataConvert.Write(row(ActivityMember)), True))
			' without try/catch action the table will do the main proc crash if an Elem is already in

			Try
				NullNumbers.Add(num, res)
			Catch
			End Try
			Return res
		Else
			Return CType(NullNumbers(num), String)
		End If
	End Function

	''' <summary>
	''' The base version asks the owning Calendar for the info row of the given key. ToolTip accepts
	''' Nothing from it, but RefreshData does not.
	''' </summary>
	Public Overridable Function GetCellInfo(value As Object) As DataRow
		Return Calendar.GetCellInfo(value)
	End Function

	''' <summary>
	''' Re-reads only the two sync columns from the current info row. The row must exist, because
	''' its columns are indexed without a check.
	''' </summary>
	Public Overridable Sub RefreshData()
		Dim row As DataRow = GetCellInfo(IndexValue)
		SyncStatus = row(SyncStatusMember)
		SyncSent = row(SyncSentMember)
	End Sub

	''' <summary>
	''' Date.MinValue stands for not sent and is stored as DBNull.Value, the same value a null
	''' SyncSentMember column gives through RefreshData.
	''' </summary>
	Public Overridable Sub RefreshSyncData(status As Integer, sent As Date)
		SyncStatus = status
		If sent = Date.MinValue Then
			SyncSent = DBNull.Value
		Else
			SyncSent = sent
		End If
	End Sub

	''' <summary>
	''' Shared by all cells for the lifetime of the process; no shown code removes entries.
	''' </summary>
	Private Shared NullNumbers As New Hashtable

	''' <summary>
	''' Clearing the cache makes the next ToolTip read rebuild the text from current values, e.g.
	''' after Text, Status or ZuzahlungActive has changed.
	''' </summary>
	Public Sub RefreshTooltip()
		m_ToolTip = ""
	End Sub
End Class
