' Edits one room record: its master data, a weekly availability plan in grdPlan and its room-group
' memberships. A new room starts in Create, an existing one in LoadDialog, and both run ResetPlan;
' LoadPlan then adds the stored plan rows and their validity date. Insert and Update write the
' room first and then call UpdatePlan and UpdateRaumgruppe, which read the grid and dtsRaumgruppe.
' The change handlers compare the controls with the m_Save* snapshots to set m_Reinit and
' m_Refill. Those two flags decide whether InitPlan runs and whether the main window's calendar is
' refilled or only refreshed after a save.
Imports Priderex.Control
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Janus.Windows.GridEX
Imports Priderex.Common.DataConvert

''' <summary>
''' The dialog base class drives the overridden Create, LoadDialog, Insert, Update, Delete and
''' Validate members; IndexValue holds the room id and is Nothing until a room is loaded or
''' inserted.
''' </summary>
Public Class RaumDialog
    Inherits DialogBase

    ''' <summary>
    ''' m_Beginn and m_Ende come from settings in the constructor and are the fixed time bounds
    ''' handed to grdPlan.Reset on every plan rebuild.
    ''' </summary>
    Private m_Beginn As DateTime
    Private m_Ende As DateTime
    ''' <summary>
    ''' When True, a save ends with MainWindow.RefillKalender instead of RefreshKalender or
    ''' ReloadKalender; names, short name, colours, start time, 5in2 and takt changes set it.
    ''' </summary>
    Private m_Refill As Boolean
    ''' <summary>
    ''' Set when takt, 5in2 or start time differ from their snapshots; UpdatePlan also sets it
    ''' itself from the same comparison.
    ''' </summary>
    Private m_Reinit As Boolean
    ''' <summary>
    ''' Stays False while InitializeComponent runs, so chk5in2 CheckedChanged events raised by the
    ''' designer code are ignored by chk5In2ChangedHandler.
    ''' </summary>
    Private m_Initialized As Boolean = False
    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_Initialized = True
        ' With the Schichtwechsel setting on, removing and re-adding btnHelp moves it to the end
        ' of the toolbar, after the Schichtwechsel button; with it off, the Schichtwechsel button
        ' is dropped from the toolbar.
        If setSchichtwechsel.GetBoolean Then
            barCommand.Buttons.Remove(btnHelp)
            barCommand.Buttons.Add(btnHelp)
        Else
            barCommand.Buttons.Remove(btnSchichtwechsel)
        End If
        ' The snapshots start from the control values so that the Leave and CheckedChanged
        ' handlers see no change until the user edits a field.
        numTakt.Value = setTakt.GetInteger
        m_SaveTakt = numTakt.Value
        m_Save5in2 = chk5in2.Checked
        m_SaveBeginn = calBeginn.Value
        m_Beginn = setBeginn.GetDateTime
        m_Ende = setEnde.GetDateTime
        SetText()

        ' The colour buttons show the configured colours, and the same colours are registered with
        ' the grid below, so each plan status is drawn in its button's colour.
        btnVerfuegbar.BackColor = setVerfuegbarColor.GetColor
        btnNichtVerfuegbar.BackColor = setNichtVerfuegbarColor.GetColor
        ' Empty cells take Verfuegbar and blocked cells take Geschlossen; Geschlossen uses a fixed
        ' caption, while the other two statuses take their radio-button captions.
        grdPlan.DefaultValue = RaumPlanStatus.Verfuegbar
        grdPlan.BlockedValue = RaumPlanStatus.Geschlossen
        grdPlan.AddValue(RaumPlanStatus.Geschlossen, setGeschlossenColor.GetColor, "Geschlossen")
        grdPlan.AddValue(RaumPlanStatus.Verfuegbar, btnVerfuegbar.BackColor, radVerfuegbar.Text)
        grdPlan.AddValue(RaumPlanStatus.NichtVerfuegbar, btnNichtVerfuegbar.BackColor, radNichtVerfuegbar.Text)
        grdRaumgruppe.AllowAddNew = InheritableBoolean.False
        grdRaumgruppe.AllowEdit = InheritableBoolean.True
        StartControl = txtKurzname
    End Sub

    ''' <summary>
    ''' Snapshot of chk5in2 compared in chk5In2ChangedHandler and UpdatePlan; it is taken from the
    ''' constructor, LoadDialog or the last accepted change.
    ''' </summary>
    Private m_Save5in2 As Boolean
#Region "DataCommand"
    Public Overrides Property IndexValue() As Object
        Get
            Return MyBase.IndexValue
        End Get
        Set(ByVal Value As Object)
            MyBase.IndexValue = Value
            ' The Schichtwechsel button is enabled only for a positive room id, so an unsaved room
            ' cannot open it; Insert goes through this setter once the new id is known.
            btnSchichtwechsel.Enabled = ReadInteger(Value) > 0
        End Set
    End Property
    Public Overrides Sub Activate()
        ' The lblTakt.Visible check lets this block run once: after the first pass the label is
        ' hidden, so repeated activations do not remove the tab page again.
        If Config.Config.Express AndAlso lblTakt.Visible Then
            lblTakt.Visible = False
            numTakt.Required = False
            numTakt.Visible = False
            lblTakt2.Visible = False
            lblRaumgruppe.Visible = False
            grdRaumgruppe.Visible = False
            tabData.TabPages.Remove(tabVerfuegbarkeitszeit)
        End If
    End Sub
    Public Overrides Sub Create()
        chk5in2.Checked = set5in2.GetBoolean
        ' Defaults for a new room: 5in2 from settings and a plan validity date of January 1 of the
        ' current year.
        calTimestamp.Value = New DateTime(Today.Year, 1, 1)

        ' Plan laden
        ResetPlan()

        ' Raumgruppe aufbauen

        dtsRaumgruppe.Clear()

        dbcRaumgruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcRaumgruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' An empty room id loads the group list for a room with no stored memberships.
        dbcRaumgruppe.GetParameter("@rau_id").Value = ""
        dbcRaumgruppe.Fill(dtsRaumgruppe.DataSet)

        If Not dbcRaumgruppe.HasErrors Then
            grdRaumgruppe.DataSource = dtsRaumgruppe.DataSet
            grdRaumgruppe.SelectFirst()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the room may be removed, either because its status is "D" or after a
    ''' confirmed, error-free dbcDelete.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim Abfrage As DbDataSet

        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsRaum.DataSet)
        ' Reloading the row supplies the status and the names used in the messages below; a
        ' missing row or load error aborts without a message.
        If dbcLoad.HasErrors OrElse dtsRaum.Rows.Count = 0 Then
            Return False
        End If

        ' Wenn Raum noch nie oder nicht mehr aktiv --> loeschen, ohne in
        ' anderen Tabellen zu pruefen
        If dtsRaum.GetString("RAU_STATUS") = "D" Then
            ' Status "D" returns True at once, with no usage check, no confirmation and no
            ' dbcDelete call.
            Return True
        End If

        Abfrage = New DbDataSet

        dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheck.GetParameter("@id").ValueObject = IndexValue
        dbcCheck.Fill(Abfrage.DataSet)

        ' The usage check signals "still in use" through HasErrors, and its result set supplies
        ' the ResultText naming where the room is used.
        If dbcCheck.HasErrors Then
            MessageBox.Show("Der Raum """ & dtsRaum.GetString("RAU_NAME") & _
                            """ wird noch in " & Abfrage.GetString("ResultText") & _
                            " verwendet und kann daher nicht gelöscht werden.", _
                            "Raum " & dtsRaum.GetString("RAU_KURZ") & " löschen", _
                            MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        End If

        ' The default button is No, so pressing Enter cancels the delete.
        If MessageBox.Show("Wollen Sie den Raum """ & dtsRaum.GetString("RAU_NAME") & _
                           """ löschen?", "Raum " & dtsRaum.GetString("RAU_KURZ") & _
                           " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
            Return False
        End If

        dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = IndexValue
        dbcDelete.Execute()

        If dbcDelete.HasErrors Then
            Return False
        End If

        ' Kalender entfernen
        dbcDeleteKalender.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDeleteKalender.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDeleteKalender.GetParameter("@rau_id").ValueObject = IndexValue
        dbcDeleteKalender.Execute()

        ' The calendar tree and calendar are refreshed only when the calendar delete succeeded;
        ' the rooms tree is refreshed and True returned even if that delete failed.
        If Not dbcDeleteKalender.HasErrors Then
            MainWindow.RefreshTreeview("Kalender", Nothing, True)
            MainWindow.RefillKalender()
        End If

        MainWindow.RefreshTreeview("Räume", Nothing, True)

        Return True
    End Function
    ''' <summary>
    ''' Snapshots taken in LoadDialog and updated by the handlers; the change handlers compare
    ''' against them to spot real edits.
    ''' </summary>
    Private m_SaveKurzname As String = ""
    Private m_SaveTakt As Integer = 0
    Private m_SaveBeginn As Date = DateTime.MinValue
    Private m_SaveName As String = ""
    ''' <summary>
    ''' Runs dbcInit for the room over the configured horizon, but only when the init setting is on;
    ''' it does not read m_Reinit.
    ''' </summary>
    Private Sub InitPlan()
        If setInit.GetBoolean Then
            dbcInit.GetParameter("@rau_id").ValueObject = IndexValue
            dbcInit.GetParameter("@horizont").ValueObject = setHorizont.GetInteger
            dbcInit.Execute()
        End If
    End Sub

    ''' <summary>
    ''' Returns the new room id, or Nothing when the insert, the plan save or the group save fails.
    ''' </summary>
    Public Overrides Function Insert() As Object
        Dim Abfrage As New DbDataSet

        dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsert.GetParameter("@kurz").Value = txtKurzname.Text
        dbcInsert.GetParameter("@name").Value = txtName.Text
        dbcInsert.GetParameter("@takt").ValueObject = numTakt.Value
        dbcInsert.GetParameter("@5in2").ValueObject = chk5in2.Checked
        ' A start time of exactly midnight is sent as an empty value; any other time is sent on
        ' the date 1900-01-01, e.g. 07:30 becomes 1900-01-01 07:30.
        If calBeginn.Value.Hour > 0 OrElse calBeginn.Value.Minute > 0 Then
            dbcInsert.GetParameter("@beginn").ValueObject = New DateTime(1900, 1, 1, calBeginn.Value.Hour, calBeginn.Value.Minute, 0)
        Else
            dbcInsert.GetParameter("@beginn").Value = ""
        End If
        dbcInsert.GetParameter("@text").Value = txtText.Text
        ' Whether the new room appears in the day view is asked once at insert and passed as "1"
        ' or "0"; Update never sends this parameter.
        If MessageBox.Show("Wollen Sie den Raum " & txtKurzname.Text & " zur Tagesansicht hinzufügen? ", _
                           "Tagesansicht", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            dbcInsert.GetParameter("@tagesansicht").Value = "1"
        Else
            dbcInsert.GetParameter("@tagesansicht").Value = "0"
        End If
        ' The insert returns a result set whose ResultId becomes IndexValue, which the plan and
        ' group commands below need as their room id.
        Abfrage.DataSet = dbcInsert.Execute
        If Not dbcInsert.HasErrors Then
            IndexValue = Abfrage.GetInteger("ResultId")
            m_Reinit = True
            ' UpdateRaumgruppe runs only if UpdatePlan succeeded; InsertMode makes UpdatePlan
            ' write the full grid even when it reports no changes.
            If UpdatePlan() AndAlso UpdateRaumgruppe() Then
                MainWindow.RefreshTreeview("Räume", Nothing, True)
                Return IndexValue
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Fills the fields from the room row, then snapshots them, so loading values into the controls
    ''' does not count as a user change.
    ''' </summary>
    Public Overrides Sub LoadDialog()
        dtsRaum.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsRaum.DataSet)
        txtKurzname.Text = dtsRaum.GetString("RAU_KURZ")
        txtName.Text = dtsRaum.GetString("RAU_NAME")
        numTakt.Value = dtsRaum.GetInteger("RAU_TAKT")
        chk5in2.Checked = dtsRaum.GetBoolean("RAU_5IN2")
        txtText.Text = dtsRaum.GetString("RAU_TEXT")
        SetText()

        calBeginn.Value = dtsRaum.GetDateTime("RAU_BEGINN")
        ' m_SaveKurzname is set only here, so KurzChangedHandler keeps flagging m_Refill for any
        ' short name that differs from the loaded one.
        m_SaveKurzname = txtKurzname.Text
        m_SaveTakt = numTakt.Value
        m_Save5in2 = chk5in2.Checked
        m_SaveBeginn = calBeginn.Value
        m_SaveName = txtName.Text

        ' Plan laden
        LoadPlan()

        ' Raumgruppe aufbauen

        dtsRaumgruppe.Clear()

        dbcRaumgruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcRaumgruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcRaumgruppe.GetParameter("@rau_id").ValueObject = IndexValue
        dbcRaumgruppe.Fill(dtsRaumgruppe.DataSet)

        If Not dbcRaumgruppe.HasErrors Then
            grdRaumgruppe.DataSource = dtsRaumgruppe.DataSet
            grdRaumgruppe.SelectFirst()
        End If
    End Sub
    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function
    ''' <summary>
    ''' Rebuilds the grid through ResetPlan and then loads the room's stored plan rows and their
    ''' latest validity date.
    ''' </summary>
    Private Sub LoadPlan()
        If Not ResetPlan() Then
            Return
        End If
        ' PlanChangedHandler inside ResetPlan has just made the date required; it is relaxed here
        ' so an unchanged plan need not supply a date.
        calTimestamp.Required = False
        ' A new room has no stored plan, so the reset grid from ResetPlan stays as it is.
        If IndexValue Is Nothing Then
            Return
        End If
        dbcLoadPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcLoadPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcLoadPlan.GetParameter("@rau_id").ValueObject = IndexValue

        Dim Ds As New DataSet

        dbcLoadPlan.Fill(Ds)
        If dbcLoadPlan.HasErrors Then
            Return
        End If
        grdPlan.Check5In2 = chk5in2.Checked
        grdPlan.DataSource = Ds
        ' Reads the latest PLA_TIMESTAMP of type-1 plan rows for this room and keeps only its date
        ' part.
        Dim timestamp As Date = ReadDateTime(DbCommand.ExecuteScalar("select max(PLA_TIMESTAMP) from ST_PLAN where PLA_TYP = 1 and PLA_RAU_ID = " & ReadInteger(IndexValue).ToString(), True)).Date
        ' Comparing a Date with Nothing compares with DateTime.MinValue, so this branch means a
        ' stored date exists; then the date cannot be moved before today and is editable only
        ' while the grid has changes.
        If timestamp > Nothing Then
            calTimestamp.Value = timestamp
            calTimestamp.MinValue = DateTime.Today
            calTimestamp.Enabled = grdPlan.HasChanges
        Else
            calTimestamp.Value = New DateTime(Today.Year, 1, 1)
        End If
        SetPlanZeit()
        ' ForceUpdate is called only when no plan date is stored but the grid still shows
        ' available time, as it does when ResetPlan's defaults fill it.
        If timestamp <= Nothing AndAlso txtStunden.Text <> "00:00" Then
            grdPlan.ForceUpdate()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from m_Beginn, m_Ende and the takt value, then applies the blocked times
    ''' from dbcMandantPlan; it returns True in every path.
    ''' </summary>
    Private Function ResetPlan() As Boolean
        grdPlan.Check5In2 = chk5in2.Checked
        grdPlan.Reset(m_Beginn, m_Ende, numTakt.Value)
        dbcMandantPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcMandantPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Dim Ds As New DataSet
        dbcMandantPlan.Fill(Ds)
        If Not dbcMandantPlan.HasErrors Then
            ' Blocked times are applied first; ReplaceNotValues and the custom start time are only
            ' applied when the blocked-times query succeeded.
            grdPlan.SetBlockedTimes(Ds)
            grdPlan.ReplaceNotValues(RaumPlanStatus.Geschlossen, RaumPlanStatus.Verfuegbar)
            ' A start time other than midnight moves the grid's StartTime onto the 1900-01-01
            ' date, the same encoding Insert and Update use.
            If calBeginn.Value.Hour > 0 OrElse calBeginn.Value.Minute > 0 Then
                grdPlan.StartTime = New DateTime(1900, 1, 1, calBeginn.Value.Hour, calBeginn.Value.Minute, 0)
            End If
            ' Called directly, since a reset may not raise ValuesChanged; it refreshes the hours
            ' total and makes the validity date required.
            PlanChangedHandler()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Shows the total Verfuegbar time of the grid as hh:mm; Validate treats the text "00:00" as
    ''' "no availability entered".
    ''' </summary>
    Private Sub SetPlanZeit()
        Dim Stunden As Integer, Minuten As Integer
        Minuten = grdPlan.GetValueMinutes(RaumPlanStatus.Verfuegbar)
        ' Integer division and Mod split the minutes, e.g. 135 minutes gives 2 and 15, shown as
        ' "02:15".
        Stunden = Minuten \ 60
        Minuten = Minuten Mod 60
        txtStunden.Text = Stunden.ToString("00") & ":" & Minuten.ToString("00")
    End Sub
    ''' <summary>
    ''' A non-empty short name gives a title like "R1 - Raum"; an empty one gives the fixed
    ''' "Unbenannt - Raum".
    ''' </summary>
    Private Sub SetText()
        If txtKurzname.Text > "" Then
            Text = txtKurzname.Text & " - Raum"
        Else
            Text = "Unbenannt - Raum"
        End If
    End Sub
    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub
    ''' <summary>
    ''' Saves master data, then plan, then groups; each later step runs only if the earlier ones
    ''' succeeded.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdate.GetParameter("@id").ValueObject = IndexValue
        dbcUpdate.GetParameter("@kurz").Value = txtKurzname.Text
        dbcUpdate.GetParameter("@name").Value = txtName.Text
        dbcUpdate.GetParameter("@takt").ValueObject = numTakt.Value
        dbcUpdate.GetParameter("@5in2").ValueObject = chk5in2.Checked
        If calBeginn.Value.Hour > 0 OrElse calBeginn.Value.Minute > 0 Then
            dbcUpdate.GetParameter("@beginn").ValueObject = New DateTime(1900, 1, 1, calBeginn.Value.Hour, calBeginn.Value.Minute, 0)
        Else
            dbcUpdate.GetParameter("@beginn").Value = ""
        End If
        dbcUpdate.GetParameter("@text").Value = txtText.Text
        dbcUpdate.Execute()
        If Not dbcUpdate.HasErrors AndAlso UpdatePlan() AndAlso UpdateRaumgruppe() Then
            ' The colour settings are written only after the whole save succeeds, so colours
            ' picked in a cancelled or failed save are not kept.
            setVerfuegbarColor.SetValue(btnVerfuegbar.BackColor.ToKnownColor.ToString)
            setNichtVerfuegbarColor.SetValue(btnNichtVerfuegbar.BackColor.ToKnownColor.ToString)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Writes the plan only when the grid has changes or a new room is being inserted; otherwise it
    ''' just runs InitPlan and updates the calendar.
    ''' </summary>
    Private Function UpdatePlan() As Boolean
        ' A takt, 5in2 or start-time change since the last snapshot forces m_Reinit, even if no
        ' handler has run.
        If numTakt.Value <> m_SaveTakt OrElse chk5in2.Checked <> m_Save5in2 OrElse calBeginn.Value <> m_SaveBeginn Then
            m_Reinit = True
        End If
        ' Fast path: nothing in the grid to write, so only InitPlan and the calendar update run
        ' when m_Reinit is set.
        If Not grdPlan.HasChanges AndAlso Not InsertMode Then
            If m_Reinit Then
                InitPlan()
            End If
            If m_Refill Then
                MainWindow.RefillKalender()
            Else
                MainWindow.RefreshKalender()
            End If
            Return True
        End If
        ' Full write: the plan from the validity date onward is cleared for the room, then every
        ' grid row is inserted. Any error rolls back and returns False, leaving the grid's changes
        ' pending.
        Dim Tabelle As DataTable = grdPlan.GetValues
        dbcInsertPlan.BeginTransaction()
        dbcClearPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClearPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClearPlan.GetParameter("@rau_id").ValueObject = IndexValue
        dbcClearPlan.GetParameter("@timestamp").ValueObject = calTimestamp.Value
        dbcClearPlan.Execute()
        If dbcClearPlan.HasErrors Then
            dbcInsertPlan.Rollback()
            Return False
        End If
        dbcInsertPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' One Guid is set before the loop, so every row of a single save carries the same @guid
        ' value.
        dbcInsertPlan.GetParameter("@guid").ValueObject = Guid.NewGuid
        dbcInsertPlan.GetParameter("@rau_id").ValueObject = IndexValue
        dbcInsertPlan.GetParameter("@timestamp").ValueObject = calTimestamp.Value
        For Each Zeile As DataRow In Tabelle.Rows
            dbcInsertPlan.GetParameter("@wochentag").ValueObject = CInt(Zeile("PLA_WOCHENTAG"))
            dbcInsertPlan.GetParameter("@beginn").ValueObject = CDate(Zeile("PLA_BEGINN"))
            dbcInsertPlan.GetParameter("@ende").ValueObject = CDate(Zeile("PLA_ENDE"))
            Dim Wert As Integer = CInt(Zeile("PLA_WERT"))
            dbcInsertPlan.GetParameter("@wert").ValueObject = Wert
            ' The numeric cell value is sent both as @wert and as the RaumPlanStatus name, e.g.
            ' the value of Verfuegbar gives "Verfuegbar".
            Dim Status As RaumPlanStatus = CType(Wert, RaumPlanStatus)
            dbcInsertPlan.GetParameter("@status").Value = Status.ToString
            dbcInsertPlan.Execute()
            If dbcInsertPlan.HasErrors Then
                dbcInsertPlan.Rollback()
                Return False
            End If
        Next
        ' AcceptChanges runs only after the commit, so HasChanges stays True for a retry after any
        ' failure above.
        dbcInsertPlan.Commit()
        grdPlan.AcceptChanges()
        ' After a full write InitPlan is called whatever m_Reinit holds, and the calendar is
        ' reloaded unless m_Refill asks for a refill.
        InitPlan()
        If m_Refill Then
            MainWindow.RefillKalender()
        Else
            MainWindow.ReloadKalender()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Replaces all group memberships: every membership of the room is cleared, then one row is
    ''' inserted per group whose CheckMember is set in dtsRaumgruppe.
    ''' </summary>
    Private Function UpdateRaumgruppe() As Boolean
        ' Update Raumgruppe
        dbcClear.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClear.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClear.GetParameter("@id").ValueObject = IndexValue
        dbcClear.Execute()
        If dbcClear.HasErrors Then
            Return False
        End If
        dbcInsertRaumgruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertRaumgruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertRaumgruppe.GetParameter("@rau_id").ValueObject = IndexValue
        ' Only rows marked CheckMember are written; with none marked, the room ends up with no
        ' groups.
        For Each Zeile As DataRow In dtsRaumgruppe.Rows
            If ReadBoolean(Zeile("CheckMember")) Then
                dbcInsertRaumgruppe.GetParameter("@rgr_id").ValueObject = Zeile("RGR_ID")
                dbcInsertRaumgruppe.Execute()
                If dbcInsertRaumgruppe.HasErrors Then
                    ' On a failed insert dbcClear runs again with its earlier parameters, so the
                    ' room is left with no groups rather than only some of them.
                    dbcClear.Execute()
                    Return False
                End If
            End If
        Next
        ' The result of dbcCheckLeistung, run with the login key, decides the return value of the
        ' whole group save.
        dbcCheckLeistung.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
        dbcCheckLeistung.Execute()
        Return Not dbcCheckLeistung.HasErrors
    End Function
#End Region
#Region "DataValidation"
    ''' <summary>
    ''' The base checks run first; Express mode skips both warnings below.
    ''' </summary>
    Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
        If Not MyBase.Validate(showMessage) Then
            Return False
        End If

        If Config.Config.Express Then
            Return True
        End If

        ' "00:00" is the text SetPlanZeit shows for zero available minutes. Without showMessage
        ' the save is refused silently; with it the user can confirm or be taken to the tab page
        ' of txtStunden.
        If txtStunden.Text = "00:00" Then
            If showMessage Then
                If MessageBox.Show("Sie haben noch keine Verfügbarkeitszeiten für den Raum eingegeben. Wollen Sie den Raum dennoch speichern?", _
                                "Verfügbarkeitszeit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    ControlBase.ActivateTabPage(txtStunden)
                    Return False
                End If
            Else
                Return False
            End If
        End If


        ' The maximum of the CheckMember column, read as Boolean, is False when no group is
        ' checked.
        If Not ReadBoolean(dtsRaumgruppe.GetMaxValue("CheckMember")) Then
            If showMessage Then
                If MessageBox.Show("Sie haben noch keine Raumgruppe für den Raum angegeben. Wollen Sie den Raum dennoch speichern?", _
                                "Raumgruppe", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    grdRaumgruppe.Focus()
                    Return False
                End If
            Else
                Return False
            End If
        End If

        Return True
    End Function
#End Region
#Region "DataHandler"
    ''' <summary>
    ''' Runs on Leave rather than on each value change, so the plan is rebuilt once after the user
    ''' finishes editing the start time.
    ''' </summary>
    Private Sub BeginnChangedHandler(sender As Object, e As EventArgs) _
                    Handles calBeginn.Leave
        If calBeginn.Value <> m_SaveBeginn Then
            m_Reinit = True
            m_Refill = True
            ' Pending grid edits would be lost by LoadPlan, so the user must confirm; on No the
            ' old value is restored and the plan is kept.
            If grdPlan.HasChanges AndAlso MessageBox.Show( _
                    "Durch die Änderung des Beginns gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & _
                    "Wollen Sie den Beginn dennoch ändern?", Text, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then

                ' m_Reinit and m_Refill are already set at this point and stay set even though the
                ' change is undone.
                calBeginn.Value = m_SaveBeginn
                Exit Sub
            End If
            m_SaveBeginn = calBeginn.Value
            LoadPlan()
        End If
    End Sub
    ''' <summary>
    ''' Also fires while InitializeComponent and LoadDialog set the box; m_Initialized and the
    ''' snapshot comparison keep those cases from rebuilding the plan.
    ''' </summary>
    Private Sub chk5In2ChangedHandler(sender As Object, e As EventArgs) _
                    Handles chk5in2.CheckedChanged
        ' The takt field is locked whenever 5in2 is checked.
        numTakt.Enabled = Not chk5in2.Checked
        ' Unlike the takt handler, this check runs on every toggle, so it is guarded by
        ' m_Initialized and compared with m_Save5in2.
        If m_Initialized AndAlso chk5in2.Checked <> m_Save5in2 Then
            m_Reinit = True
            m_Refill = True
            If grdPlan.HasChanges AndAlso MessageBox.Show( _
                    "Durch die Änderung des Taktes gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & _
                    "Wollen Sie den Takt dennoch ändern?", Text, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then

                ' Restoring the box raises CheckedChanged again, but the value then equals
                ' m_Save5in2, so that nested call only sets numTakt.Enabled.
                chk5in2.Checked = m_Save5in2
                Exit Sub
            End If
            m_Save5in2 = chk5in2.Checked
            LoadPlan()
        End If
    End Sub
    ''' <summary>
    ''' Toolbar clicks are told apart by the button's ImageIndex; image 3 opens the Schichtwechsel
    ''' dialog for the current room.
    ''' </summary>
    Private Sub CommandButtonClickHandler(sender As Object, e As DotNetWidgets.DotNetToolbarItemClickEventArgs) _
                    Handles barCommand.ButtonClick
        Try
            Select Case CType(e.Button, DotNetWidgets.DotNetToolbarButtonItem).ImageIndex
                Case 3  ' Schichtwechsel
                    Dim Dia As New PlanSchichtwechselDialog()
                    Dia.TopMost = TopMost
                    Dia.Text = Text & " (Schichtwechsel)"
                    Dia.StartPosition = FormStartPosition.Manual
                    Dia.Location = GetCenter()
                    Dia.Raum = IndexValue
                    ' Only an OK result reinitialises the plan; m_Reinit is set around InitPlan
                    ' and cleared right after.
                    If Dia.ShowDialog = DialogResult.OK Then
                        m_Reinit = True
                        InitPlan()
                        m_Reinit = False
                    End If
            End Select
        Catch ex As InvalidCastException
            ' Disabled Button darf nicht anklickt werden
        End Try
    End Sub
    Private Sub KurzChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles txtKurzname.TextChanged
        ' The title is rebuilt on each differing edit, and the change marks the calendar for a
        ' full refill on save.
        If txtKurzname.Text <> m_SaveKurzname Then
            m_Refill = True
            SetText()
        End If

    End Sub
    ''' <summary>
    ''' Alt+W opens Schichtwechsel by building a click event for btnSchichtwechsel and passing it to
    ''' CommandButtonClickHandler, but only when the setting is on and the button is enabled.
    ''' </summary>
    Protected Overrides Function ProcessDialogChar(charCode As Char) As Boolean
        ' Only plain Alt counts: the comparison fails if Shift or Ctrl are held too.
        If System.Windows.Forms.Control.ModifierKeys = System.Windows.Forms.Keys.Alt Then
            Select Case charCode
                Case "w"c
                    If setSchichtwechsel.GetBoolean AndAlso btnSchichtwechsel.Enabled Then
                        Dim ce As New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnSchichtwechsel)
                        CommandButtonClickHandler(Me, ce)
                        Return True
                    End If
            End Select
        End If
        Return MyBase.ProcessDialogChar(charCode)
    End Function
    ''' <summary>
    ''' Same flow as BeginnChangedHandler: on Leave a changed takt sets both flags, asks before
    ''' dropping pending grid edits, then reloads the plan.
    ''' </summary>
    Private Sub TaktChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles numTakt.Leave
        ' When 5in2 is checked the field is disabled, so this handler only sees takt changes made
        ' while 5in2 is off.
        If numTakt.Value <> m_SaveTakt Then
            m_Reinit = True
            m_Refill = True
            If grdPlan.HasChanges AndAlso MessageBox.Show( _
                    "Durch die Änderung des Taktes gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & _
                    "Wollen Sie den Takt dennoch ändern?", Text, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then

                numTakt.Value = m_SaveTakt
                Exit Sub
            End If
            m_SaveTakt = numTakt.Value
            LoadPlan()
        End If
    End Sub
    ''' <summary>
    ''' The snapshot follows each edit, so any name change only sets m_Refill and nothing else
    ''' compares against m_SaveName.
    ''' </summary>
    Private Sub NameChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles txtName.TextChanged
        If txtName.Text <> m_SaveName Then
            m_Refill = True
            m_SaveName = txtName.Text
        End If

    End Sub
    ''' <summary>
    ''' Every grid edit refreshes the hours total and makes the validity date required, since a
    ''' changed plan is saved from that date on.
    ''' </summary>
    Private Sub PlanChangedHandler() Handles grdPlan.ValuesChanged
        SetPlanZeit()
        calTimestamp.Enabled = True
        calTimestamp.Required = True
    End Sub
    ''' <summary>
    ''' The radio buttons choose which status newly painted cells receive.
    ''' </summary>
    Private Sub radVerfuegbar_CheckedChanged(sender As Object, e As EventArgs) _
                    Handles radVerfuegbar.CheckedChanged
        grdPlan.NewValue = RaumPlanStatus.Verfuegbar
    End Sub
    ''' <summary>
    ''' Places the colour picker just under the button. Choosing a colour marks the dialog dirty,
    ''' recolours the status in the grid and requests a calendar refill, while the setting itself is
    ''' stored only by a successful Update.
    ''' </summary>
    Private Sub btnVerfuegbar_Click(sender As Object, e As EventArgs) _
                    Handles btnVerfuegbar.Click
        Dim Dia As New Priderex.Control.ColorDialog()
        Dia.TopMost = TopMost
        Dia.SelectedColor = btnVerfuegbar.BackColor
        Dia.StartPosition = FormStartPosition.Manual
        Dia.Location = grpSettings.PointToScreen(New Point(btnVerfuegbar.Left, btnVerfuegbar.Bottom))
        If Dia.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dirty = True
            btnVerfuegbar.BackColor = Dia.SelectedColor
            grdPlan.SetValue(RaumPlanStatus.Verfuegbar, btnVerfuegbar.BackColor, radVerfuegbar.Text)
            m_Refill = True
        End If
    End Sub
    Private Sub radNichtVerfuegbar_CheckedChanged(sender As Object, e As EventArgs) _
                    Handles radNichtVerfuegbar.CheckedChanged
        grdPlan.NewValue = RaumPlanStatus.NichtVerfuegbar
    End Sub
    ''' <summary>
    ''' Same flow as btnVerfuegbar_Click, for the NichtVerfuegbar status.
    ''' </summary>
    Private Sub btnNichtVerfuegbar_Click(sender As Object, e As EventArgs) _
                    Handles btnNichtVerfuegbar.Click
        Dim Dia As New Priderex.Control.ColorDialog()
        Dia.TopMost = TopMost
        Dia.SelectedColor = btnNichtVerfuegbar.BackColor
        Dia.StartPosition = FormStartPosition.Manual
        Dia.Location = grpSettings.PointToScreen(New Point(btnNichtVerfuegbar.Left, btnNichtVerfuegbar.Bottom))
        If Dia.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dirty = True
            btnNichtVerfuegbar.BackColor = Dia.SelectedColor
            grdPlan.SetValue(RaumPlanStatus.NichtVerfuegbar, btnNichtVerfuegbar.BackColor, radNichtVerfuegbar.Text)
            m_Refill = True
        End If
    End Sub
    ''' <summary>
    ''' UpdateRaumgruppe and Validate read dtsRaumgruppe, not the grid, so each checkbox edit is
    ''' copied into the data-set row found by its RGR_ID.
    ''' </summary>
    Private Sub RaumgruppeCellChangedHandler(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) _
                Handles grdRaumgruppe.CellValueChanged
        If e.Column.Key = "CheckMember" Then
            Dim Checked As Boolean = ReadBoolean(grdRaumgruppe.GetValue("CheckMember"))
            dtsRaumgruppe.IndexValue = grdRaumgruppe.GetValue("RGR_ID")
            dtsRaumgruppe.SetValue("CheckMember", Checked)
        End If
    End Sub
#End Region
End Class
