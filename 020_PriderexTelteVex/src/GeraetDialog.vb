' Edits one device record: its short name and name, Takt, the 5in2 flag, a start time, a text, a
' weekly availability plan shown in grdPlan, and the device-group memberships in grdGeraetegruppe.
' Create prepares a blank record, and LoadDialog fills the controls for the record keyed by
' IndexValue. Insert and Update write the device row first, then UpdatePlan and
' UpdateGeraetegruppe, both of which need IndexValue set. The m_Save fields hold the last accepted
' values; the change handlers compare against them to set m_Reinit and m_Refill. These two flags
' decide whether UpdatePlan calls InitPlan and whether the main window's calendar is refilled or
' only refreshed or reloaded. Every grid rebuild goes through ResetPlan, which lays the grid out
' from m_Beginn, m_Ende and the Takt and blocks the times of the client plan.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Public Class GeraetDialog

    ''' <summary>
    ''' Reads settings into controls and the m_Save fields and registers the three plan statuses
    ''' with the grid before any record is loaded.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_Initialized = True

        ' With the shift-change setting on, the help button is removed and added again so it moves
        ' behind the shift-change button; with the setting off, the shift-change button is taken
        ' off the toolbar entirely.
        If setSchichtwechsel.GetBoolean() Then
            barCommand.Buttons.Remove(btnHelp)
            barCommand.Buttons.Add(btnHelp)
        Else
            barCommand.Buttons.Remove(btnSchichtwechsel)
        End If

        ' Setzt den Takt
        numTakt.Value = setTakt.GetInteger()
        ' Seeding m_SaveTakt from the setting means the first Leave of numTakt counts as a change
        ' only if the user moved away from the default.
        m_SaveTakt = numTakt.Value
        ' Setzt 5in2
        m_Save5in2 = chk5in2.Checked
        ' Setzt Beginn
        m_SaveBeginn = calBeginn.Value
        ' Setzt den Beginn und das Ende
        m_Beginn = setBeginn.GetDateTime()
        ' m_Beginn and m_Ende are read once here and are used unchanged by every ResetPlan; the
        ' start a user picks in calBeginn reaches the grid only as StartTime.
        m_Ende = setEnde.GetDateTime()
        SetText()
        ' Setzt den Zeitplan
        btnVerfuegbar.BackColor = setVerfuegbarColor.GetColor()
        btnNichtVerfuegbar.BackColor = setNichtVerfuegbarColor.GetColor()
        ' Cells blocked by the client plan carry Geschlossen, and cells not painted otherwise
        ' carry Verfuegbar.
        grdPlan.DefaultValue = GeraetPlanStatus.Verfuegbar
        grdPlan.BlockedValue = MandantPlanStatus.Geschlossen
        ' Geschlossen has no radio button, so its colour comes straight from a setting and its
        ' label is a fixed text.
        grdPlan.AddValue(MandantPlanStatus.Geschlossen, setGeschlossenColor.GetColor(), "Geschlossen")
        grdPlan.AddValue(GeraetPlanStatus.Verfuegbar, btnVerfuegbar.BackColor, radVerfuegbar.Text)
        grdPlan.AddValue(GeraetPlanStatus.NichtVerfuegbar, btnNichtVerfuegbar.BackColor, radNichtVerfuegbar.Text)

        grdGeraetegruppe.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
        grdGeraetegruppe.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True

        ' Initial focus goes to the short name field.
        StartControl = txtKurzname
    End Sub

    Private m_Beginn As DateTime
    Private m_Ende As DateTime
    ''' <summary>
    ''' Set by any change to the name, short name, Takt, 5in2, start or a plan colour; UpdatePlan
    ''' then calls RefillKalender instead of RefreshKalender or ReloadKalender.
    ''' </summary>
    Private m_Refill As Boolean
    ''' <summary>
    ''' Set by a change to Takt, 5in2 or start and by Insert; it makes UpdatePlan run InitPlan even
    ''' when the grid has no pending edits.
    ''' </summary>
    Private m_Reinit As Boolean
    ''' <summary>
    ''' Stays False during InitializeComponent, so chk5In2ChangedHandler ignores CheckedChanged
    ''' events raised while the designer code runs.
    ''' </summary>
    Private m_Initialized As Boolean = False
    ''' <summary>
    ''' Last accepted start; compared with calBeginn on Leave and in UpdatePlan.
    ''' </summary>
    Private m_SaveBeginn As DateTime = DateTime.MinValue
    Private m_SaveKurzname As String = ""
    Private m_SaveTakt As Integer = 0
    Private m_Save5in2 As Boolean = False
    Private m_SaveName As String = ""

    Public Overrides Property IndexValue() As Object
        Get
            Return MyBase.IndexValue
        End Get
        Set(ByVal Value As Object)
            MyBase.IndexValue = Value
            ' Only an id that reads as a positive integer enables shift change, so an unsaved
            ' device, whose value reads as 0 or less, keeps the button disabled.
            btnSchichtwechsel.Enabled = DataConvert.ReadInteger(Value) > 0
        End Set
    End Property

    Public Overrides Sub Activate()
        ' The lblTakt.Visible test makes this block run only once, because the first pass hides
        ' the label, and removing the tab page again is never attempted.
        If Config.Config.Express AndAlso lblTakt.Visible Then
            lblTakt.Visible = False
            ' Clearing Required stops the hidden Takt field from being demanded on save.
            numTakt.Required = False
            numTakt.Visible = False
            lblTakt2.Visible = False
            lblGeraetegruppe.Visible = False
            grdGeraetegruppe.Visible = False
            tabData.TabPages.Remove(tabVerfuegbarkeitszeit)
        End If
    End Sub

    Public Overrides Sub Create()
        chk5in2.Checked = set5in2.GetBoolean()
        ' A new device's plan is valid from the first day of the current year until the user picks
        ' another date.
        calTimestamp.Value = New DateTime(Today.Year, 1, 1)

        ' No IndexValue is needed here; ResetPlan only lays out the grid and the client's blocked
        ' times.
        ResetPlan()

        dtsGeraetegruppe.Clear()
        dbcGeraetegruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGeraetegruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' The new record has no id yet, so an empty device id is passed to the group query.
        dbcGeraetegruppe.GetParameter("@ger_id").Value = ""
        dbcGeraetegruppe.Fill(dtsGeraetegruppe.DataSet)
        ' The grid is bound only when the fill succeeded; on error it keeps its previous data
        ' source.
        If Not dbcGeraetegruppe.HasErrors Then
            grdGeraetegruppe.DataSource = dtsGeraetegruppe.DataSet
            grdGeraetegruppe.SelectFirst()
        End If
    End Sub

    Public Overrides Function Delete() As Boolean
        ' Feststellen, ob der Datensatz gelöscht werden kann.
        dtsGeraet.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsGeraet.DataSet)
        ' A load error or a missing row ends the delete silently with False.
        If dbcLoad.HasErrors OrElse dtsGeraet.Rows.Count = 0 Then
            Return False
        End If

        ' Vormerkungen: Inaktive Geräte können immer gelöscht werden
        If dtsGeraet.GetString("GER_STATUS") = "D" Then
            ' Status D returns True without the usage check, the confirmation or any delete
            ' command below.
            Return True
        End If

        ' Herausfinden, ob das gewünschte Gerät gelöscht werden kann
        Dim myDataSet As New DbDataSet
        dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheck.GetParameter("@id").ValueObject = IndexValue
        ' The check command reports usage through HasErrors, and its ResultText column names where
        ' the device is still used.
        dbcCheck.Fill(myDataSet.DataSet)
        If dbcCheck.HasErrors Then
            MessageBox.Show("Das Gerät """ & dtsGeraet.GetString("GER_NAME") & """ wird noch in " & myDataSet.GetString("ResultText") _
                            & " verwendet und kann daher nicht gelöscht werden.", "Gerät " & dtsGeraet.GetString("GER_KURZ") & " löschen", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        End If

        ' No is the default button, so pressing Enter does not delete.
        If MessageBox.Show("Wollen Sie das Gerät """ & dtsGeraet.GetString("GER_NAME") _
                               & """ löschen?", "Gerät " & dtsGeraet.GetString("GER_KURZ") & " löschen", _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Return False
        End If

        dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = IndexValue
        ' Calendar entries are deleted only after the device delete succeeded, with the same user
        ' and login parameters.
        dbcDelete.Execute()
        If Not dbcDelete.HasErrors Then
            dbcDeleteKalender.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcDeleteKalender.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcDeleteKalender.GetParameter("@ger_id").ValueObject = IndexValue
            dbcDeleteKalender.Execute()

            ' The calendar tree and calendar are refreshed only when the calendar delete worked;
            ' the device tree is refreshed and True is returned either way.
            If Not dbcDeleteKalender.HasErrors Then
                MainWindow.RefreshTreeview("Kalender", Nothing, True)
                MainWindow.RefillKalender()
            End If

            MainWindow.RefreshTreeview("Geräte", Nothing, True)

            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Does nothing unless the setInit setting is on; otherwise it passes the device id and the
    ''' horizon setting to dbcInit. It runs after a plan save, on reinitialisation and after a shift
    ''' change.
    ''' </summary>
    Private Sub InitPlan()
        If setInit.GetBoolean() Then
            dbcInit.GetParameter("@ger_id").ValueObject = IndexValue
            dbcInit.GetParameter("@horizont").ValueObject = setHorizont.GetInteger()
            dbcInit.Execute()
        End If
    End Sub

    Public Overrides Function Insert() As Object
        Dim datSet As New DbDataSet

        ' Einfügen
        dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsert.GetParameter("@kurz").Value = txtKurzname.Text
        dbcInsert.GetParameter("@name").Value = txtName.Text
        dbcInsert.GetParameter("@takt").ValueObject = numTakt.Value
        dbcInsert.GetParameter("@5in2").ValueObject = chk5in2.Checked
        ' The start is stored only for a non-midnight time and is moved onto 1 January 1900 so
        ' only the time of day counts; for example 07:30 on any day becomes 1900-01-01 07:30,
        ' while 00:00 sends an empty string.
        If calBeginn.Value.Hour > 0 OrElse calBeginn.Value.Minute > 0 Then
            dbcInsert.GetParameter("@beginn").ValueObject = _
                New DateTime(1900, 1, 1, calBeginn.Value.Hour, calBeginn.Value.Minute, 0)
        Else
            dbcInsert.GetParameter("@beginn").Value = ""
        End If
        dbcInsert.GetParameter("@text").Value = txtText.Text

        ' The user is asked on every insert; the default answer No stores "0".
        If MessageBox.Show("Wollen Sie das Gerät " & txtKurzname.Text & " zur Tagesansicht hinzufügen? ", "Tagesansicht", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            dbcInsert.GetParameter("@tagesansicht").Value = "1"
        Else
            dbcInsert.GetParameter("@tagesansicht").Value = "0"
        End If
        datSet.DataSet = dbcInsert.Execute()

        If Not dbcInsert.HasErrors Then
            ' Assigning IndexValue also runs the property setter, which enables shift change.
            ' m_Reinit forces InitPlan in UpdatePlan.
            IndexValue = datSet.GetInteger("ResultId")
            m_Reinit = True
            ' In insert mode UpdatePlan always writes the grid. If it or the group update fails,
            ' Nothing is returned and the tree is not refreshed.
            If UpdatePlan() AndAlso _
               UpdateGeraetegruppe() Then
                MainWindow.RefreshTreeview("Geräte", Nothing, True)
                Return IndexValue
            End If
        End If
        Return Nothing
    End Function

    Public Overrides Sub LoadDialog()
        dtsGeraet.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsGeraet.DataSet)
        txtKurzname.Text = dtsGeraet.GetString("GER_KURZ")
        txtName.Text = dtsGeraet.GetString("GER_NAME")
        numTakt.Value = dtsGeraet.GetInteger("GER_TAKT")
        chk5in2.Checked = dtsGeraet.GetBoolean("GER_5IN2")
        txtText.Text = dtsGeraet.GetString("GER_TEXT")
        SetText()
        calBeginn.Value = dtsGeraet.GetDateTime("GER_BEGINN")
        ' The m_Save fields are taken after the controls are filled, so the change handlers treat
        ' the loaded values as unchanged.
        m_SaveKurzname = txtKurzname.Text
        m_SaveTakt = numTakt.Value
        m_Save5in2 = chk5in2.Checked
        m_SaveBeginn = calBeginn.Value
        m_SaveName = txtName.Text

        ' LoadPlan must come after calBeginn and chk5in2 are set, because ResetPlan reads both.
        LoadPlan()

        dtsGeraetegruppe.Clear()
        dbcGeraetegruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGeraetegruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcGeraetegruppe.GetParameter("@ger_id").ValueObject = IndexValue
        dbcGeraetegruppe.Fill(dtsGeraetegruppe.DataSet)
        If Not dbcGeraetegruppe.HasErrors Then
            grdGeraetegruppe.DataSource = dtsGeraetegruppe.DataSet
            grdGeraetegruppe.SelectFirst()
        End If
    End Sub

    ''' <summary>
    ''' The layout is stored per form Name; SaveLayout uses the same key.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function

    Private Sub LoadPlan()
        ' ResetPlan always returns True, so the body always runs. Required is cleared only after
        ' it, because ResetPlan's call of PlanChangedHandler has just set it.
        If ResetPlan() Then
            ' Alle "gültig ab" auf optional stellen
            calTimestamp.Required = False

            ' A new record stops after the reset, leaving an empty grid and an optional valid-from
            ' date.
            If IndexValue Is Nothing Then
                Return
            End If

            dbcLoadPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcLoadPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcLoadPlan.GetParameter("@ger_id").ValueObject = IndexValue
            Dim datSet As New DataSet
            dbcLoadPlan.Fill(datSet)
            If Not dbcLoadPlan.HasErrors Then
                ' The 5in2 flag is pushed to the grid again before the loaded plan is bound.
                grdPlan.Check5In2 = chk5in2.Checked
                grdPlan.DataSource = datSet
                ' Takes the newest PLA_TIMESTAMP of this device's type-1 plan rows, cut to its
                ' date; the code below treats DateTime.MinValue as no plan saved yet.
                Dim maxTimestamp As DateTime = DataConvert.ReadDateTime(DbCommand.ExecuteScalar("select max(PLA_TIMESTAMP) from ST_PLAN where PLA_TYP = 1 and PLA_GER_ID = " & DataConvert.Write(DataConvert.ReadInteger(IndexValue)), True)).Date
                If maxTimestamp > DateTime.MinValue Then
                    ' With a saved plan, the date starts at the latest valid-from date, cannot go
                    ' before today, and can be edited only while the grid has pending changes.
                    calTimestamp.Value = maxTimestamp
                    calTimestamp.MinValue = Today
                    calTimestamp.Enabled = grdPlan.HasChanges()
                Else
                    ' Without a saved plan the valid-from date falls back to the first day of the
                    ' current year.
                    calTimestamp.Value = New DateTime(Today.Year, 1, 1)
                End If
                ' Recomputes txtStunden, which the ForceUpdate test below reads.
                SetPlanZeit()
                ' Bei vorhandenen, aber noch nie gespeicherten Zeiten muss ForceUpdate aufgerufen werden
                If maxTimestamp = DateTime.MinValue AndAlso txtStunden.Text <> "00:00" Then
                    grdPlan.ForceUpdate()
                End If
            End If
        End If
    End Sub

    Private Function ResetPlan() As Boolean
        grdPlan.Check5In2 = chk5in2.Checked
        grdPlan.Reset(m_Beginn, m_Ende, numTakt.Value)
        dbcMandantPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcMandantPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Dim datSet As New DataSet
        dbcMandantPlan.Fill(datSet)
        If Not dbcMandantPlan.HasErrors Then
            ' Blocked times come from the client plan and are not tied to this device; this step
            ' runs only when that fill succeeded.
            grdPlan.SetBlockedTimes(datSet)

            ' Runs after blocking, with Geschlossen and Verfuegbar as arguments.
            grdPlan.ReplaceNotValues(MandantPlanStatus.Geschlossen, GeraetPlanStatus.Verfuegbar)

            ' A midnight start leaves the grid's StartTime as it is, matching the empty @beginn
            ' that Insert and Update send.
            If calBeginn.Value.Hour > 0 OrElse calBeginn.Value.Minute > 0 Then
                grdPlan.StartTime = New Date(1900, 1, 1, calBeginn.Value.Hour, calBeginn.Value.Minute, 0)
            End If

            ' Called directly so txtStunden and calTimestamp follow the rebuilt grid even if the
            ' grid raises no ValuesChanged.
            PlanChangedHandler()
        End If

        ' True is returned even when the client plan fill failed.
        Return True
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub

    ''' <summary>
    ''' Sums the minutes of all Verfuegbar cells as hours:minutes; for example 450 minutes gives 7
    ''' and 30, shown as "07:30", and 6000 minutes gives "100:00", since "00" only pads to two
    ''' digits. Validate and LoadPlan compare the result with "00:00".
    ''' </summary>
    Private Sub SetPlanZeit()
        Dim minutes As Integer = grdPlan.GetValueMinutes(GeraetPlanStatus.Verfuegbar)
        Dim hours As Integer = minutes \ 60
        minutes = minutes Mod 60
        txtStunden.Text = hours.ToString("00") & ":" & minutes.ToString("00")
    End Sub

    ''' <summary>
    ''' Title is the short name plus " - Gerät", for example "X1 - Gerät", or "Unbenannt - Gerät"
    ''' when the short name is empty.
    ''' </summary>
    Private Sub SetText()
        If txtKurzname.Text > "" Then
            Text = txtKurzname.Text & " - Gerät"
        Else
            Text = "Unbenannt - Gerät"
        End If
    End Sub

    Public Overrides Function Update() As Boolean
        dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdate.GetParameter("@id").ValueObject = IndexValue
        dbcUpdate.GetParameter("@kurz").Value = txtKurzname.Text
        dbcUpdate.GetParameter("@name").Value = txtName.Text
        dbcUpdate.GetParameter("@takt").ValueObject = numTakt.Value
        dbcUpdate.GetParameter("@5in2").ValueObject = chk5in2.Checked
        ' Konvertieren nach 1900
        If calBeginn.Value.Hour > 0 OrElse calBeginn.Value.Minute > 0 Then
            dbcUpdate.GetParameter("@beginn").ValueObject = _
                New DateTime(1900, 1, 1, calBeginn.Value.Hour, calBeginn.Value.Minute, 0)
        Else
            dbcUpdate.GetParameter("@beginn").Value = ""
        End If
        dbcUpdate.GetParameter("@text").Value = txtText.Text
        dbcUpdate.Execute()
        ' Short-circuit order: the plan is written only after the device row succeeded, and the
        ' groups only after the plan.
        If Not dbcUpdate.HasErrors AndAlso _
           UpdatePlan() AndAlso _
           UpdateGeraetegruppe() Then
            ' Colours are saved as KnownColor names and only when all three steps succeeded;
            ' Insert never saves them.
            setVerfuegbarColor.SetValue(btnVerfuegbar.BackColor.ToKnownColor().ToString())
            setNichtVerfuegbarColor.SetValue(btnNichtVerfuegbar.BackColor.ToKnownColor().ToString())
            Return True
        End If
        Return False
    End Function

    Private Function UpdatePlan() As Boolean
        ' Neu initialisieren der Geräte, wenn der Takt oder der Beginn verändert wurde.
        If numTakt.Value <> m_SaveTakt OrElse _
           chk5in2.Checked <> m_Save5in2 OrElse _
           calBeginn.Value <> m_SaveBeginn Then
            ' Compares with the m_Save fields, which the change handlers update after each
            ' accepted change.
            m_Reinit = True
        End If
        ' When editing with no grid edits, nothing is written: InitPlan runs only if m_Reinit is
        ' set, and the calendar is refilled or just refreshed.
        If Not grdPlan.HasChanges() AndAlso Not InsertMode Then
            If m_Reinit Then
                ' Reinitialisieren der Geräte, da der Takt oder der Beginn verändert wurde.
                InitPlan()
            End If
            If m_Refill Then
                ' Neu auffüllen des Kalenders, um die Geräte sichtbar zu machen.
                MainWindow.RefillKalender()
            Else
                MainWindow.RefreshKalender()
            End If
            Return True
        End If

        ' UPDATE AND INSERT
        Dim datTable As DataTable = grdPlan.GetValues()
        ' The clear and the row inserts both use calTimestamp as the valid-from date; a failure at
        ' any step calls Rollback on dbcInsertPlan and returns False.
        dbcInsertPlan.BeginTransaction()
        dbcClearPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClearPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClearPlan.GetParameter("@ger_id").ValueObject = IndexValue
        dbcClearPlan.GetParameter("@timestamp").ValueObject = calTimestamp.Value
        dbcClearPlan.Execute()
        If dbcClearPlan.HasErrors Then
            dbcInsertPlan.Rollback()
            Return False
        End If

        dbcInsertPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' One Guid is made per save and shared by every row inserted in this loop.
        dbcInsertPlan.GetParameter("@guid").ValueObject = Guid.NewGuid()
        dbcInsertPlan.GetParameter("@ger_id").ValueObject = IndexValue
        dbcInsertPlan.GetParameter("@timestamp").ValueObject = calTimestamp.Value
        ' Only the per-row parameters change inside the loop; user, login, guid, device and
        ' timestamp stay as set above.
        For Each dr As DataRow In datTable.Rows
            dbcInsertPlan.GetParameter("@wochentag").ValueObject = CType(dr.Item("PLA_WOCHENTAG"), Integer)
            dbcInsertPlan.GetParameter("@beginn").ValueObject = CType(dr.Item("PLA_BEGINN"), DateTime)
            dbcInsertPlan.GetParameter("@ende").ValueObject = CType(dr.Item("PLA_ENDE"), DateTime)
            Dim value As Integer = CInt(dr.Item("PLA_WERT"))
            dbcInsertPlan.GetParameter("@wert").ValueObject = value
            ' The status text is the enum name of PLA_WERT; a value equal to
            ' GeraetPlanStatus.Verfuegbar is stored as "Verfuegbar".
            dbcInsertPlan.GetParameter("@status").Value = CType(value, GeraetPlanStatus).ToString()
            dbcInsertPlan.Execute()
            ' Returning here skips AcceptChanges, so the grid keeps its edits and HasChanges stays
            ' True for a retry.
            If dbcInsertPlan.HasErrors Then
                dbcInsertPlan.Rollback()
                Return False
            End If
        Next

        dbcInsertPlan.Commit()
        ' After the commit the grid's edits count as saved, so HasChanges becomes False.
        grdPlan.AcceptChanges()
        ' Neu initialisieren
        InitPlan()

        ' After a written plan the unchanged-data path uses ReloadKalender, not RefreshKalender.
        If m_Refill Then
            ' Neu auffüllen des Kalenders, um die Geräte sichtbar zu machen.
            MainWindow.RefillKalender()
        Else
            MainWindow.ReloadKalender()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Replaces all memberships: clears the device's groups, inserts each row of dtsGeraetegruppe
    ''' whose CheckMember is true, then runs the dbcCheckLeistung check with the login key.
    ''' </summary>
    Private Function UpdateGeraetegruppe() As Boolean
        dbcClear.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClear.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClear.GetParameter("@id").ValueObject = IndexValue
        dbcClear.Execute()
        If dbcClear.HasErrors Then Return False

        ' Schleife über alle Zeilen
        dbcInsertGeraetegruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        ' These parameters are set once; only @ggr_id changes per row.
        dbcInsertGeraetegruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertGeraetegruppe.GetParameter("@ger_id").ValueObject = IndexValue
        For Each dr As DataRow In dtsGeraetegruppe.Rows
            ' Einfügen aller markierten Gerätegruppen
            If DataConvert.ReadBoolean(dr("CheckMember")) Then
                ' Rows come from dtsGeraetegruppe, which GeraetegruppeCellChangedHandler keeps in
                ' step with the grid's check boxes.
                dbcInsertGeraetegruppe.GetParameter("@ggr_id").ValueObject = dr("GGR_ID")
                dbcInsertGeraetegruppe.Execute()
                If dbcInsertGeraetegruppe.HasErrors Then
                    ' On a failed insert the clear command runs again with the same parameters
                    ' before False is returned.
                    dbcClear.Execute()
                    Return False
                End If
            End If
        Next

        ' Its outcome becomes the method's result, so Update and Insert fail when this check
        ' reports errors.
        dbcCheckLeistung.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
        dbcCheckLeistung.Execute()
        Return Not dbcCheckLeistung.HasErrors
    End Function

    Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
        If Not MyBase.Validate(showMessage) Then
            Return False
        End If

        ' Express mode skips both the hours and the group checks, since Activate hides those
        ' controls.
        If Config.Config.Express Then
            Return True
        End If

        ' Muss Arbeitszeit angegeben werden?
        If txtStunden.Text = "00:00" Then
            ' With showMessage False, zero availability always fails; with it True, the user may
            ' save anyway, and No is the default.
            If showMessage Then
                If MessageBox.Show("Sie haben noch keine Verfügbarkeitszeiten für das Gerät eingegeben. Wollen Sie das Gerät dennoch speichern?", _
                                   "Verfügbarkeitszeit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    ' Switches to the tab that holds txtStunden so the user lands on the plan.
                    ControlBase.ActivateTabPage(txtStunden)
                    Return False
                End If
            Else
                Return False
            End If
        End If

        ' Muss eine Gerätegruppe angegeben werden?
        If Not DataConvert.ReadBoolean(dtsGeraetegruppe.GetMaxValue("CheckMember")) Then
            ' A False maximum of CheckMember is treated as no group being checked, with the same
            ' ask-or-fail rule as the hours check.
            If showMessage Then
                If MessageBox.Show("Sie haben noch keine Gerätegruppe für das Gerät angegeben. Wollen Sie das Gerät dennoch speichern?", _
                                   "Gerätegruppe", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    grdGeraetegruppe.Focus()
                    Return False
                End If
            Else
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs on Leave, not on every change, so the plan is rebuilt once per edit of the start.
    ''' </summary>
    Private Sub BeginnChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles calBeginn.Leave
        ' The flags are set before the question, so they stay set even if the user declines.
        If calBeginn.Value <> m_SaveBeginn Then
            m_Reinit = True
            m_Refill = True
            ' The user is asked only when there are unsaved grid edits; otherwise the change is
            ' taken silently.
            If grdPlan.HasChanges() AndAlso _
                MessageBox.Show("Durch die Änderung des Beginns gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & _
                                "Wollen Sie den Beginn dennoch ändern?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                ' Declining restores the last accepted start and leaves the grid as it is.
                calBeginn.Value = m_SaveBeginn
                Return
            End If
            m_SaveBeginn = calBeginn.Value
            ' Rebuilds the grid with the new start and reloads the saved plan, discarding unsaved
            ' grid edits.
            LoadPlan()
        End If
    End Sub

    ''' <summary>
    ''' Takt input is disabled while 5in2 is checked.
    ''' </summary>
    Private Sub chk5In2ChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles chk5in2.CheckedChanged
        numTakt.Enabled = Not chk5in2.Checked
        ' Restoring the value on No raises this event again, but it then equals m_Save5in2, so
        ' only the Takt enabling runs.
        If m_Initialized AndAlso chk5in2.Checked <> m_Save5in2 Then
            m_Reinit = True
            m_Refill = True
            If grdPlan.HasChanges() AndAlso _
                MessageBox.Show("Durch die Änderung des Taktes gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & _
                                "Wollen Sie den Takt dennoch ändern?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                chk5in2.Checked = m_Save5in2
                Return
            End If
            m_Save5in2 = chk5in2.Checked
            LoadPlan()
        End If
    End Sub

    ''' <summary>
    ''' ImageIndex 3 marks the shift-change button. Toolbar items that are not buttons fail the
    ''' cast, and the InvalidCastException is caught and ignored.
    ''' </summary>
    Private Sub CommandButtonClickHandler(ByVal sender As Object, ByVal e As DotNetWidgets.DotNetToolbarItemClickEventArgs) Handles barCommand.ButtonClick
        Try
            Select Case CType(e.Button, DotNetWidgets.DotNetToolbarButtonItem).ImageIndex
                Case 3 ' Schichtwechsel
                    Using dialog As New PlanSchichtwechselDialog()
                    dialog.TopMost = Me.TopMost
                    dialog.Text = Me.Text & " (Schichtwechsel)"
                    dialog.StartPosition = FormStartPosition.Manual
                    dialog.Location = Me.GetCenter()
                    dialog.Geraet = IndexValue
                    ' On OK the plan is reinitialised at once. InitPlan does not read m_Reinit,
                    ' and the flag ends False, which also clears any earlier request for the next
                    ' UpdatePlan.
                    If dialog.ShowDialog() = DialogResult.OK Then
                        m_Reinit = True
                        InitPlan()
                        m_Reinit = False
                    End If
                    End Using
            End Select
        Catch ex As InvalidCastException
        End Try
    End Sub

    ''' <summary>
    ''' m_SaveKurzname is not updated here, so every keystroke that leaves the text different from
    ''' the loaded value sets m_Refill again and retitles the form.
    ''' </summary>
    Private Sub KurzChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles txtKurzname.TextChanged
        If txtKurzname.Text <> m_SaveKurzname Then
            m_Refill = True
            SetText()
        End If
    End Sub

    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
        If ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "w"c
                    ' Alt+w acts only when shift change is configured and the button is enabled,
                    ' meaning the device has a positive id. The synthetic click relies on the
                    ' button's ImageIndex being 3.
                    If setSchichtwechsel.GetBoolean AndAlso btnSchichtwechsel.Enabled Then
                        CommandButtonClickHandler(Me, New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnSchichtwechsel))
                        Return True
                    End If
            End Select
        End If
        Return MyBase.ProcessDialogChar(charCode)
    End Function

    ''' <summary>
    ''' Same pattern as BeginnChangedHandler; the rebuilt grid uses the new Takt as the slot size in
    ''' grdPlan.Reset.
    ''' </summary>
    Private Sub TaktChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles numTakt.Leave
        If numTakt.Value <> m_SaveTakt Then
            m_Reinit = True
            m_Refill = True
            If grdPlan.HasChanges() AndAlso _
                MessageBox.Show("Durch die Änderung des Taktes gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & _
                                "Wollen Sie den Takt dennoch ändern?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                numTakt.Value = m_SaveTakt
                Return
            End If
            m_SaveTakt = numTakt.Value
            LoadPlan()
        End If
    End Sub

    ''' <summary>
    ''' m_SaveName follows every edit, so each change sets m_Refill once per keystroke.
    ''' </summary>
    Private Sub NameChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles txtName.TextChanged
        If txtName.Text <> m_SaveName Then
            m_Refill = True
            m_SaveName = txtName.Text
        End If
    End Sub

    ''' <summary>
    ''' Runs for grid edits and from ResetPlan; any change makes the valid-from date editable and
    ''' required.
    ''' </summary>
    Private Sub PlanChangedHandler() Handles grdPlan.ValuesChanged
        SetPlanZeit()
        calTimestamp.Enabled = True
        calTimestamp.Required = True
    End Sub

    Private Sub radVerfuegbar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radVerfuegbar.CheckedChanged
        grdPlan.NewValue = GeraetPlanStatus.Verfuegbar
    End Sub

    ''' <summary>
    ''' Opens the colour picker just below the button. The new colour reaches the grid at once but
    ''' is written to the setting only by a successful Update.
    ''' </summary>
    Private Sub btnVerfuegbar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVerfuegbar.Click
        Dim dialog As New Priderex.Control.ColorDialog()
        dialog.TopMost = Me.TopMost
        dialog.SelectedColor = btnVerfuegbar.BackColor
        dialog.StartPosition = FormStartPosition.Manual
        dialog.Location = grpSettings.PointToScreen(New Point(btnVerfuegbar.Left, btnVerfuegbar.Bottom))
        ' Dirty marks the form as changed even though no data field changed.
        If dialog.ShowDialog() = DialogResult.OK Then
            Dirty = True
            btnVerfuegbar.BackColor = dialog.SelectedColor
            grdPlan.SetValue(GeraetPlanStatus.Verfuegbar, btnVerfuegbar.BackColor, radVerfuegbar.Text)
            m_Refill = True
        End If
    End Sub

    Private Sub radNichtVerfuegbar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radNichtVerfuegbar.CheckedChanged
        grdPlan.NewValue = GeraetPlanStatus.NichtVerfuegbar
    End Sub

    Private Sub btnNichtVerfuegbar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNichtVerfuegbar.Click
        Dim dialog As New Priderex.Control.ColorDialog()
        dialog.TopMost = Me.TopMost
        dialog.SelectedColor = btnNichtVerfuegbar.BackColor
        dialog.StartPosition = FormStartPosition.Manual
        dialog.Location = grpSettings.PointToScreen(New Point(btnNichtVerfuegbar.Left, btnNichtVerfuegbar.Bottom))
        If dialog.ShowDialog() = DialogResult.OK Then
            Dirty = True
            btnNichtVerfuegbar.BackColor = dialog.SelectedColor
            grdPlan.SetValue(GeraetPlanStatus.NichtVerfuegbar, btnNichtVerfuegbar.BackColor, radNichtVerfuegbar.Text)
            m_Refill = True
        End If
    End Sub

    ''' <summary>
    ''' Copies a toggled check box into the dataset row found by GGR_ID, which UpdateGeraetegruppe
    ''' and Validate read.
    ''' </summary>
    Private Sub GeraetegruppeCellChangedHandler(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdGeraetegruppe.CellValueChanged
        If e.Column.Key = "CheckMember" Then
            Dim value As Boolean = DataConvert.ReadBoolean(grdGeraetegruppe.GetValue("CheckMember"))
            ' Positions dtsGeraetegruppe on the row whose GGR_ID matches the current grid row
            ' before writing.
            dtsGeraetegruppe.IndexValue = grdGeraetegruppe.GetValue("GGR_ID")
            dtsGeraetegruppe.SetValue("CheckMember", value)
        End If
    End Sub

End Class
