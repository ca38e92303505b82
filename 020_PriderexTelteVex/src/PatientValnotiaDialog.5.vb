' Validates and saves a patient's event booking from this dialog. Update checks the form and the
' package rules in ValidatePaket, then checks that each selected activity fits inside the Partybox
' time window and does not overlap another. It then books any appointments not yet held,
' reconciles the price with CalcPreis and writes every field through dbcUpdate. OK and Print both
' run Update first and act only when it returns True. The date and time-wish handlers keep
' BeginnPartybox and EndePartybox as a four-hour window starting at 10:00 or 15:00 on the chosen
' date, which Update reads.
Imports Priderex.Common
Imports Priderex.TelteVex.Database

Partial Public Class PatientValnotiaDialog
	Inherits Priderex.Control.FormBase


	''' <summary>
	''' Persists the layout XML in DbLayout, keyed by the form's Name.
	''' </summary>
	Protected Overrides Sub SaveLayout(xml As String)
		DbLayout.SaveLayout(Name, xml)
	End Sub

	''' <summary>
	''' Returns True only when every check passes, every needed booking exists and the write reports
	''' no errors; each failure shows a message and returns False at the first problem. Appointment
	''' ids already booked stay in the Termin fields when a later step fails, so a retry skips those
	''' bookings.
	''' </summary>
	Private Function Update() As Boolean
		If Not Me.Validate(True) Then Return False
		If Not ValidatePaket() Then Return False
		Dim VonMin, bisMin As Integer
		' Times are compared as minutes after midnight, e.g. 15:00 becomes 900 and a four-hour
		' window ends at 1140.
		VonMin = BeginnPartybox.Hour * 60 + BeginnPartybox.Minute
		bisMin = EndePartybox.Hour * 60 + EndePartybox.Minute

		Dim Vonhs, Bishs As Integer
		Dim Vonke, Biske As Integer
		Dim Vonfu, Bisfu As Integer
		Dim Vones, Bises As Integer

		' An activity without a set time keeps 0 for both start and end, and those zeros still
		' take part in the tests below.
		Vonhs = 0 : Bishs = 0
		Vonke = 0 : Biske = 0
		Vonfu = 0 : Bisfu = 0
		Vones = 0 : Bises = 0

		' Date.MinValue marks an empty calendar. Hochseilgarten's end adds 60 minutes beyond
		' DauerHochseilgarten, e.g. start 930 with duration 90 ends at 1080, so the window and
		' overlap tests treat it as that much longer.
		If calHochseilgarten.Value > Date.MinValue Then
			Vonhs = calHochseilgarten.Value.Hour * 60 + calHochseilgarten.Value.Minute
			Bishs = Vonhs + DauerHochseilgarten + 60
		End If
		If calKlettern.Value > Date.MinValue Then
			Vonke = calKlettern.Value.Hour * 60 + calKlettern.Value.Minute
			Biske = Vonke + DauerKlettern
		End If
		If calFussball.Value > Date.MinValue Then
			Vonfu = calFussball.Value.Hour * 60 + calFussball.Value.Minute
			Bisfu = Vonfu + DauerFussball
		End If
		If chkHochseilgarten.Checked Then
			' A checked activity must start at or after VonMin and end at or before bisMin; one
			' with an empty calendar keeps start 0 and so fails here unless the window starts at
			' midnight.
			If Vonhs < VonMin Or Bishs > bisMin Then
				MessageBox.Show("Die Zeit für " & NameHochseilgarten & " liegt außerhalb der Zeit für " & NamePartybox & ".", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
			' Two intervals overlap when each starts before the other ends, so 900–960 and
			' 960–1020 do not clash. Each pair is tested once: Hochseilgarten against the other
			' two here, Klettern against Fussball below.
			If chkKlettern.Checked AndAlso Vonke < Bishs AndAlso Biske > Vonhs Then
				MessageBox.Show("Die Zeit für " & NameHochseilgarten & " überschneidet sich mit der Zeit für " & NameKlettern & ".", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
			If chkFussball.Checked AndAlso Vonfu < Bishs AndAlso Bisfu > Vonhs Then
				MessageBox.Show("Die Zeit für " & NameHochseilgarten & " überschneidet sich mit der Zeit für " & NameFussball & ".", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
		End If
		If chkKlettern.Checked Then
			If Vonke < VonMin Or Biske > bisMin Then
				MessageBox.Show("Die Zeit für " & NameKlettern & " liegt außerhalb der Zeit für " & NamePartybox & ".", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
			If chkFussball.Checked AndAlso Vonfu < Biske AndAlso Bisfu > Vonke Then
				MessageBox.Show("Die Zeit für " & NameKlettern & " überschneidet sich mit der Zeit für " & NameFussball & ".", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
		End If
		If chkFussball.Checked Then
			If Vonfu < VonMin Or Bisfu > bisMin Then
				MessageBox.Show("Die Zeit für " & NameFussball & " liegt außerhalb der Zeit für " & NamePartybox & ".", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
		End If
		' The meal counts as a 30-minute slot; its window check runs only when it starts after
		' midnight, and then it is tested against each checked activity.
		If calEssen.Value > Date.MinValue Then
			Vones = calEssen.Value.Hour * 60 + calEssen.Value.Minute
			Bises = Vones + 30
			If Vones > 0 Then
				If (Vones < VonMin Or Bises > bisMin) Then
					MessageBox.Show("Die Zeit für Essen liegt außerhalb der Zeit für " & NamePartybox & ".", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
					Return False
				End If
			End If
			If chkHochseilgarten.Checked AndAlso Vonhs < Bises AndAlso Bishs > Vones Then
				MessageBox.Show("Die Zeit für Essen überschneidet sich mit der Zeit für " & NameHochseilgarten & ".", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
			If chkKlettern.Checked AndAlso Vonke < Bises AndAlso Biske > Vones Then
				MessageBox.Show("Die Zeit für Essen überschneidet sich mit der Zeit für " & NameKlettern & ".", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
			If chkFussball.Checked AndAlso Vonfu < Bises AndAlso Bisfu > Vones Then
				MessageBox.Show("Die Zeit für Essen überschneidet sich mit der Zeit für " & NameFussball & ".", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
		End If
		' Booking starts only after all time checks pass, with Partybox first when no id is held
		' yet. BookAppointment is called only when Bookable returns a positive result for the
		' room, and a remaining 0 aborts the save.
		If TerminPartybox = 0 Then
			If Bookable(BeginnPartybox, DauerPartybox, RaumPartybox) > 0 Then TerminPartybox = BookAppointment(BeginnPartybox, DauerPartybox, IdPartybox)
			If TerminPartybox = 0 Then
				MessageBox.Show("Der Termin für " & NamePartybox & " kann nicht gebucht werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
		End If
		If chkHochseilgarten.Checked AndAlso TerminHochseilgarten = 0 Then
			' Only the calendar's time of day is kept; it is moved onto the date from calDatum
			' before booking, and this adjusted value is also what gets saved below.
			calHochseilgarten.Value = calDatum.Value.Date.AddHours(calHochseilgarten.Value.Hour).AddMinutes(calHochseilgarten.Value.Minute)
			If Bookable(calHochseilgarten.Value, DauerHochseilgarten, RaumHochseilgarten) > 0 Then TerminHochseilgarten = BookAppointment(calHochseilgarten.Value, DauerHochseilgarten, IdHochseilgarten)
			If TerminHochseilgarten = 0 Then
				MessageBox.Show("Der Termin für " & NameHochseilgarten & " kann nicht gebucht werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
		End If
		If chkKlettern.Checked AndAlso TerminKlettern = 0 Then
			calKlettern.Value = calDatum.Value.Date.AddHours(calKlettern.Value.Hour).AddMinutes(calKlettern.Value.Minute)
			If Bookable(calKlettern.Value, DauerKlettern, RaumKlettern) > 0 Then TerminKlettern = BookAppointment(calKlettern.Value, DauerKlettern, IdKlettern)
			If TerminKlettern = 0 Then
				MessageBox.Show("Der Termin für " & NameKlettern & " kann nicht gebucht werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
		End If
		If chkFussball.Checked AndAlso TerminFussball = 0 Then
			calFussball.Value = calDatum.Value.Date.AddHours(calFussball.Value.Hour).AddMinutes(calFussball.Value.Minute)
			If Bookable(calFussball.Value, DauerFussball, RaumFussball) > 0 Then TerminFussball = BookAppointment(calFussball.Value, DauerFussball, IdFussball)
			If TerminFussball = 0 Then
				MessageBox.Show("Der Termin für " & NameFussball & " kann nicht gebucht werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return False
			End If
		End If
		' An empty, unparsable or zero price falls back to the calculated one. When the entry
		' differs, Yes replaces it, No keeps it and Cancel aborts; e.g. calculated 250, entered
		' 200, No saves "200".
		Dim Preis As Decimal = CalcPreis()
		If txtPreis.Text = "" Then
			txtPreis.Text = Preis.ToString
		End If
		Dim EreignisPreis As Decimal = 0
		Try
			EreignisPreis = Decimal.Parse(txtPreis.Text)
		Catch ex As Exception
		End Try
		If EreignisPreis = 0 Then
			EreignisPreis = Preis
			txtPreis.Text = EreignisPreis.ToString
		End If
		If Preis <> EreignisPreis Then
			Dim check As DialogResult = MessageBox.Show("Der eingegebene Preis ist " & EreignisPreis.ToString & ", die gewählten Optionen haben aber einen Preis von " & Preis.ToString & ". Wollen Sie den Preis auf " & Preis.ToString & " ändern?", "Preis prüfen", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
			If check = Windows.Forms.DialogResult.Cancel Then Return False
			If check = Windows.Forms.DialogResult.Yes Then
				txtPreis.Text = Preis.ToString
			End If
		End If
		' User name and login time identify the session; btnPrint_Click passes the same pair to
		' the report.
		dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
		dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
		dbcUpdate.GetParameter("@pat_id").ValueObject = Patient
		dbcUpdate.GetParameter("@vorname").Value = txtVorname.Text

		' Stores calGeburtstag's date minus numAlter years, e.g. 2015-06-01 with age 3 gives
		' 2012-06-01.
		dbcUpdate.GetParameter("@geburtsdatum").ValueObject = calGeburtstag.Value.Date.AddYears(-CInt(numAlter.Value))
		dbcUpdate.GetParameter("@datum").ValueObject = calDatum.Value
		dbcUpdate.GetParameter("@kinder").ValueObject = numKinder.Value
		dbcUpdate.GetParameter("@erwachsene").ValueObject = numErwachsene.Value
		dbcUpdate.GetParameter("@zeitwunsch").ValueObject = cboZeitwunsch.SelectedIndex
		dbcUpdate.GetParameter("@paket").Value = cboPaket.Text
		' Checkbox options are written as the strings "1" or "0".
		If chkShuttle.Checked Then
			dbcUpdate.GetParameter("@option_sh").Value = "1"
		Else
			dbcUpdate.GetParameter("@option_sh").Value = "0"
		End If
		If chkBetreuer.Checked Then
			dbcUpdate.GetParameter("@option_jb").Value = "1"
		Else
			dbcUpdate.GetParameter("@option_jb").Value = "0"
		End If
		If chkKlettern.Checked Then
			dbcUpdate.GetParameter("@option_kl").Value = "1"
		Else
			dbcUpdate.GetParameter("@option_kl").Value = "0"
		End If
		dbcUpdate.GetParameter("@zeit_kl").ValueObject = calKlettern.Value
		If chkHochseilgarten.Checked Then
			dbcUpdate.GetParameter("@option_hs").Value = "1"
		Else
			dbcUpdate.GetParameter("@option_hs").Value = "0"
		End If
		If chkFussball.Checked Then
			dbcUpdate.GetParameter("@option_fu").Value = "1"
		Else
			dbcUpdate.GetParameter("@option_fu").Value = "0"
		End If
		dbcUpdate.GetParameter("@zeit_hs").ValueObject = calHochseilgarten.Value
		dbcUpdate.GetParameter("@zeit_kl").ValueObject = calKlettern.Value
		dbcUpdate.GetParameter("@zeit_fu").ValueObject = calFussball.Value
		dbcUpdate.GetParameter("@zeit_es").ValueObject = calEssen.Value
		dbcUpdate.GetParameter("@zeit_bo").ValueObject = calBogenschiessen.Value
		' Bogenschiessen is saved as a count from numBogenschiessen, not as a "1"/"0" flag.
		dbcUpdate.GetParameter("@option_bo").ValueObject = numBogenschiessen.Value
		dbcUpdate.GetParameter("@essen_1").ValueObject = numEssen1.Value
		dbcUpdate.GetParameter("@essen_2").ValueObject = numEssen2.Value
		dbcUpdate.GetParameter("@essen_3").ValueObject = numEssen3.Value
		dbcUpdate.GetParameter("@essen_4").ValueObject = numEssen4.Value
		dbcUpdate.GetParameter("@essen_5").ValueObject = numEssen5.Value
		dbcUpdate.GetParameter("@essen_6").ValueObject = numEssen6.Value
		dbcUpdate.GetParameter("@essen_7").ValueObject = numEssen7.Value
		dbcUpdate.GetParameter("@essen_8").ValueObject = numEssen8.Value
		dbcUpdate.GetParameter("@essen_9").ValueObject = numEssen9.Value
		dbcUpdate.GetParameter("@essen_10").ValueObject = numEssen10.Value
		' By now txtPreis holds either the user's kept entry or the calculated price, and that
		' text is what is stored.
		dbcUpdate.GetParameter("@preis").Value = txtPreis.Text
		dbcUpdate.GetParameter("@text").Value = txtText.Text
		dbcUpdate.Execute()
		' The main window's calendar is refreshed only after a write without errors, so it shows
		' the new bookings.
		If Not dbcUpdate.HasErrors Then
			MainModule.MainWindow.RefreshKalender()
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Bronze allows none of the three activities, Silber only Fussball, Gold and Platin all three;
	''' any other package text also allows none.
	''' </summary>
	Private Function ValidatePaket() As Boolean
		Dim klettern As Boolean = False
		Dim hochseil As Boolean = False
		Dim fussball As Boolean = False
		Select Case cboPaket.Text
			Case "Bronze"
			Case "Silber"
				fussball = True
			Case "Gold", "Platin"
				klettern = True
				hochseil = True
				fussball = True
		End Select
		If chkKlettern.Checked AndAlso Not klettern Then
			MessageBox.Show("Klettern ist für dieses Paket nicht möglich.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return False
		End If
		If chkHochseilgarten.Checked AndAlso Not hochseil Then
			MessageBox.Show("Hochseilgarten ist für dieses Paket nicht möglich.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return False
		End If
		If chkFussball.Checked AndAlso Not fussball Then
			MessageBox.Show("Fußball ist für dieses Paket nicht möglich.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return False
		End If
		'	Anzahl Bogenschießen darf nicht größer sein als Anzahl Kinder
		If numBogenschiessen.Value > numKinder.Value Then
			MessageBox.Show("Die Anzahl der Personen für Bogenschießen ist größer als die Anzahl der Kinder.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return False
		End If
		Return True
	End Function


	''' <summary>
	''' Fills txtPreis with CalcPreis after form validation, without saving or booking anything.
	''' </summary>
	Private Sub btnCalc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalc.Click
		If Me.Validate(True) Then
			txtPreis.Text = CalcPreis.ToString
		End If
	End Sub

	Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
		' The dialog closes with OK only after a successful save; otherwise it stays open for
		' corrections.
		If Update() Then
			DialogResult = DialogResult.OK
			Close()
		End If
	End Sub

	Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
		' Saves first so the confirmation report, keyed by user name, login time and patient id,
		' reads the current data.
		If Update() Then
			Dim fbp As ReportViewer = New ReportViewer
			fbp.Text += " - Buchungsbestätigung"
			fbp.ReportName = "BuchungValnotia.rpx"
			fbp.Parameters.Add("@BEN_KURZ", DbConnection.UserName)
			fbp.Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)
			fbp.Parameters.Add("@PAT_ID", Patient.ToString)
			fbp.Show()
		End If
	End Sub

	Private Sub calDatum_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles calDatum.ValueChanged
		' The window is reset only when the date moves to another day, so a window already on that
		' day is kept.
		If BeginnPartybox.Date <> CDate(calDatum.Value).Date Then
			If cboZeitwunsch.SelectedIndex = 1 Then
				' SelectedIndex 1 gives a 10:00 start; every other index, including -1 for no
				' selection, gives 15:00, and the end is always four hours later, e.g.
				' 15:00–19:00.
				BeginnPartybox = CDate(calDatum.Value).Date.AddHours(10)
			Else
				BeginnPartybox = CDate(calDatum.Value).Date.AddHours(15)
			End If
			EndePartybox = BeginnPartybox.AddHours(4)
		End If
	End Sub

	Private Sub cboZeitwunsch_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboZeitwunsch.SelectedIndexChanged
		' Unlike calDatum_ValueChanged, this always recomputes the window, overwriting any earlier
		' start on the same date.
		If cboZeitwunsch.SelectedIndex = 1 Then
			BeginnPartybox = CDate(calDatum.Value).Date.AddHours(10)
		Else
			BeginnPartybox = CDate(calDatum.Value).Date.AddHours(15)
		End If
		EndePartybox = BeginnPartybox.AddHours(4)
	End Sub

End Class
