' Edits one calendar and its ordered list of columns, where each column combines a staff member,
' room, device, weekday and service taken from KalenderspalteDialog. The columns live in memory in
' dtsSpalte and are shown in grdSpalte; the add, add-week, remove and move actions change only
' that data set and rebind the grid after each change. Insert and Update first write the calendar
' row and then call SaveSpalten, which deletes every stored column of the calendar and reinserts
' all in-memory rows, so IndexValue must already hold the calendar id at that point. The type sent
' to the database is recomputed by SetTyp from the hide checkbox and the columns, and LoadDialog
' maps it back onto the checkbox.
Option Explicit On
Option Strict On

Imports Priderex.Common
Imports Priderex.TelteVex.Database

Public Class KalenderDialog

	''' <summary>
	''' Read from KAL_SYSTEM in Delete; when True the calendar is refused for deletion.
	''' </summary>
	Private m_System As Boolean = False
	''' <summary>
	''' Calendar type 0 to 3, written by SetTyp before Insert or Update and read back by LoadDialog.
	''' </summary>
	Private m_Typ As Integer = 0


	Public Sub New()
		MyBase.New()
		'
		' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		'
		InitializeComponent()
		' Called directly because no TextChanged event has fired yet, so a new calendar gets its
		' title at once.
		NameChangedHandler(txtName, Nothing)
		grdSpalte.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
		' The service short-name column is shown only when setStandardleistung reports True.
		grdSpalte.RootTable.Columns("KSP_LEI_KURZ").Visible = setStandardleistung.GetBoolean()
		StartControl = txtName
	End Sub


	Private Sub AddSpalte()
		Dim dlg As New KalenderspalteDialog()
		dlg.StartPosition = FormStartPosition.Manual
		dlg.Location = GetCenter()
		If dlg.ShowDialog() = DialogResult.OK Then
			Dim row As DataRow = dtsSpalte.NewRow()
			' The new column goes after the current highest sequence, e.g. existing values 1, 2, 3
			' give 4.
			row("KSP_FOLGE") = CInt(dtsSpalte.GetMaxValue("KSP_FOLGE")) + 1
			row("KSP_MIT_ID") = dlg.Mitarbeiter
			row("KSP_RAU_ID") = dlg.Raum
			row("KSP_GER_ID") = dlg.Geraet
			row("KSP_KURZ") = dlg.Kurzname
			row("KSP_NAME") = dlg.Langname
			row("KSP_WOCHENTAG") = dlg.Wochentag
			row("KSP_TEXT") = dlg.WochentagText
			row("KSP_LEI_ID") = dlg.Leistung
			row("KSP_LEI_KURZ") = dlg.LeistungName

			dtsSpalte.Add(row)
			grdSpalte.DataSource = dtsSpalte.DataSet
			' SelectedIndex carries a KSP_FOLGE value here, the same value MoveSpalte and
			' RemoveSpalte pass on to dtsSpalte.
			grdSpalte.SelectedIndex = row("KSP_FOLGE")
		End If
	End Sub


	Private Sub AddWeek()
		Dim dlg As New KalenderspalteDialog()
		dlg.StartPosition = FormStartPosition.Manual
		dlg.Location = GetCenter()
		dlg.Wochentag = -1
		If dlg.ShowDialog() = DialogResult.OK Then
			Dim folge As Object = Nothing
			' Adds one column for each weekday 1 to 5, all sharing the dialog's staff, room,
			' device, names and service, while the weekday number and its enum text come from the
			' loop.
			For i As Integer = 1 To 5
				Dim row As DataRow = dtsSpalte.NewRow()
				' The maximum is read again on each pass, so the rows get consecutive values, e.g.
				' a maximum of 2 gives 3, 4, 5, 6, 7.
				row("KSP_FOLGE") = DataConvert.ReadInteger(dtsSpalte.GetMaxValue("KSP_FOLGE")) + 1
				row("KSP_MIT_ID") = dlg.Mitarbeiter
				row("KSP_RAU_ID") = dlg.Raum
				row("KSP_GER_ID") = dlg.Geraet
				row("KSP_KURZ") = dlg.Kurzname
				row("KSP_NAME") = dlg.Langname
				row("KSP_WOCHENTAG") = i
				row("KSP_TEXT") = CType(i, Wochentag).ToString()
				row("KSP_LEI_ID") = dlg.Leistung
				row("KSP_LEI_KURZ") = dlg.LeistungName
				dtsSpalte.Add(row)
				' Keeps the first new row's sequence so the grid selects the start of the added
				' block.
				If folge Is Nothing Then
					folge = row("KSP_FOLGE")
				End If
			Next
			grdSpalte.DataSource = dtsSpalte.DataSet
			grdSpalte.SelectedIndex = folge
		End If
	End Sub


	''' <summary>
	''' Deletes all stored columns of calendar IndexValue and returns True when the command reports
	''' no errors.
	''' </summary>
	Private Function ClearSpalten() As Boolean
		dbcClear.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcClear.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		dbcClear.GetParameter("@id").ValueObject = IndexValue
		dbcClear.Execute()
		Return Not dbcClear.HasErrors
	End Function


	''' <summary>
	''' No calendar exists yet, so the column command runs with an empty calendar id and not
	''' IndexValue before the grid is bound.
	''' </summary>
	Public Overrides Sub Create()
		dtsSpalte.Clear()
		dbcSpalte.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcSpalte.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		dbcSpalte.GetParameter("@kal_id").Value = ""
		dbcSpalte.Fill(dtsSpalte.DataSet)
		If Not dbcSpalte.HasErrors Then
			grdSpalte.DataSource = dtsSpalte.DataSet
		End If
		FillOrdner()
	End Sub


	''' <summary>
	''' Reloads the calendar to read its flags and returns False on a load error, a missing row, a
	''' system calendar or a declined prompt.
	''' </summary>
	Public Overrides Function Delete() As Boolean
		dbcLoad.GetParameter("@id").ValueObject = Me.IndexValue
		dbcLoad.Fill(dtsKalender.DataSet)
		If dbcLoad.HasErrors OrElse dtsKalender.Rows.Count = 0 Then
			Return False
		End If
		m_System = dtsKalender.GetBoolean("KAL_SYSTEM")
		If m_System Then
			MessageBox.Show("Der Kalender """ & dtsKalender.GetString("KAL_NAME") & " darf nicht gelöscht werden.", "Kalender löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return False
		ElseIf dtsKalender.GetString("KAL_STATUS") = "D" Then
			Return True
		ElseIf MessageBox.Show("Wollen Sie den Kalender """ & dtsKalender.GetString("KAL_NAME") & """ löschen?", "Kalender löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
			Return False
		End If

		dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		dbcDelete.GetParameter("@id").ValueObject = Me.IndexValue
		dbcDelete.Execute()
		If dbcDelete.HasErrors Then
			Return False
		End If

		MainWindow.RefreshTreeview("Kalender", Nothing, True)
		Return True
	End Function


	''' <summary>
	''' Appends the distinct non-empty folder names of calendars with status 'A' to the folder combo
	''' without clearing it first.
	''' </summary>
	Private Sub FillOrdner()
		Dim cmd As New DbCommand("select distinct KAL_ORDNER from ST_KALENDER where KAL_STATUS = 'A' and KAL_ORDNER > ''")
		Dim dts As New DbDataSet

		cmd.Fill(dts.DataSet)
		If Not cmd.HasErrors AndAlso dts.Rows.Count > 0 Then
			For Each row As DataRow In dts.Rows
				cboOrdner.Items.Add(DataConvert.ReadString(row("KAL_ORDNER")))
			Next
		End If
	End Sub


	Public Overrides Function Insert() As Object
		Dim dts As New DbDataSet
		dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		SetTyp()
		dbcInsert.GetParameter("@typ").ValueObject = m_Typ
		dbcInsert.GetParameter("@name").Value = txtName.Text
		dbcInsert.GetParameter("@text").Value = txtText.Text
		dbcInsert.GetParameter("@ordner").Value = cboOrdner.Text
		dts.DataSet = CType(dbcInsert.Execute(), DataSet)
		If dbcInsert.HasErrors Then
			Return Nothing
		End If
		IndexValue = dts.GetInteger("ResultId")
		If SaveSpalten() Then
			MainWindow.FillKalenderMenu()
			MainWindow.RefreshTreeview("Kalender", Nothing, True)
			Return IndexValue
		End If
		Return Nothing
	End Function


	Public Overrides Sub LoadDialog()
		FillOrdner()
		dtsKalender.Clear()
		dbcLoad.GetParameter("@id").ValueObject = Me.IndexValue
		dbcLoad.Fill(dtsKalender.DataSet)
		m_Typ = dtsKalender.GetInteger("KAL_TYP")
		' Types 1 and 2 are the ones SetTyp produces with the checkbox on, so only they check it
		' again; e.g. type 3 leaves it off.
		chkAusblenden.Checked = (m_Typ >= 1) AndAlso (m_Typ <= 2)
		txtName.Text = dtsKalender.GetString("KAL_NAME")
		txtText.Text = dtsKalender.GetString("KAL_TEXT")
		cboOrdner.Text = dtsKalender.GetString("KAL_ORDNER")
		NameChangedHandler(txtName, Nothing)

		dtsSpalte.Clear()
		dbcSpalte.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcSpalte.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		dbcSpalte.GetParameter("@kal_id").ValueObject = Me.IndexValue
		dbcSpalte.Fill(dtsSpalte.DataSet)
		If Not dbcSpalte.HasErrors Then
			grdSpalte.DataSource = dtsSpalte.DataSet
		End If
	End Sub


	Protected Overrides Function LoadLayout() As String
		Return DbLayout.LoadLayout(Me.Name)
	End Function


	''' <summary>
	''' A direction of -1 moves the selected column up and 1 moves it down; MoveValue returns the
	''' sequence value to reselect after the rebind.
	''' </summary>
	Private Sub MoveSpalte(ByVal direction As Integer)
		If grdSpalte.RowCount > 0 Then
			Dim index As Object = grdSpalte.SelectedIndex
			If index IsNot Nothing Then
				index = dtsSpalte.MoveValue(index, direction)
			End If
			grdSpalte.DataSource = dtsSpalte.DataSet
			grdSpalte.SelectedIndex = index
		End If
	End Sub


	Private Sub RemoveSpalte()
		If grdSpalte.RowCount > 0 Then
			Dim index As Object = grdSpalte.SelectedIndex
			If index IsNot Nothing Then
				' Removes the row whose KSP_FOLGE equals the selected value, then selects the
				' first row.
				dtsSpalte.RemoveValue("KSP_FOLGE", index)
				grdSpalte.DataSource = dtsSpalte.DataSet
				grdSpalte.SelectFirst()
			End If
		End If
	End Sub


	Protected Overrides Sub SaveLayout(ByVal xml As String)
		DbLayout.SaveLayout(Me.Name, xml)
	End Sub


	''' <summary>
	''' Replaces the stored columns as a whole: clears them, then inserts each in-memory row with
	''' its sequence. Only ids, weekday and sequence are sent, not the short name, long name,
	''' weekday text or service short name.
	''' </summary>
	Private Function SaveSpalten() As Boolean
		If Not ClearSpalten() Then
			Return False
		End If

		dbcInsertSpalte.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcInsertSpalte.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		dbcInsertSpalte.GetParameter("@kal_id").ValueObject = IndexValue
		For Each row As DataRow In dtsSpalte.Rows
			dbcInsertSpalte.GetParameter("@mit_id").ValueObject = row("KSP_MIT_ID")
			dbcInsertSpalte.GetParameter("@rau_id").ValueObject = row("KSP_RAU_ID")
			dbcInsertSpalte.GetParameter("@ger_id").ValueObject = row("KSP_GER_ID")
			dbcInsertSpalte.GetParameter("@wochentag").ValueObject = row("KSP_WOCHENTAG")
			dbcInsertSpalte.GetParameter("@folge").ValueObject = row("KSP_FOLGE")
			dbcInsertSpalte.GetParameter("@lei_id").ValueObject = row("KSP_LEI_ID")
			dbcInsertSpalte.Execute()
			If dbcInsertSpalte.HasErrors Then
				' On the first failing insert the columns written so far are deleted again before
				' returning False.
				ClearSpalten()
				Return False
			End If
		Next

		Return True
	End Function


	''' <summary>
	''' Checkbox on with a weekday-0 column gives 1, on without one gives 2, off with one gives 3,
	''' and off without one gives 0.
	''' </summary>
	Private Sub SetTyp()
		Dim ausblenden As Boolean = False

		For Each row As DataRow In dtsSpalte.Rows
			If DataConvert.ReadInteger(row("KSP_WOCHENTAG")) = 0 Then
				ausblenden = True
				Exit For
			End If
		Next

		If chkAusblenden.Checked Then
			If ausblenden Then
				m_Typ = 1
			Else
				m_Typ = 2
			End If
		Else
			If ausblenden Then
				m_Typ = 3
			Else
				m_Typ = 0
			End If
		End If
	End Sub


	Public Overrides Function Update() As Boolean
		dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		dbcUpdate.GetParameter("@id").ValueObject = Me.IndexValue
		SetTyp()
		dbcUpdate.GetParameter("@typ").ValueObject = m_Typ
		dbcUpdate.GetParameter("@name").Value = txtName.Text
		dbcUpdate.GetParameter("@text").Value = txtText.Text
		dbcUpdate.GetParameter("@ordner").Value = cboOrdner.Text
		dbcUpdate.Execute()
		' OrElse skips SaveSpalten when the calendar update itself failed.
		If dbcUpdate.HasErrors OrElse Not SaveSpalten() Then
			Return False
		End If

		MainWindow.RefreshTreeview("Kalender", Nothing, True)
		MainWindow.RefillKalender()
		Return True
	End Function


	''' <summary>
	''' Beyond the base checks, at least one column is required. Even when the user adds one from
	''' the prompt, False is still returned, so saving has to be started again.
	''' </summary>
	Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
		If Not MyBase.Validate(showMessage) Then
			Return False
		End If
		If dtsSpalte.Rows.Count = 0 Then
			If showMessage Then
				If MessageBox.Show("Es sind noch keine Spalten für den Kalender definiert. Klicken Sie auf OK, um jetzt eine Spalte hinzuzufügen.", Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
					AddSpalte()
				End If
				grdSpalte.Focus()
			End If
			Return False
		End If
		Return True
	End Function


	Private Sub NameChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles txtName.TextChanged
		If txtName.Text > "" Then
			Me.Text = txtName.Text & " - Kalender"
		Else
			Me.Text = "Unbenannt - Kalender"
		End If
	End Sub


	Private Sub AddSpalteHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menAdd.Click, btnAdd.Click
		AddSpalte()
	End Sub


	Private Sub AddWeekHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menAddWeek.Click, btnAddWeek.Click
		AddWeek()
	End Sub


	Private Sub RemoveSpalteHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menRemove.Click, btnRemove.Click
		RemoveSpalte()
	End Sub


	Private Sub MoveUpSpalteHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
		MoveSpalte(-1)
	End Sub


	Private Sub MoveDownSpalteHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
		MoveSpalte(1)
	End Sub

End Class
