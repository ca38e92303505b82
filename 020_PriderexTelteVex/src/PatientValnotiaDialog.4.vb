' Backs a patient dialog for birthday-party bookings: on load it reads or creates the patient's
' booking record, fills the form controls from it, then looks up existing appointments for the
' party box and three activities. Controls for anything already booked are then locked.
' InitRessourcen resolves each activity's service code from settings into an id, name, duration
' and a parenthesised list of room ids, the shape that Bookable's raum argument expects.
' LoadTermine stores found appointment ids and times in fields that OnLoad reads right after it.
' BookAppointment inserts one patient appointment, and CalcPreis totals the price from the
' package, extras and meal counts on the form.
Imports Priderex.Common
Imports Priderex.TelteVex.Database

Partial Public Class PatientValnotiaDialog
    Inherits Priderex.Control.FormBase

    ''' <summary>
    ''' Patient key, used both as a command parameter value and, through ToString, inside the SQL
    ''' text in LoadTermine, so it must be set before the form loads.
    ''' </summary>
    Public Property Patient As Object

#Region " Create Termin "

    ' IST DER RAUM ZUR GEWÜNSCHTEN ZEIT FREI -> RAU_FREI

    Private Function Bookable(ByVal beginn As Date, ByVal dauer As Integer, ByVal raum As String) As Integer
        ' Zero means no free slot was found; it is also what an empty room list yields.
        Dim _result As Integer = 0
        ' With no room list there is nothing to build the IN clause from, so the query is skipped
        ' and zero is returned.
        If raum = "" Then Return _result

        ' Counts initial-schedule rows whose day key matches beginn's day and whose start equals
        ' beginn exactly. The room id must be in the list, and TER_FREI must be at least dauer. A
        ' nonzero count means at least one listed room can take the booking, e.g. raum "(3,5)",
        ' dauer 60 needs a row for room 3 or 5 with 60 or more free.
        _result = DataConvert.ReadInteger( _
            DbCommand.ExecuteScalar( _
            "SELECT COUNT(TER_RAU_ID) FROM ST_TERMIN_INIT " & _
            "WHERE TER_KEY = dbo.UDF_DATE_KEY(" & DataConvert.WriteDateTime(beginn) & ") " & _
            "AND TER_BEGINN = " & DataConvert.WriteDateTime(beginn) & " " & _
            "AND TER_RAU_ID IN " & raum & " " & _
            "AND TER_FREI >= " & dauer.ToString, True))

        ' Returns the row count, not a room id, so callers can only test it against zero.
        Return _result
    End Function

    ' TERMIN EINTRAGEN

    Private Function BookAppointment(ByVal beginn As Date, ByVal dauer As Integer, ByVal lei_id As Integer) As Integer
        ' Stays zero when the insert command reports errors, so zero signals a failed booking to
        ' the caller.
        Dim _result As Integer = 0
        ' Receives the result row of the insert command, from which the new appointment id is
        ' read.
        Dim _set As New DbDataSet

        ' Termin eintragen
        dbcInsertTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
        ' Audit values come from the current connection's user and login time.
        dbcInsertTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertTermin.GetParameter("@typ").ValueObject = TerminTyp.PATIENT
        dbcInsertTermin.GetParameter("@beginn").ValueObject = beginn
        ' The end is derived from the duration, e.g. a 14:00 start with dauer 120 gives 16:00;
        ' dauer and gesamtdauer get the same value.
        dbcInsertTermin.GetParameter("@ende").ValueObject = beginn.AddMinutes(dauer)
        dbcInsertTermin.GetParameter("@dauer").ValueObject = dauer
        dbcInsertTermin.GetParameter("@gesamtdauer").ValueObject = dauer
        dbcInsertTermin.GetParameter("@pat_id").ValueObject = Patient
        dbcInsertTermin.GetParameter("@lei_id").ValueObject = lei_id
        ' Empty staff, room and device values are passed for the new appointment, so none of these
        ' is assigned by this call.
        dbcInsertTermin.GetParameter("@new_mit_id").Value = ""
        dbcInsertTermin.GetParameter("@new_rau_id").Value = ""
        dbcInsertTermin.GetParameter("@new_ger_id").Value = ""
        ' Runs the insert and fills the set with what the command returns, which must include a
        ' ResultId column.
        dbcInsertTermin.Fill(_set.DataSet)
        If dbcInsertTermin.HasErrors = False Then
            ' The new appointment id is read from the first row of the returned set.
            _result = _set.GetInteger("ResultId")
        End If

        ' Returns the new appointment id, or zero on error.
        Return _result
    End Function

#End Region

#Region " Calc Price "

    ''' <summary>
    ''' Builds the total from package base price plus surcharges; an unknown or empty package text
    ''' adds no base price but the extras still count.
    ''' </summary>
    Private Function CalcPreis() As Decimal
        ' Accumulates every surcharge in order; e.g. Gold 149, a time wish +10, 8 children +36, 3
        ' adults +5, 2 archery +28 and shuttle +70 give 298.
        Dim _result As Decimal = 0
        ' Despite the name, holds the number of meal-set portions beyond one per child, charged at
        ' 5 each.
        Dim _erwachsene As Integer

        ' 2. Paket
        Select Case cboPaket.Text
            ' Bronze 109,- 2 Std 6 Ki 2 Er 2 (1kg)
            Case "Bronze" : _result = 109
                ' Silber 114 2 Std 4 Ki 4 E
            Case "Silber" : _result = 114
                ' Gold 149 3 Std 4 K 4 E
            Case "Gold" : _result = 149
                ' Platin 289 4 Std. 10 Ki 4 E
            Case "Platin" : _result = 289
        End Select

        ' 3. Zeitwunsch
        If cboZeitwunsch.SelectedIndex > 0 Then _result = _result + 10

        ' 4. mehr als 6 Kinder à 18,-
        If numKinder.Value > 6 Then _result = _result + (numKinder.Value - 6) * 18

        ' 5. mehr als 2 Erwachsene à 5,-
        If numErwachsene.Value > 2 Then _result = _result + (numErwachsene.Value - 2) * 5

        ' 7. zusätzliche Leistungen
        _result = _result + numBogenschiessen.Value * 14
        ' Shuttle adds 70 only for Bronze, Silber and Gold; with Platin or no package it adds
        ' nothing.
        If chkShuttle.Checked Then
            Select Case cboPaket.Text
                Case "Bronze", "Silber", "Gold" : _result = _result + 70
            End Select
        End If
        ' Supervisor option follows the same rule: 80 for the three smaller packages, nothing for
        ' Platin.
        If chkBetreuer.Checked Then
            Select Case cboPaket.Text
                Case "Bronze", "Silber", "Gold" : _result = _result + 80
            End Select
        End If

        ' Zusätzliche Essen
        _erwachsene = numEssen1.Value + numEssen2.Value + numEssen3.Value + numEssen4.Value + numEssen5.Value - numKinder.Value
        ' Only portions beyond the child count are charged; e.g. meal counts summing to 10 with 8
        ' children add 2 × 5 = 10, while 6 portions for 8 children add nothing.
        If _erwachsene > 0 Then _result = _result + (_erwachsene * 5)
        ' Meals six to ten are charged per unit at 4 each, regardless of the number of children or
        ' adults.
        _result = _result + numEssen6.Value * 4
        _result = _result + numEssen7.Value * 4
        _result = _result + numEssen8.Value * 4
        _result = _result + numEssen9.Value * 4
        _result = _result + numEssen10.Value * 4

        ' The result is not written to any control here; callers decide where it goes.
        Return _result
    End Function

#End Region

#Region " Init Ressourcen "

    ''' <summary>
    ''' Fills the per-activity id, name, duration and room-list fields for the party box and the
    ''' three activities from the database. Any lookup that returns no rows leaves that field as it
    ''' was.
    ''' </summary>
    Private Sub InitRessourcen()
        ' Service codes come from settings and must be set first, since every query below filters
        ' on them.
        LeistungPartybox = setValnotiaPartybox.GetString
        LeistungHochseilgarten = setValnotiaHochseilgarten.GetString
        LeistungKlettern = setValnotiaKlettern.GetString
        LeistungFussball = setValnotiaFussball.GetString
        ' The same query string and data set variables are reused for each lookup; a fresh set is
        ' made each time so rows from the previous lookup don't carry over.
        Dim _sql As String
        Dim _set As DbDataSet

        ' Partybox
        _sql = "SELECT LEI_ID, LEI_NAME, LEI_DAUER FROM ST_LEISTUNG WHERE LEI_STATUS = 'A' AND LEI_KURZ = " & DataConvert.WriteString(LeistungPartybox)
        ' Only an active service (status A) is taken; the first matching row supplies id, name and
        ' duration.
        _set = New DbDataSet
        If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
            IdPartybox = _set.GetInteger("LEI_ID")
            NamePartybox = _set.GetString("LEI_NAME")
            DauerPartybox = _set.GetInteger("LEI_DAUER")
        End If

        ' Hochseilgarten
        _sql = "SELECT LEI_ID, LEI_NAME, LEI_DAUER FROM ST_LEISTUNG WHERE LEI_STATUS = 'A' AND LEI_KURZ = " & DataConvert.WriteString(LeistungHochseilgarten)
        ' Same lookup as above, for the high ropes course code.
        _set = New DbDataSet
        If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
            IdHochseilgarten = _set.GetInteger("LEI_ID")
            NameHochseilgarten = _set.GetString("LEI_NAME")
            DauerHochseilgarten = _set.GetInteger("LEI_DAUER")
        End If

        ' Klettern
        _sql = "SELECT LEI_ID, LEI_NAME, LEI_DAUER FROM ST_LEISTUNG WHERE LEI_STATUS = 'A' AND LEI_KURZ = " & DataConvert.WriteString(LeistungKlettern)
        ' Same lookup, for the climbing code.
        _set = New DbDataSet
        If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
            IdKlettern = _set.GetInteger("LEI_ID")
            NameKlettern = _set.GetString("LEI_NAME")
            DauerKlettern = _set.GetInteger("LEI_DAUER")
        End If

        ' Fussball
        _sql = "SELECT LEI_ID, LEI_NAME, LEI_DAUER FROM ST_LEISTUNG WHERE LEI_STATUS = 'A' AND LEI_KURZ = " & DataConvert.WriteString(LeistungFussball)
        ' Same lookup, for the football code.
        _set = New DbDataSet
        If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
            IdFussball = _set.GetInteger("LEI_ID")
            NameFussball = _set.GetString("LEI_NAME")
            DauerFussball = _set.GetInteger("LEI_DAUER")
        End If


        ' Raum 1
        _sql = "SELECT RAU_ID FROM ST_RAUM " & _
            "INNER JOIN ST_RAUM_RAUMGRUPPE ON RAU_ID = RRG_RAU_ID " & _
            "INNER JOIN ST_RAUMGRUPPE ON RRG_RGR_ID = RGR_ID " & _
            "INNER JOIN ST_LEISTUNG ON RGR_ID = LEI_RGR_ID " & _
            "WHERE LEI_KURZ = " & DataConvert.WriteString(LeistungPartybox)
        ' Rooms are reached through room group membership: room, its groups, and the group
        ' assigned to the service.
        _set = New DbDataSet
        ' The room list is only rebuilt when rows exist, so it is never set to an empty "()".
        If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
            ' Builds a SQL IN list; e.g. rooms 3 and 5 give "(3," then "(3,5," and after trimming
            ' the last comma "(3,5)".
            RaumPartybox = "("
            For Each _r As DataRow In _set.Rows
                RaumPartybox += DataConvert.ReadInteger(_r("RAU_ID")).ToString & ","
            Next _r
            ' Trimming the trailing comma before closing keeps the list valid SQL.
            RaumPartybox = RaumPartybox.TrimEnd(","c) & ")"
        End If
        ' Raum 2
        _sql = "SELECT RAU_ID FROM ST_RAUM " & _
            "INNER JOIN ST_RAUM_RAUMGRUPPE ON RAU_ID = RRG_RAU_ID " & _
            "INNER JOIN ST_RAUMGRUPPE ON RRG_RGR_ID = RGR_ID " & _
            "INNER JOIN ST_LEISTUNG ON RGR_ID = LEI_RGR_ID " & _
            "WHERE LEI_KURZ = " & DataConvert.WriteString(LeistungHochseilgarten)
        ' Same room-list build, for high ropes.
        _set = New DbDataSet
        If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
            RaumHochseilgarten = "("
            For Each _r As DataRow In _set.Rows
                RaumHochseilgarten += DataConvert.ReadInteger(_r("RAU_ID")).ToString & ","
            Next
            ' Same closing step as for the party box list.
            RaumHochseilgarten = RaumHochseilgarten.TrimEnd(","c) & ")"
        End If
        ' Raum 3
        _sql = "SELECT RAU_ID FROM ST_RAUM " & _
            "INNER JOIN ST_RAUM_RAUMGRUPPE ON RAU_ID = RRG_RAU_ID " & _
            "INNER JOIN ST_RAUMGRUPPE ON RRG_RGR_ID = RGR_ID " & _
            "INNER JOIN ST_LEISTUNG ON RGR_ID = LEI_RGR_ID " & _
            "WHERE LEI_KURZ = " & DataConvert.WriteString(LeistungKlettern)
        ' Same room-list build, for climbing.
        _set = New DbDataSet
        If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
            RaumKlettern = "("
            For Each _r As DataRow In _set.Rows
                RaumKlettern += DataConvert.ReadInteger(_r("RAU_ID")).ToString & ","
            Next
            RaumKlettern = RaumKlettern.TrimEnd(","c) & ")"
        End If
        ' Raum 4
        _sql = "SELECT RAU_ID FROM ST_RAUM " & _
            "INNER JOIN ST_RAUM_RAUMGRUPPE ON RAU_ID = RRG_RAU_ID " & _
            "INNER JOIN ST_RAUMGRUPPE ON RRG_RGR_ID = RGR_ID " & _
            "INNER JOIN ST_LEISTUNG ON RGR_ID = LEI_RGR_ID " & _
            "WHERE LEI_KURZ = " & DataConvert.WriteString(LeistungFussball)
        ' Same room-list build, for football.
        _set = New DbDataSet
        If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
            RaumFussball = "("
            For Each _r As DataRow In _set.Rows
                RaumFussball += DataConvert.ReadInteger(_r("RAU_ID")).ToString & ","
            Next
            RaumFussball = RaumFussball.TrimEnd(","c) & ")"
        End If
    End Sub

#End Region

    Protected Overrides Function LoadLayout() As String
        ' The stored layout is looked up under the form's own Name, so renaming the form changes
        ' which layout is loaded.
        Return DbLayout.LoadLayout(Name)
    End Function

    ''' <summary>
    ''' Links the form to appointments already in the schedule. It reads calDatum and the activity
    ''' calendars, so OnLoad must set those first, and it sets the Termin, Beginn, Ende and Zeit
    ''' fields that OnLoad uses to lock controls.
    ''' </summary>
    Private Function LoadTermine() As Boolean
        Dim _sql As String
        Dim _set As DbDataSet

        ' Termin Geburtstag
        _sql = ""
        ' With a party date set, the matching appointment is searched on that day only. DATEDIFF
        ' from day 0 strips the time of TER_BEGINN so any start time on that day matches.
        If Not calDatum.Value = Nothing Then
            _sql = "SELECT TOP 1 * FROM ST_TERMIN WHERE TER_PAT_ID = " & Me.Patient.ToString & " AND CONVERT(datetime, DATEDIFF(day, 0, TER_BEGINN)) = " & DataConvert.WriteDateTime(calDatum.Value) & " AND TER_LEI_KURZ = " & DataConvert.WriteString(LeistungPartybox) & " AND TER_DELETED = 0"
            _set = New DbDataSet
            If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
                ' The party appointment's start and end bound the window used below to find
                ' activity appointments.
                TerminPartybox = _set.GetInteger("TER_ID")
                BeginnPartybox = _set.GetDateTime("TER_BEGINN")
                EndePartybox = _set.GetDateTime("TER_ENDE")
            End If

        Else
            ' Without a party date, the first non-deleted future party-box appointment of the
            ' patient is offered instead.
            _sql = "SELECT TOP 1 * FROM ST_TERMIN " & _
                "WHERE TER_PAT_ID = " & Me.Patient.ToString & " " & _
                "AND TER_BEGINN > GETDATE() " & _
                "AND TER_LEI_KURZ = " & DataConvert.WriteString(LeistungPartybox) & " " & _
                "AND TER_DELETED = 0"
            Dim _set2 As DbDataSet = New DbDataSet
            If DbCommand.Fill(_set2.DataSet, _sql, True) AndAlso _set2.Rows.Count > 0 Then
                TerminPartybox = _set2.GetInteger("TER_ID")
                BeginnPartybox = _set2.GetDateTime("TER_BEGINN")
                EndePartybox = _set2.GetDateTime("TER_ENDE")

                ' The user must confirm before the found booking is adopted.
                Dim _message = "Es wurde eine Geburtstagsbuchung am " & BeginnPartybox.ToShortDateString & " gefunden. Wollen Sie diese Buchung übernehmen?"
                ' Declining clears the party fields and returns at once, so no activity
                ' appointments are looked up either.
                If MessageBox.Show(_message, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    TerminPartybox = 0
                    BeginnPartybox = Nothing
                    EndePartybox = Nothing
                    Return True
                End If

                ' Accepting copies the booking's date into calDatum, which also enables the window
                ' lookups below.
                calDatum.Value = BeginnPartybox.Date
            End If
        End If

        ' Termin Hochseilgarten
        If Not calHochseilgarten.Value = Nothing Then
            ' An activity time already on its calendar is matched exactly against TER_BEGINN.
            _sql = "SELECT TOP 1 * FROM ST_TERMIN WHERE TER_PAT_ID = " & Me.Patient.ToString & " AND TER_BEGINN = " & DataConvert.WriteDateTime(calHochseilgarten.Value) & " AND TER_LEI_KURZ = " & DataConvert.WriteString(LeistungHochseilgarten) & " AND TER_DELETED = 0"
            _set = New DbDataSet
            If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
                TerminHochseilgarten = _set.GetInteger("TER_ID")
                ZeitHochseilgarten = _set.GetDateTime("TER_BEGINN")
            End If
        End If

        ' If no exact match was found, any high ropes appointment lying wholly inside the party's
        ' start and end is taken instead.
        If TerminHochseilgarten = 0 AndAlso Not calDatum.Value = Nothing Then
            _sql = "SELECT TOP  1 * FROM ST_TERMIN " & _
                "WHERE TER_PAT_ID = " & Me.Patient.ToString & " " & _
                "AND TER_BEGINN >= " & DataConvert.WriteDateTime(BeginnPartybox) & " " & _
                "AND TER_ENDE <= " & DataConvert.WriteDateTime(EndePartybox) & " " & _
                "AND TER_LEI_KURZ = " & DataConvert.WriteString(LeistungHochseilgarten) & " " & _
                "AND TER_DELETED = 0"
            _set = New DbDataSet
            If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
                TerminHochseilgarten = _set.GetInteger("TER_ID")
                ZeitHochseilgarten = _set.GetDateTime("TER_BEGINN")
            End If
            ' Compares against the default Date value, so only a real found time checks the box
            ' and moves the calendar.
            If ZeitHochseilgarten > Nothing Then
                chkHochseilgarten.Checked = True
                calHochseilgarten.Value = ZeitHochseilgarten
            End If
        End If

        ' Termin Klettern
        If Not calKlettern.Value = Nothing Then
            ' Same exact-time match as for high ropes, for climbing.
            _sql = "SELECT TOP 1 * FROM ST_TERMIN WHERE TER_PAT_ID = " & Me.Patient.ToString & " AND TER_BEGINN = " & DataConvert.WriteDateTime(calKlettern.Value) & " AND TER_LEI_KURZ = " & DataConvert.WriteString(LeistungKlettern) & " AND TER_DELETED = 0"
            _set = New DbDataSet
            If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
                TerminKlettern = _set.GetInteger("TER_ID")
                ZeitKlettern = _set.GetDateTime("TER_BEGINN")
            End If
        End If

        ' Same fallback search inside the party window, for climbing.
        If TerminKlettern = 0 AndAlso Not calDatum.Value = Nothing Then
            _sql = "SELECT TOP  1 * FROM ST_TERMIN " & _
                "WHERE TER_PAT_ID = " & Me.Patient.ToString & " " & _
                "AND TER_BEGINN >= " & DataConvert.WriteDateTime(BeginnPartybox) & " " & _
                "AND TER_ENDE <= " & DataConvert.WriteDateTime(EndePartybox) & " " & _
                "AND TER_LEI_KURZ = " & DataConvert.WriteString(LeistungKlettern) & " " & _
                "AND TER_DELETED = 0"
            _set = New DbDataSet
            If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
                TerminKlettern = _set.GetInteger("TER_ID")
                ZeitKlettern = _set.GetDateTime("TER_BEGINN")
            End If
            ' A found climbing time is shown and its option is checked.
            If ZeitKlettern > Nothing Then
                chkKlettern.Checked = True
                calKlettern.Value = ZeitKlettern
            End If
        End If

        ' Termin Fussball
        If Not calFussball.Value = Nothing Then
            ' Same exact-time match, for football.
            _sql = "SELECT TOP 1 * FROM ST_TERMIN WHERE TER_PAT_ID = " & Me.Patient.ToString & " AND TER_BEGINN = " & DataConvert.WriteDateTime(calFussball.Value) & " AND TER_LEI_KURZ = " & DataConvert.WriteString(LeistungFussball) & " AND TER_DELETED = 0"
            _set = New DbDataSet
            If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
                TerminFussball = _set.GetInteger("TER_ID")
                ZeitFussball = _set.GetDateTime("TER_BEGINN")
            End If
        End If

        ' Same fallback search inside the party window, for football.
        If TerminFussball = 0 AndAlso Not calDatum.Value = Nothing Then
            _sql = "SELECT TOP  1 * FROM ST_TERMIN " & _
                "WHERE TER_PAT_ID = " & Me.Patient.ToString & " " & _
                "AND TER_BEGINN >= " & DataConvert.WriteDateTime(BeginnPartybox) & " " & _
                "AND TER_ENDE <= " & DataConvert.WriteDateTime(EndePartybox) & " " & _
                "AND TER_LEI_KURZ = " & DataConvert.WriteString(LeistungFussball) & " " & _
                "AND TER_DELETED = 0"
            _set = New DbDataSet
            If DbCommand.Fill(_set.DataSet, _sql, True) AndAlso _set.Rows.Count > 0 Then
                TerminFussball = _set.GetInteger("TER_ID")
                ZeitFussball = _set.GetDateTime("TER_BEGINN")
            End If
            ' A found football time is shown and its option is checked.
            If ZeitFussball > Nothing Then
                chkFussball.Checked = True
                calFussball.Value = ZeitFussball
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Loads the patient's booking record, creating it first if missing, then copies each column
    ''' into its control. It finishes with LoadTermine and locks the parts that are already
    ''' scheduled; any load or insert failure closes the form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        ' Daten laden
        dbcSelect.GetParameter("@pat_id").ValueObject = Me.Patient
        ' The select is run a second time after an insert so the new row, with whatever the
        ' database filled in, is what the form shows.
        dbcSelect.Fill(dtsPatientValnotia.DataSet)
        If dbcSelect.HasErrors = False Then
            If dtsPatientValnotia.Rows.Count = 0 Then
                dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcInsert.GetParameter("@pat_id").ValueObject = Patient
                dbcInsert.Execute()
                If Not dbcInsert.HasErrors Then
                    dbcSelect.Fill(dtsPatientValnotia.DataSet)
                    ' A successful insert that still yields no row is reported to the user before
                    ' closing; a select error here skips the message and falls through to the
                    ' outer check.
                    If Not dbcSelect.HasErrors AndAlso dtsPatientValnotia.Rows.Count = 0 Then
                        MessageBox.Show("Es ist ein Fehler beim Anlegen der Geburtstagsbuchung aufgetreten.", Me.Text, MessageBoxButtons.OK)
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    Me.Close()
                    Exit Sub
                End If
            End If

            txtVorname.Text = dtsPatientValnotia.GetString("PJI_VORNAME")
            Dim _gebdat As Date = dtsPatientValnotia.GetDateTime("PJI_GEBURTSDATUM")
            ' Defaults to 1 when no birth date is stored.
            Dim _alter As Integer = 1
            If _gebdat > Nothing Then
                ' The birthday shown is this year's anniversary; the day is clamped to the month's
                ' length, so a 29 February birth becomes the 28th in a non-leap year.
                Dim _tag As Integer = Math.Min(_gebdat.Day, Date.DaysInMonth(Date.Now.Year, _gebdat.Month))
                Dim _date As New DateTime(Date.Now.Year, _gebdat.Month, _tag)
                calGeburtstag.Value = _date
                ' Age is the plain year difference, i.e. the age reached on this year's birthday;
                ' anything above 99 falls back to 1.
                _alter = Date.Now.Year - _gebdat.Year
                If _alter > 99 Then _alter = 1
            End If
            numAlter.Value = _alter
            ' The stored time wish is used directly as a list index, so it must stay within the
            ' combo's item count.
            cboZeitwunsch.SelectedIndex = dtsPatientValnotia.GetInteger("PJI_ZEITWUNSCH")
            calDatum.Value = dtsPatientValnotia.GetDateTime("PJI_DATUM")

            Dim _kinder As Integer = dtsPatientValnotia.GetInteger("PJI_KINDER")
            ' Counts of zero are raised to one child and one adult, so a new record never shows
            ' zero people.
            If _kinder = 0 Then _kinder = 1
            numKinder.Value = _kinder

            Dim _erwachsene As Integer = dtsPatientValnotia.GetInteger("PJI_ERWACHSENE")
            If _erwachsene = 0 Then _erwachsene = 1
            numErwachsene.Value = _erwachsene

            cboPaket.Text = dtsPatientValnotia.GetString("PJI_PAKET")
            chkShuttle.Checked = (dtsPatientValnotia.GetInteger("PJI_OPTION_SH") = 1)
            chkBetreuer.Checked = (dtsPatientValnotia.GetInteger("PJI_OPTION_JB") = 1)

            chkKlettern.Checked = (dtsPatientValnotia.GetInteger("PJI_OPTION_KL") = 1)
            If chkKlettern.Checked Then
                calKlettern.Value = dtsPatientValnotia.GetDateTime("PJI_ZEIT_KL")
                ' Only the stored time of day is kept and placed on the party date; e.g. a stored
                ' 14:30 becomes 14:30 on calDatum's day. This needs calDatum set first.
                calKlettern.Value = calDatum.Value.Date.AddHours(calKlettern.Value.Hour).AddMinutes(calKlettern.Value.Minute)
            End If

            chkHochseilgarten.Checked = (dtsPatientValnotia.GetInteger("PJI_OPTION_HS") = 1)
            If chkHochseilgarten.Checked Then
                calHochseilgarten.Value = dtsPatientValnotia.GetDateTime("PJI_ZEIT_HS")
                ' Same re-anchoring of the stored time onto the party date, for high ropes.
                calHochseilgarten.Value = calDatum.Value.Date.AddHours(calHochseilgarten.Value.Hour).AddMinutes(calHochseilgarten.Value.Minute)
            End If

            chkFussball.Checked = (dtsPatientValnotia.GetInteger("PJI_OPTION_FU") = 1)
            If chkFussball.Checked Then
                calFussball.Value = dtsPatientValnotia.GetDateTime("PJI_ZEIT_FU")
                ' Same re-anchoring, for football.
                calFussball.Value = calDatum.Value.Date.AddHours(calFussball.Value.Hour).AddMinutes(calFussball.Value.Minute)
            End If

            numBogenschiessen.Value = dtsPatientValnotia.GetInteger("PJI_OPTION_BO")
            ' Archery and meal times are loaded regardless of any option flag and only re-anchored
            ' when a time is present.
            calBogenschiessen.Value = dtsPatientValnotia.GetDateTime("PJI_ZEIT_BO")
            If Not calBogenschiessen.Value = Nothing Then
                calBogenschiessen.Value = calDatum.Value.Date.AddHours(calBogenschiessen.Value.Hour).AddMinutes(calBogenschiessen.Value.Minute)
            End If
            calEssen.Value = dtsPatientValnotia.GetDateTime("PJI_ZEIT_ES")
            If Not calEssen.Value = Nothing Then
                calEssen.Value = calDatum.Value.Date.AddHours(calEssen.Value.Hour).AddMinutes(calEssen.Value.Minute)
            End If
            ' Meals one to five feed the per-portion charge in CalcPreis, meals six to ten the
            ' per-unit charge.
            numEssen1.Value = dtsPatientValnotia.GetInteger("PJI_ESSEN_1")
            numEssen2.Value = dtsPatientValnotia.GetInteger("PJI_ESSEN_2")
            numEssen3.Value = dtsPatientValnotia.GetInteger("PJI_ESSEN_3")
            numEssen4.Value = dtsPatientValnotia.GetInteger("PJI_ESSEN_4")
            numEssen5.Value = dtsPatientValnotia.GetInteger("PJI_ESSEN_5")
            numEssen6.Value = dtsPatientValnotia.GetInteger("PJI_ESSEN_6")
            numEssen7.Value = dtsPatientValnotia.GetInteger("PJI_ESSEN_7")
            numEssen8.Value = dtsPatientValnotia.GetInteger("PJI_ESSEN_8")
            numEssen9.Value = dtsPatientValnotia.GetInteger("PJI_ESSEN_9")
            numEssen10.Value = dtsPatientValnotia.GetInteger("PJI_ESSEN_10")

            ' The stored price is shown as saved, not recalculated here.
            txtPreis.Text = dtsPatientValnotia.GetDecimal("PJI_PREIS").ToString
            txtText.Text = dtsPatientValnotia.GetString("PJI_TEXT")

            ' Runs only after every date control is filled, because LoadTermine searches by those
            ' values.
            If LoadTermine() Then
                ' A control stays editable only while no appointment exists for it; the party date
                ' and time wish lock together.
                calDatum.Enabled = TerminPartybox = 0
                cboZeitwunsch.Enabled = TerminPartybox = 0
                chkHochseilgarten.Enabled = TerminHochseilgarten = 0
                calHochseilgarten.Enabled = TerminHochseilgarten = 0
                chkKlettern.Enabled = TerminKlettern = 0
                calKlettern.Enabled = TerminKlettern = 0
                chkFussball.Enabled = TerminFussball = 0
                calFussball.Enabled = TerminFussball = 0
            Else
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

End Class
