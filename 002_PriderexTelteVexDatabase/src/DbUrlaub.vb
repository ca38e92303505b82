' Keeps one employee's leave allowance for a chosen year (count, remaining days, expiry date) and
' books, changes and deletes their leave periods in the database. Setting Id loads the employee's
' name through SetMAData and then Recalculate reads that year's figures into the fields; setting
' Jahr reads them again, and setting Anzahl or Verfall writes back before re-reading or
' recounting. Insert first runs HasGenugUrlaub, which walks the period day by day and spends
' remaining days per year, and asks the user before booking past the allowance. Failures are not
' thrown but recorded in m_HasErrors and m_LastErrorMessage, which stay set until a later
' successful read clears them.
Imports Priderex.Common
Imports Priderex.TelteVex.Config
Imports Serilog

Public Class DbUrlaub

#Region "Local member"
	Private m_Anzahl As Integer = 0
	Private m_Buchungsjahr As Boolean = False
	''' <summary>
	''' Set by any failing step; only a successful read in ReadMAData or Recalculate clears it and
	''' m_LastErrorMessage.
	''' </summary>
	Private m_HasErrors As Boolean = False
	Private m_Id As Integer = 0
	Private m_IsValid As Boolean = False
	''' <summary>
	''' Starts at the calendar year in effect when the object is created; every change through Jahr
	''' reloads the figures.
	''' </summary>
	Private m_Jahr As Integer = Today.Year
	Private m_Kurz As String = ""
	Private m_LastErrorMessage As String = ""
	Private m_Name As String = ""
	Private m_Rest As Integer = 0
	Private m_ShowAll As Boolean = False
	Private m_Status As String = "TERMINIERT"
	Private m_Text As String = "Urlaub"
	''' <summary>
	''' Defaults to 31 March of the following year and is replaced by the stored value once a row
	''' for the year is read.
	''' </summary>
	Private m_Verfall As Date = New Date(Today.AddYears(1).Year, 3, 31)
#End Region

#Region "Member properties"
	Public Property Anzahl() As Integer
		Get
			Return m_Anzahl
		End Get
		Set(value As Integer)
			' The field is assigned before the database call because UpdateAnzahl builds its SQL
			' from Me.Anzahl; on failure the old count is put back so the field still matches the
			' stored row.
			If Me.Id > 0 Then
				Dim anzahlAlt As Integer = m_Anzahl
				m_Anzahl = value
				If Me.UpdateAnzahl = True Then
					' Re-reads the stored row, so Rest and Verfall are refreshed together with the
					' new count.
					Me.Recalculate()
				Else
					m_Anzahl = anzahlAlt
					m_HasErrors = True
					m_LastErrorMessage = "Datenbank konnte nicht aktualisiert werden."
				End If
			Else
				m_IsValid = False
				m_HasErrors = True
				m_LastErrorMessage = "Kein Mitarbeiter angegeben."
			End If
		End Set
	End Property

	Public Property Buchungsjahr As Boolean
		Get
			Return m_Buchungsjahr
		End Get
		Set(value As Boolean)
			m_Buchungsjahr = value
		End Set
	End Property

	''' <summary>
	''' Default indexer: obj(tag) returns the first day of the booked period that contains tag.
	''' </summary>
	Default Public ReadOnly Property ErsterUrlaubstag(urlaubstag As Date) As Date
		Get
			Return GetErsterUrlaubstag(urlaubstag)
		End Get
	End Property

	Public ReadOnly Property HasErrors As Boolean
		Get
			Return m_HasErrors
		End Get
	End Property

	Public Property Id As Integer
		Get
			Return m_Id
		End Get
		Set(value As Integer)
			m_Id = value
			' Values of zero or below store the id but leave name, figures and error state as they
			' were.
			If m_Id > 0 Then
				' Name data must be loaded before Recalculate; SetMAData reads row 0 directly, so
				' an id with no employee row throws here.
				SetMAData()
				Recalculate()
			End If
		End Set
	End Property

	Public ReadOnly Property IsValid As Boolean
		Get
			Return m_IsValid
		End Get
	End Property

	Public Property Jahr As Integer
		Get
			Return m_Jahr
		End Get
		Set(value As Integer)
			m_Jahr = value
			' With no employee set, this only flags the "Kein Mitarbeiter angegeben." error.
			Recalculate()
		End Set
	End Property

	Public ReadOnly Property Kurz As String
		Get
			Return m_Kurz
		End Get
	End Property

	Public ReadOnly Property LastErrorMessage As String
		Get
			Return m_LastErrorMessage
		End Get
	End Property

	Public ReadOnly Property LetzterUrlaubstag(urlaubstag As Date) As Date
		Get
			Return GetLetzterUrlaubstag(urlaubstag)
		End Get
	End Property

	Public ReadOnly Property Name As String
		Get
			Return m_Name
		End Get
	End Property

	Public ReadOnly Property Rest As Integer
		Get
			Return m_Rest
		End Get
	End Property

	Public Property ShowAll As Boolean
		Get
			Return m_ShowAll
		End Get
		Set(value As Boolean)
			m_ShowAll = value
		End Set
	End Property

	Public Property Status As String
		Get
			Return m_Status
		End Get
		Set(value As String)
			m_Status = value
		End Set
	End Property

	Public Property Text As String
		Get
			Return m_Text
		End Get
		Set(value As String)
			m_Text = value
		End Set
	End Property

	Public ReadOnly Property Urlaubstermine() As DbDataSet
		Get
			' Returns Nothing until a read has succeeded, so callers check IsValid or handle
			' Nothing.
			If IsValid Then
				Return GetUrlaubstermine()
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public Property Verfall() As Date
		Get
			Return m_Verfall
		End Get
		Set(value As Date)
			m_Verfall = value
			' The new date is kept in the field even when UpdateVerfall writes nothing because
			' IsValid is false.
			Me.UpdateVerfall()
		End Set
	End Property
#End Region

#Region "Other member functions"
	''' <summary>
	''' True when the day counts as working time; each call costs one or two database round trips.
	''' </summary>
	Private Function CheckForWorktime(datum As Date) As Boolean
		Me.dbcArbeitszeit.GetParameter("@datum").ValueObject = datum
		Me.dbcArbeitszeit.GetParameter("@mit_id").ValueObject = Me.Id
		Dim result As Integer = Priderex.Common.DataConvert.ReadInteger(Me.dbcArbeitszeit.Execute())
		' -1 from the first query means no answer, so the second command's return value decides;
		' if that command fails, -1 stays and the day counts as not worked.
		If result = -1 Then
			Me.dbcCheckZeit.GetParameter("@mit_id").ValueObject = Me.Id
			Me.dbcCheckZeit.GetParameter("@datum").ValueObject = datum
			Me.dbcCheckZeit.Execute()
			If Not Me.dbcCheckZeit.HasErrors Then
				result = Me.dbcCheckZeit.RetValue
			End If
		End If
		Return (result > 0)
	End Function

	''' <summary>
	''' Starts a row for cjahr with the count of the newest earlier year: with rows for years N-3
	''' and N-2, N-2's count is copied, and the expiry comes from GetStandardVerfall.
	''' </summary>
	Private Function CopyLastEntry(cjahr As Integer) As Boolean
		Me.dbcUrlaub.CommandText = "select top 1 * from ST_MITARBEITER_URLAUB where " _
			& "MUR_JAHR < " & cjahr & " and " _
			& "MUR_MIT_ID = " & Me.Id _
			& " order by MUR_JAHR desc"
		Dim ds As New DbDataSet()
		Me.dbcUrlaub.Fill(ds.DataSet)
		If Not Me.dbcUrlaub.HasErrors AndAlso ds.Rows.Count = 1 Then
			Me.dbcUrlaub.CommandText = "insert into ST_MITARBEITER_URLAUB (MUR_MIT_ID, MUR_JAHR, MUR_ANZAHL, MUR_VERFALL) " _
				& "values (" _
				& Me.Id & ", " _
				& cjahr & ", " _
				& Priderex.Common.DataConvert.ReadInteger(ds.Rows(0).Item("MUR_ANZAHL")) & ", " _
				& Priderex.Common.DataConvert.WriteDateTime(Me.GetStandardVerfall(cjahr)) & ")"
			Me.dbcUrlaub.ExecuteNonQuery()
			Return Not Me.dbcUrlaub.HasErrors
		Else
			Me.m_HasErrors = True
			Me.m_LastErrorMessage = Me.dbcUrlaub.GetLastError.Text
			Return False
		End If
	End Function

	''' <summary>
	''' Creates the year's row with a count of 0 and the standard expiry date.
	''' </summary>
	Private Sub CreateEmptyEntry(cjahr As Integer)
		Me.dbcUrlaub.CommandText = "insert into ST_MITARBEITER_URLAUB (MUR_MIT_ID, MUR_JAHR, MUR_ANZAHL, MUR_VERFALL) " _
			& "values (" _
			& Me.Id & ", " _
			& cjahr & ", " _
			& "0, " _
			& Priderex.Common.DataConvert.WriteDateTime(Me.GetStandardVerfall(cjahr)) & ")"
		Me.dbcUrlaub.ExecuteNonQuery()
		If Me.dbcUrlaub.HasErrors Then
			Me.m_HasErrors = True
			Me.m_LastErrorMessage = Me.dbcUrlaub.GetLastError.Text
		End If
	End Sub

	''' <summary>
	''' Sets the range parameters, then uses the single-id overload for the user data and execution.
	''' </summary>
	Public Sub DeleteUrlaub(ter_id As Integer, von As Date, bis As Date)
		Me.dbcDeleteUrlaub.GetParameter("@beginn").ValueObject = von
		Me.dbcDeleteUrlaub.GetParameter("@ende").ValueObject = bis
		Me.DeleteUrlaub(ter_id)
	End Sub

	Public Sub DeleteUrlaub(ter_id As Integer)
		' The current user and login time are passed with every deletion.
		Me.dbcDeleteUrlaub.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
		Me.dbcDeleteUrlaub.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		Me.dbcDeleteUrlaub.GetParameter("@ter_id").ValueObject = ter_id
		Me.dbcDeleteUrlaub.ExecuteNonQuery()
	End Sub

	Public Function GetAnzahlTage(von As Date, bis As Date) As Integer
		' Reversed bounds are swapped so the loop always runs forward and reaches bis.
		If von > bis Then
			Dim altVon As Date = von
			von = bis
			bis = altVon
		End If
		Dim result As Integer = 0
		Dim actTag As Date
		Dim number As Integer = 0

		' Counts both ends inclusively: Monday to Friday with every day marked as working time
		' gives 5, and von = bis checks that single day.
		Do
			actTag = von.AddDays(number)
			If Me.CheckForWorktime(actTag) Then
				result += 1
			End If
			number += 1
		Loop Until actTag = bis

		Return result
	End Function

	Public Sub GetUrlaubszeitraum(tag As Date, ByRef von As Date, ByRef bis As Date)
		Dim ds As New DataSet()
		' SET DATEFIRST 1 makes Monday the first weekday for the function's weekday arithmetic.
		Me.dbcUrlaub.CommandText = "SET DATEFIRST 1; SELECT URT_VON, URT_BIS FROM dbo.UDF_GET_URLAUBSTERMINE (" & Me.Id & ", 0, 1, 0) where " & Priderex.Common.DataConvert.WriteDateTime(tag) & " BETWEEN URT_VON AND URT_BIS"
		Try
			Me.dbcUrlaub.Fill(ds)
			von = Priderex.Common.DataConvert.ReadDateTime(ds.Tables(0).Rows(0).Item(0))
			bis = Priderex.Common.DataConvert.ReadDateTime(ds.Tables(0).Rows(0).Item(1))
		Catch
			von = Date.MinValue
			bis = Date.MinValue
		End Try
	End Sub

	''' <summary>
	''' Same lookup as GetUrlaubszeitraum, but returns only the start column through ExecuteScalar.
	''' </summary>
	Private Function GetErsterUrlaubstag(urlaubstag As Date) As Date
		Me.dbcUrlaub.CommandText = "set datefirst 1; select URT_VON from dbo.UDF_GET_URLAUBSTERMINE (" & Me.Id & ", 0, 1, 0) where " & Priderex.Common.DataConvert.WriteDateTime(urlaubstag) & " between URT_VON and URT_BIS"
		Return (Priderex.Common.DataConvert.ReadDateTime(Me.dbcUrlaub.ExecuteScalar))
	End Function

	''' <summary>
	''' Same lookup, returning only the end column.
	''' </summary>
	Private Function GetLetzterUrlaubstag(urlaubstag As Date) As Date
		Me.dbcUrlaub.CommandText = "set datefirst 1; select URT_BIS from dbo.UDF_GET_URLAUBSTERMINE (" & Me.Id & ", 0, 1, 0) where " & Priderex.Common.DataConvert.WriteDateTime(urlaubstag) & " between URT_VON and URT_BIS"
		Return (Priderex.Common.DataConvert.ReadDateTime(Me.dbcUrlaub.ExecuteScalar))
	End Function

	Private Function GetStandardVerfall() As Date
		Return Me.GetStandardVerfall(Today.Year)
	End Function

	''' <summary>
	''' Keeps day and month of the configured value and moves them to the year after cjahr: a stored
	''' 30 June with cjahr Y gives 30 June of Y + 1.
	''' </summary>
	Private Function GetStandardVerfall(cjahr As Integer) As Date
		' Ich brauch den Standardverfall
		Me.dbcUrlaub.CommandText = "select AUS_WERT from ST_AUSWAHL where AUS_GRUPPE = 'Urlaub' and AUS_NAME = 'StdVerfall'"
		Dim stdVerfall As Date = Priderex.Common.DataConvert.ReadDateTime(Me.dbcUrlaub.ExecuteScalar)
		' An empty or missing setting reads as the default Date, and the fallback is 31 March of
		' cjahr + 1.
		If stdVerfall = Nothing Then
			Dim verfallDatum As Date = New Date(cjahr + 1, 3, 31)
			Me.dbcUrlaub.CommandText = "insert into ST_AUSWAHL (AUS_GRUPPE, AUS_NAME, AUS_WERT) values ('Urlaub', 'StdVerfall', " & Priderex.Common.DataConvert.WriteDate(verfallDatum) & ")"
			Return verfallDatum
		Else
			Return New Date(cjahr + 1, stdVerfall.Month, stdVerfall.Day)
		End If
	End Function

	''' <summary>
	''' Errors are flagged, but the possibly empty set is still returned.
	''' </summary>
	Private Function GetUrlaubstermine() As DbDataSet
		Dim result As DbDataSet = New DbDataSet()
		Me.dbcUrlaubstermine.GetParameter("@mit_id").ValueObject = Me.Id
		Me.dbcUrlaubstermine.GetParameter("@jahr").ValueObject = Me.Jahr
		Me.dbcUrlaubstermine.GetParameter("@alle_termine").ValueObject = Me.ShowAll
		Me.dbcUrlaubstermine.GetParameter("@als_Buchungsjahr").ValueObject = Me.Buchungsjahr
		Me.dbcUrlaubstermine.Fill(result.DataSet)
		If Me.dbcUrlaubstermine.HasErrors Then
			Me.m_HasErrors = True
			Me.m_LastErrorMessage = Me.dbcUrlaubstermine.GetLastError.Text
		End If
		Return result
	End Function

	''' <summary>
	''' Returns True when every working day from von to bis can be covered by remaining days;
	''' RecalcResturlaub runs first so MUR_REST is current.
	''' </summary>
	Private Function HasGenugUrlaub(von As Date, bis As Date) As Boolean
		Dim result As Boolean = False

		' Resturlaub neu berechnen
		Me.RecalcResturlaub()

		' Mithilfe einer Hashtable zählen
		Dim ht As Hashtable = New Hashtable
		' The hashtable maps "year" to remaining days and "year.Verfall" to that year's expiry;
		' two rows for one year would make Add throw.
		Dim ds As DataSet = New DataSet()
		Me.dbcUrlaub.CommandText = "select * from ST_MITARBEITER_URLAUB where MUR_MIT_ID = " & Me.Id
		Me.dbcUrlaub.TableName = "ST_M_U"
		Me.dbcUrlaub.Fill(ds)
		For Each row As DataRow In ds.Tables("ST_M_U").Rows
			ht.Add(row.Item("MUR_JAHR").ToString(), CInt(row.Item("MUR_REST")))
			ht.Add(row.Item("MUR_JAHR").ToString & ".Verfall", Priderex.Common.DataConvert.ReadDateTime(row.Item("MUR_VERFALL")))
		Next

		' Alle Termine durchlaufen
		Dim actDate As Date = von
		' Example: today in year Y, Y-1 has 2 days left valid until end of March, Y has 10; five
		' January working days take 2 from Y-1 and 3 from Y, so the result is True.
		Do While actDate <= bis
			' Nur die Arbeitstage betracheten
			If Me.CheckForWorktime(actDate) Then
				' Wenn das Jahr größer als aktuelles Jahr
				If actDate.Year > Today.Year Then
					' Abziehen
					If CInt(ht.Item(actDate.Year.ToString())) > 0 Then
						' Days after the current calendar year use their own year's balance first
						' and fall back to the previous year only while its expiry has not passed.
						ht.Item(actDate.Year.ToString()) = CInt(ht.Item(actDate.Year.ToString())) - 1
					Else
						' A year without a row returns Nothing from the hashtable, which CInt and
						' ReadInteger treat as zero days.
						If ht.Item((actDate.Year - 1).ToString()) IsNot Nothing Then
							If CInt(ht.Item((actDate.Year - 1).ToString())) > 0 Then
								If ht.Item((actDate.Year - 1).ToString() & ".Verfall") IsNot Nothing Then
									If CDate(ht.Item((actDate.Year - 1).ToString() & ".Verfall")) >= actDate Then 
										ht.Item((actDate.Year - 1).ToString()) = CInt(ht.Item((actDate.Year - 1).ToString())) - 1
										' Advances here because Continue Do skips the step at the
										' end of the loop.
										actDate = actDate.AddDays(1)
										Continue Do
									End If
								End If
							End If
						End If
						' Neither year could cover this day; the walk stops at the first
						' shortfall.
						result = True
						Exit Do
					End If
				Else
					' Wenn das Jahr nicht größer als aktuelles Jahr

					' Wenn der Urlaub von letztem Jahr noch nicht verfallen ist
					If ht.Item((actDate.Year - 1).ToString() & ".Verfall") IsNot Nothing AndAlso CDate(ht.Item((actDate.Year - 1).ToString() & ".Verfall")) >= actDate Then 
						' Wenn genug Urlaub da is
						If Priderex.Common.DataConvert.ReadInteger(ht.Item((actDate.Year - 1).ToString())) > 0 Then
							' Abziehen
							ht.Item((actDate.Year - 1).ToString()) = CInt(ht.Item((actDate.Year - 1).ToString())) - 1
						Else
							' Vom nächsten Jahr abziehen
							If Priderex.Common.DataConvert.ReadInteger(ht.Item(actDate.Year.ToString())) > 0 Then
								' Up to the current year, the previous year's days are spent first
								' while valid, then the day's own year.
								ht.Item(actDate.Year.ToString()) = CInt(ht.Item(actDate.Year.ToString())) - 1
							Else
								result = True
								Exit Do
							End If

						End If
					Else
						' Wenn der Urlaub von letztem Jahr nicht mehr verfügbar ist.

						' wenn genug Urlaub da is
						If Priderex.Common.DataConvert.ReadInteger(ht.Item(actDate.Year.ToString())) > 0 Then
							' Abziehen
							ht.Item(actDate.Year.ToString()) = CInt(ht.Item(actDate.Year.ToString())) - 1
						Else
							result = True
							Exit Do
						End If
					End If


				End If
			End If
			actDate = actDate.AddDays(1)
		Loop

		' result marks a shortfall, so it is negated to mean enough leave.
		Return (Not result)
	End Function

	''' <summary>
	''' With too little leave, a modal Yes/No dialog decides, so this must run where UI can be
	''' shown.
	''' </summary>
	Sub Insert(von As Date, bis As Date)
		If Me.Id > 0 Then
			Dim insertIt As Boolean
			Dim userHasGenugUrlaub As Boolean = HasGenugUrlaub(von, bis)
			If userHasGenugUrlaub Then
				insertIt = True
			Else
				Dim mitName As String = ""
				Dim mitKurz As String = ""
				Dim ds As DbDataSet = New DbDataSet
				Me.dbcUrlaub.CommandText = "select MIT_NAME, MIT_KURZ from ST_MITARBEITER where MIT_ID = " & Me.Id
				Me.dbcUrlaub.Fill(ds.DataSet)
				' Without exactly one employee row the dialog shows empty name and short code.
				If ds.Rows.Count = 1 Then
					mitName = Priderex.Common.DataConvert.ReadString(ds.Rows(0).Item("MIT_NAME"))
					mitKurz = Priderex.Common.DataConvert.ReadString(ds.Rows(0).Item("MIT_KURZ"))
				End If
				Dim result As DialogResult = MessageBox.Show("Der Mitarbeiter " & mitKurz & " - " & mitName & " hat nicht genug Resturlaub. Wollen Sie den Urlaub dennoch buchen?", "Urlaub buchen", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
				If result = System.Windows.Forms.DialogResult.Yes Then
					insertIt = True
				Else
					insertIt = False
				End If
			End If

			If insertIt Then
				Me.dbcInsertUrlaub.GetParameter("@mit_id").ValueObject = Me.Id
				Me.dbcInsertUrlaub.GetParameter("@ben_kurz").Value = DbConnection.UserName
				Me.dbcInsertUrlaub.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
				Me.dbcInsertUrlaub.GetParameter("@von").ValueObject = von
				Me.dbcInsertUrlaub.GetParameter("@bis").ValueObject = bis
				Me.dbcInsertUrlaub.GetParameter("@text").ValueObject = Me.Text
				' Booking goes through the stored command with the current user and login time;
				' the remaining days are recounted afterwards even if it failed.
				Me.dbcInsertUrlaub.ExecuteNonQuery()
				If Me.dbcInsertUrlaub.HasErrors Then
					Me.m_HasErrors = True
					Me.m_LastErrorMessage = Me.dbcInsertUrlaub.GetLastError.Text
				End If
				Me.RecalcResturlaub()
			End If
		Else
			Me.m_IsValid = False
			Me.m_HasErrors = True
			Me.m_LastErrorMessage = "Kein Mitarbeiter angegeben."
		End If
	End Sub

	''' <summary>
	''' Uses only the year passed in, not Id or Jahr.
	''' </summary>
	Public Function MAOverview(jahr As Integer) As DbDataSet
		Dim result As DbDataSet = New DbDataSet()
		Me.dbcUrlaubsUebersicht.GetParameter("@jahr").ValueObject = jahr
		Me.dbcUrlaubsUebersicht.Fill(result.DataSet)
		Return result
	End Function

	''' <summary>
	''' Fills the ByRef targets only when a row exists, so a year without data leaves the previous
	''' figures in place; with several rows the smallest count wins through the sort.
	''' </summary>
	Private Sub ReadMAData(ByRef verfallDatum As Date, ByRef anzahlTage As Integer, ByRef restTage As Integer, mit_id As Integer, ujahr As Integer)
		Me.dbcUrlaub.CommandText = "select top 1 MUR_MIT_ID, MUR_ANZAHL, MUR_VERFALL, MUR_REST from	ST_MITARBEITER_URLAUB where MUR_MIT_ID = " & mit_id & " and MUR_JAHR = " & ujahr & " order by MUR_ANZAHL ASC"
		Dim ds As New Common.DbDataSet()
		Me.dbcUrlaub.Fill(ds.DataSet)
		If Me.dbcUrlaub.HasErrors = False AndAlso ds.Rows.Count <> 0 Then
			verfallDatum = Priderex.Common.DataConvert.ReadDateTime(ds.Rows(0).Item("MUR_VERFALL"))
			anzahlTage = Priderex.Common.DataConvert.ReadInteger(ds.Rows(0).Item("MUR_ANZAHL"))
			restTage = Priderex.Common.DataConvert.ReadInteger(ds.Rows(0).Item("MUR_REST"))
			Me.m_HasErrors = False
			Me.m_LastErrorMessage = ""
			Me.m_IsValid = True
		Else
			If Me.dbcUrlaub.HasErrors Then
				Me.m_HasErrors = True
				Me.m_LastErrorMessage = Me.dbcUrlaub.GetLastError.Text
				Me.m_IsValid = False
			Else
				Me.m_HasErrors = True
				Me.m_LastErrorMessage = "Keine Urlaubsdaten für den Mitarbeiter und Jahr gefunden."
				Me.m_IsValid = False
			End If

		End If
	End Sub

	Private Sub Recalculate()
		If Me.Id > 0 Then
			Me.ReadMAData(Me.m_Verfall, Me.m_Anzahl, Me.m_Rest, Me.Id, Me.Jahr)
			' A year without a row stays valid (its bookings are listed and booked); a failed
			' read keeps the error that ReadMAData set.
			If Not Me.dbcUrlaub.HasErrors Then
				Me.m_IsValid = True
				Me.m_HasErrors = False
				Me.m_LastErrorMessage = ""
			End If
		Else
			Me.m_IsValid = False
			Me.m_HasErrors = True
			Me.m_LastErrorMessage = "Kein Mitarbeiter angegeben."
		End If
	End Sub

	''' <summary>
	''' Recounts stored remaining days only; Rest keeps its old value until Recalculate runs again,
	''' for example through Jahr.
	''' </summary>
	Public Sub RecalcResturlaub()
		Me.dbcCheckResturlaub.GetParameter("@mit_id").ValueObject = Me.Id
		Me.dbcCheckResturlaub.ExecuteNonQuery()
	End Sub

	Private Sub SetMAData()
		' Den aktuellen Mitarbeiter von der Datenbank abrufen
		Dim ds As DbDataSet = New DbDataSet()
		Me.dbcUrlaub.CommandText = "select * from ST_MITARBEITER where MIT_ID = " & Me.Id
		Me.dbcUrlaub.Fill(ds.DataSet)

		' Den Namen des akt. Mitarbeiters ermitteln
		Dim akt_ma_vorname As String = Priderex.Common.DataConvert.ReadString(ds.Rows(0).Item("MIT_VORNAME"))
		Dim akt_ma_nachname As String = Priderex.Common.DataConvert.ReadString(ds.Rows(0).Item("MIT_NACHNAME"))

		' Builds "last name, first name", or just the last name when the first name is empty.
		If akt_ma_vorname > "" Then akt_ma_nachname &= ", " & akt_ma_vorname

		' Die Werte in die lokalen Variablen kopieren.
		Me.m_Kurz = Priderex.Common.DataConvert.ReadString(ds.Rows(0).Item("MIT_KURZ"))
		Me.m_Name = akt_ma_nachname
	End Sub

	Private Function UpdateAnzahl() As Boolean
		Dim result As Boolean = True
		Me.dbcUrlaub.CommandText = "update ST_MITARBEITER_URLAUB set MUR_ANZAHL = " & Me.Anzahl & " where MUR_MIT_ID = " & Me.Id & " and MUR_JAHR = " & Me.Jahr
		' No updated row means the year has no entry yet, so one is inserted with the current
		' Verfall.
		If Me.dbcUrlaub.ExecuteNonQuery() < 1 Then
			Me.dbcUrlaub.CommandText = "insert into ST_MITARBEITER_URLAUB (MUR_MIT_ID, MUR_ANZAHL, MUR_JAHR, MUR_VERFALL) values (" & Me.Id & ", " & Me.Anzahl & ", " & Me.Jahr & ", " & Priderex.Common.DataConvert.WriteDateTime(Me.Verfall) & ")"
			Me.dbcUrlaub.ExecuteNonQuery()
			If Me.dbcUrlaub.HasErrors Then
				Me.m_HasErrors = True
				Me.m_LastErrorMessage = "Fehler bei der Datenübermittlung."
				result = False
			End If
		End If

		' False only when the insert fails; an update that touches a row counts as success.
		Return result
	End Function

	Sub UpdateUrlaub(oldTerId As Integer, neuBeginn As Date, neuEnde As Date)
		' With no employee set this returns silently, unlike Insert.
		If Me.Id > 0 Then
			Me.dbcUpdateUrlaub.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
			Me.dbcUpdateUrlaub.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
			Me.dbcUpdateUrlaub.GetParameter("@mit_id").ValueObject = Me.Id
			Me.dbcUpdateUrlaub.GetParameter("@old_ter_id").ValueObject = oldTerId
			Me.dbcUpdateUrlaub.GetParameter("@newText").ValueObject = Me.Text
			Me.dbcUpdateUrlaub.GetParameter("@newBeginn").ValueObject = neuBeginn
			Me.dbcUpdateUrlaub.GetParameter("@newEnde").ValueObject = neuEnde
			Me.dbcUpdateUrlaub.Execute()
			If Me.dbcUpdateUrlaub.HasErrors Then
				Me.m_HasErrors = True
				Me.m_LastErrorMessage = Me.dbcUpdateUrlaub.GetLastError.Text
			End If
		End If
	End Sub

	Private Sub UpdateVerfall()
		If Me.Id > 0 Then
			If Me.IsValid Then
				Me.dbcUrlaub.CommandText = "update ST_MITARBEITER_URLAUB set MUR_VERFALL = " & Priderex.Common.DataConvert.WriteDateTime(Me.Verfall) & " where MUR_MIT_ID = " & Me.Id & " and MUR_JAHR = " & Me.Jahr
				' No row for the year: UpdateAnzahl inserts one with the current count and the new
				' expiry before remaining days are recounted.
				If Me.dbcUrlaub.ExecuteNonQuery = 0 Then
					If Not Me.UpdateAnzahl() Then
						Me.m_IsValid = False
						Me.m_HasErrors = True
						Me.m_LastErrorMessage = "Fehler in der Datenübermittlung."
					Else
						Me.RecalcResturlaub()
					End If
				Else
					Me.RecalcResturlaub()
				End If
			End If
		Else
			Me.m_IsValid = False
			Me.m_HasErrors = True
			Me.m_LastErrorMessage = "Kein Mitarbeiter angegeben."
		End If
	End Sub
#End Region

End Class
