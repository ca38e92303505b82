' Edits one week's plan for the resource given through Mitarbeiter, Raum or Geraet in a grid
' control, and writes the plan back to the database. The caller sets Datum, which derives the
' Monday-to-Sunday week and passes it to the load command. The caller also sets a resource
' property, which loads that resource's row, takes its time step and short name, and sets up the
' grid's status values. LoadDialog then resets the grid, applies blocked times and fills it with
' the week's rows. Saving deletes the stored week day by day and reinserts every grid value in a
' transaction, then may run init commands and updates the main window's calendar.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports DotNetWidgets

''' <summary>
''' Overrides the base dialog's load, update, help and layout hooks. Each of the three resource
''' fields holds DBNull.Value when that kind of resource is not being planned, and almost every
''' method branches on that marker.
''' </summary>
Public Class PlanDialog
    Inherits DialogBase

#Region "Konstruktion"

    ''' <summary>
    ''' Start and end of the grid's day span, read from settings in the constructor and passed to
    ''' grdPlan.Reset.
    ''' </summary>
    Private m_Beginn As Date
    ''' <summary>
    ''' Nothing for a Date is its default value; Datum and SetText compare against it to mean that
    ''' no date or week has been set yet.
    ''' </summary>
    Private m_Datum As Date = Nothing
    Private m_Ende As Date
    ''' <summary>
    ''' DBNull.Value means no device is assigned; the Geraet setter returns early for it, and later
    ''' checks skip the device-specific work.
    ''' </summary>
    Private m_Geraet As Object = DBNull.Value
    Private m_Kurz As String
    Private m_Mitarbeiter As Object = DBNull.Value
    Private m_Raum As Object = DBNull.Value
    ''' <summary>
    ''' Set once any status color is changed, so that saving refills the calendar instead of only
    ''' refreshing or reloading it.
    ''' </summary>
    Private m_Refill As Boolean
    ''' <summary>
    ''' Stays True while the loaded week has no PLA_TYP 2 rows; it drives the window title and
    ''' whether restore is enabled.
    ''' </summary>
    Private m_Standard As Boolean = True
    ''' <summary>
    ''' Grid time step, taken from GER_TAKT, MIT_TAKT or RAU_TAKT. A resource setter must run before
    ''' LoadPlan, because ResetPlan passes this value to the grid.
    ''' </summary>
    Private m_Takt As Integer
    ''' <summary>
    ''' First and last day of the week that contains Datum; both stay Nothing until Datum is set.
    ''' </summary>
    Private m_WocheBeginn As Date = Nothing
    Private m_WocheEnde As Date = Nothing

    ''' <summary>
    ''' The grid's day bounds and the four employee status colors come from the setting components
    ''' before any resource is assigned. The Mitarbeiter setter later copies these button colors
    ''' into the grid.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.
        m_Beginn = setBeginn.GetDateTime
        m_Ende = setEnde.GetDateTime

        btnArbeitszeit.BackColor = setArbeitszeitColor.GetColor
        btnPause.BackColor = setPauseColor.GetColor
        btnBereitschaft.BackColor = setBereitschaftColor.GetColor
        btnAbwesend.BackColor = setAbwesendColor.GetColor

    End Sub

#End Region

#Region " Eigenschaften "


    Public Property Datum() As Date
        Get
            Return m_Datum
        End Get
        Set(value As Date)
            m_Datum = value
            ' Cleared first, so that assigning Nothing leaves no stale week behind.
            m_WocheBeginn = Nothing
            m_WocheEnde = Nothing
            If m_Datum <> Nothing Then
                ' Woche berechnen
                Dim Wochentag As Integer = m_Datum.DayOfWeek
                If Wochentag = 0 Then Wochentag = 7
                m_WocheBeginn = m_Datum.AddDays(1 - Wochentag)
                m_WocheEnde = m_Datum.AddDays(7 - Wochentag)
                ' Woche an Datenkomponenten übergeben
                dbcLoadPlan.GetParameter("@beginn").ValueObject = m_WocheBeginn
                dbcLoadPlan.GetParameter("@ende").ValueObject = m_WocheEnde
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning a device id loads its row and switches the dialog to the two-status panel.
    ''' DBNull.Value is only stored, and nothing else changes.
    ''' </summary>
    Public Property Geraet() As Object
        Get
            Return m_Geraet
        End Get
        Set(value As Object)
            m_Geraet = value
            If m_Geraet Is DBNull.Value Then Return
            ' The button colors are set before the AddValue calls below because those calls read
            ' them as the grid colors.
            btnVerfuegbar.BackColor = setGeraetVerfuegbarColor.GetColor
            btnNichtVerfuegbar.BackColor = setGeraetNichtVerfuegbarColor.GetColor

            dtsGeraet.Clear()
            dbcGeraet.GetParameter("@id").ValueObject = Geraet
            dbcGeraet.Fill(dtsGeraet.DataSet)

            m_Takt = dtsGeraet.GetInteger("GER_TAKT")
            Me.Kurz = dtsGeraet.GetString("GER_KURZ")

            panBottom1.Visible = False
            panBottom2.Visible = True

            grdPlan.NewValue = GeraetPlanStatus.VERFUEGBAR
            grdPlan.DefaultValue = GeraetPlanStatus.NICHTVERFUEGBAR
            grdPlan.BlockedValue = GeraetPlanStatus.GESCHLOSSEN

            grdPlan.AddValue(GeraetPlanStatus.GESCHLOSSEN, setGeschlossenColor.GetColor, "Geschlossen")
            grdPlan.AddValue(GeraetPlanStatus.VERFUEGBAR, btnVerfuegbar.BackColor, radVerfuegbar.Text)
            grdPlan.AddValue(GeraetPlanStatus.NICHTVERFUEGBAR, btnNichtVerfuegbar.BackColor, radNichtVerfuegbar.Text)

            ' Geraet an Datenkomponenten übergeben
            dbcClearPlan.GetParameter("@ger_id").ValueObject = Geraet
            dbcInsertPlan.GetParameter("@ger_id").ValueObject = Geraet

        End Set
    End Property

    Public Property Kurz() As String
        Get
            Return m_Kurz
        End Get
        Set(value As String)
            m_Kurz = value
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern as Geraet, for an employee. Here the row is applied only when the
    ''' query succeeded and returned at least one row. Otherwise only the id is stored, and the time
    ''' step, short name, panels and grid statuses keep their previous state.
    ''' </summary>
    Public Property Mitarbeiter() As Object
        Get
            Return m_Mitarbeiter
        End Get
        Set(value As Object)
            m_Mitarbeiter = value
            If m_Mitarbeiter Is DBNull.Value Then Return

            dtsMitarbeiter.Clear()
            dbcMitarbeiter.GetParameter("@id").ValueObject = Mitarbeiter
            dbcMitarbeiter.Fill(dtsMitarbeiter.DataSet)

            If Not dbcMitarbeiter.HasErrors AndAlso dtsMitarbeiter.Rows IsNot Nothing AndAlso
                dtsMitarbeiter.Rows.Count <> 0 Then

                m_Takt = dtsMitarbeiter.GetInteger("MIT_TAKT")
                Me.Kurz = dtsMitarbeiter.GetString("MIT_KURZ")

                ' Employees use the four-status panel (working time, pause, standby, absent)
                ' instead of the available/not-available one.
                panBottom2.Visible = False
                panBottom1.Visible = True

                grdPlan.NewValue = MitarbeiterPlanStatus.ARBEITSZEIT
                grdPlan.DefaultValue = MitarbeiterPlanStatus.ABWESEND
                grdPlan.BlockedValue = MitarbeiterPlanStatus.GESCHLOSSEN

                grdPlan.AddValue(MitarbeiterPlanStatus.GESCHLOSSEN, setGeschlossenColor.GetColor, "Geschlossen")
                grdPlan.AddValue(MitarbeiterPlanStatus.ARBEITSZEIT, btnArbeitszeit.BackColor, radArbeitszeit.Text)
                grdPlan.AddValue(MitarbeiterPlanStatus.PAUSE, btnPause.BackColor, radPause.Text)
                grdPlan.AddValue(MitarbeiterPlanStatus.BEREITSCHAFT, btnBereitschaft.BackColor, radBereitschaft.Text)
                grdPlan.AddValue(MitarbeiterPlanStatus.ABWESEND, btnAbwesend.BackColor, radAbwesend.Text)

                ' Mitarbeiter an Datenkomponenten übergeben
                dbcClearPlan.GetParameter("@mit_id").ValueObject = Mitarbeiter
                dbcInsertPlan.GetParameter("@mit_id").ValueObject = Mitarbeiter
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same steps as Geraet for a room, reading the room's own available/not-available
    ''' color settings.
    ''' </summary>
    Public Property Raum() As Object
        Get
            Return m_Raum
        End Get
        Set(value As Object)
            m_Raum = value
            If m_Raum Is DBNull.Value Then Return

            btnVerfuegbar.BackColor = setRaumVerfuegbarColor.GetColor
            btnNichtVerfuegbar.BackColor = setRaumNichtVerfuegbarColor.GetColor

            dtsRaum.Clear()
            dbcRaum.GetParameter("@id").ValueObject = Raum
            dbcRaum.Fill(dtsRaum.DataSet)

            m_Takt = dtsRaum.GetInteger("RAU_TAKT")
            Me.Kurz = dtsRaum.GetString("RAU_KURZ")

            panBottom1.Visible = False
            panBottom2.Visible = True

            grdPlan.NewValue = RaumPlanStatus.VERFUEGBAR
            grdPlan.DefaultValue = RaumPlanStatus.NICHTVERFUEGBAR
            grdPlan.BlockedValue = RaumPlanStatus.GESCHLOSSEN

            grdPlan.AddValue(RaumPlanStatus.GESCHLOSSEN, setGeschlossenColor.GetColor, "Geschlossen")
            grdPlan.AddValue(RaumPlanStatus.VERFUEGBAR, btnVerfuegbar.BackColor, radVerfuegbar.Text)
            grdPlan.AddValue(RaumPlanStatus.NICHTVERFUEGBAR, btnNichtVerfuegbar.BackColor, radNichtVerfuegbar.Text)

            ' Raum an Datenkomponenten übergeben
            dbcClearPlan.GetParameter("@rau_id").ValueObject = Raum
            dbcInsertPlan.GetParameter("@rau_id").ValueObject = Raum

        End Set
    End Property

    ''' <summary>
    ''' Restore is only offered for a week that differs from the standard, that is, when some loaded
    ''' row has PLA_TYP 2.
    ''' </summary>
    Public Property Standard() As Boolean
        Get
            Return m_Standard
        End Get
        Set(value As Boolean)
            m_Standard = value
            btnRestore.Enabled = Not value
        End Set
    End Property

#End Region

#Region " Methoden "

    ''' <summary>
    ''' Returns False and informs the user when the plan-check setting is on and the edited week
    ''' starts before the current week's Monday; otherwise it returns True. Example: today is
    ''' Thursday, so this Monday is 3 days earlier. A week that began the Monday before gives 7 &gt;
    ''' 0 days and is refused, while the current week gives 0 and is allowed.
    ''' </summary>
    Private Function CheckPast() As Boolean

        Dim Today As Date
        Dim Wochentag As Integer

        ' Woche berechnen
        Today = Date.Today
        Wochentag = Today.DayOfWeek
        If Wochentag = 0 Then Wochentag = 7

        ' Prüfung durchführen
        ' nur bearbeiten wenn:
        ' - Woche der Planänderung nicht in der Vergangenheit liegt
        ' - Planänderungen erlaubt
        If setPlanCheckPast.GetBoolean Then
            ' Computes the current week's Monday at midnight, using the same Sunday-as-7 mapping
            ' as Datum.
            Today = Date.Today.Date
            Today = Today.AddDays(1 - Wochentag)
            If Today.Subtract(m_WocheBeginn).TotalDays > 0 Then
                MessageBox.Show("Der Plan kann nicht für einen Zeitraum in der Vergangheit geändert werden.",
                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        End If
        Return True

    End Function

    Public Overrides Sub OnHelp()

        MessageBox.Show("Hier können Sie wöchentliche Abweichungen der regulären Arbeitszeit einstellen." & vbNewLine &
            vbNewLine &
            "Wenn Sie die Arbeitszeit dauerhaft ändern möchten, gehen Sie über Verwaltung - Mitarbeiter - Arbeitszeit " &
            "und nehmen Sie dort die Änderungen vor.", "Hilfe - Plan bearbeiten", MessageBoxButtons.OK,
            MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Deletes the stored plan from weekStart through weekEnd inclusive, with one command per day
    ''' whose begin and end are both that day; a Monday-to-Sunday span means seven executions. It
    ''' stops at the first failing day and returns False, and days already deleted stay deleted. The
    ''' resource ids come from the property setters.
    ''' </summary>
    Private Function ClearPlan(ByVal weekStart As Date, ByVal weekEnd As Date) As Boolean

        dbcClearPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClearPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        Dim day As Date = weekStart
        Do While day <= weekEnd
            dbcClearPlan.GetParameter("@beginn").ValueObject = day
            dbcClearPlan.GetParameter("@ende").ValueObject = day
            dbcClearPlan.Execute()
            If dbcClearPlan.HasErrors Then Return False
            day = day.AddDays(1)
        Loop
        Return True

    End Function

    ''' <summary>
    ''' Copies the current grid into weeks the user picks. Unsaved grid changes must be saved first:
    ''' after the past check, a Yes answer runs UpdatePlan, and either a No answer or a failed save
    ''' cancels the copy.
    ''' </summary>
    Private Sub CopyPlan()

        If grdPlan.HasChanges Then
            If Not CheckPast() Then Return
            Dim Result As DialogResult = MessageBox.Show("Die aktuellen Planänderung müssen gespeichert werden, bevor Sie " &
                "den Plan kopieren können. Wollen Sie die Änderungen jetzt speichern?", Me.Text,
                MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Result = DialogResult.Yes Then
                If Not UpdatePlan() Then Return
            Else
                Return
            End If
        End If

        ' Plan in neue Woche kopieren
        Dim dialog As New PlanCopyDialog
        dialog.StartPosition = FormStartPosition.Manual
        dialog.Location = Me.GetCenter
        dialog.Datum = Datum
        If dialog.ShowDialog = DialogResult.OK Then
            ' Each returned date is taken as the first of seven days; the grid values are written
            ' there and then initialised. The loop stops at the first week that fails to save, and
            ' earlier weeks stay written.
            For Each Woche As Date In dialog.Weeks
                If Not UpdatePlanDatum(Woche, Woche.AddDays(6)) Then Exit For
                InitPlan(Woche, Woche.AddDays(6))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs the init command of each assigned resource over the span, using the horizon setting. It
    ''' is skipped when the span starts before the current week's Monday or the init setting is off.
    ''' The date test matches CheckPast but shows no message and does not depend on the plan-check
    ''' setting.
    ''' </summary>
    Private Sub InitPlan(ByVal weekStart As Date, ByVal weekEnd As Date)

        ' Woche berechnen
        Dim today As Date = Date.Today
        Dim wochentag As Integer = today.DayOfWeek
        If wochentag = 0 Then wochentag = 7

        ' Prüfung durchführen
        ' nur bearbeiten wenn:
        ' - Woche der Planänderung nicht in der Vergangenheit liegt
        ' - Planänderungen erlaubt
        today = Date.Today.Date
        today = today.AddDays(1 - wochentag)
        If today.Subtract(weekStart).TotalDays > 0 OrElse Not setInit.GetBoolean Then Exit Sub

        If Mitarbeiter IsNot DBNull.Value Then
            dbcInitMitarbeiter.GetParameter("@mit_id").ValueObject = Mitarbeiter
            dbcInitMitarbeiter.GetParameter("@beginn").ValueObject = weekStart
            dbcInitMitarbeiter.GetParameter("@ende").ValueObject = weekEnd
            dbcInitMitarbeiter.GetParameter("@horizont").ValueObject = setHorizont.GetInteger
            dbcInitMitarbeiter.Execute()
        End If

        If Raum IsNot DBNull.Value Then
            dbcInitRaum.GetParameter("@rau_id").ValueObject = Raum
            dbcInitRaum.GetParameter("@beginn").ValueObject = weekStart
            dbcInitRaum.GetParameter("@ende").ValueObject = weekEnd
            dbcInitRaum.GetParameter("@horizont").ValueObject = setHorizont.GetInteger
            dbcInitRaum.Execute()
        End If

        If Geraet IsNot DBNull.Value Then
            dbcInitGeraet.GetParameter("@ger_id").ValueObject = Geraet
            dbcInitGeraet.GetParameter("@beginn").ValueObject = weekStart
            dbcInitGeraet.GetParameter("@ende").ValueObject = weekEnd
            dbcInitGeraet.GetParameter("@horizont").ValueObject = setHorizont.GetInteger
            dbcInitGeraet.Execute()
        End If

    End Sub

    Public Overrides Sub LoadDialog()

        LoadPlan()

    End Sub

    Protected Overrides Function LoadLayout() As String

        Return DbLayout.LoadLayout(Me.Name)

    End Function

    ''' <summary>
    ''' Resets the grid, then fills it with the week's rows for the assigned resources. On a load
    ''' error or zero rows it only updates the title, so the grid stays reset and Standard keeps its
    ''' previous value.
    ''' </summary>
    Private Sub LoadPlan()

        ' Grid zurücksetzen
        If Not ResetPlan() Then Return

        dbcLoadPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcLoadPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcLoadPlan.GetParameter("@mit_id").ValueObject = Mitarbeiter
        dbcLoadPlan.GetParameter("@rau_id").ValueObject = Raum
        dbcLoadPlan.GetParameter("@ger_id").ValueObject = Geraet

        ' Plan aus der Datenbank laden
        Dim dts As New DbDataSet
        dbcLoadPlan.Fill(dts.DataSet)
        If dbcLoadPlan.HasErrors OrElse dts.Rows.Count <= 0 Then
            SetText()
            Exit Sub
        End If

        ' Standardzeiten auslesen
        Standard = True
        ' Any row with PLA_TYP 2 marks the week as non-standard, which enables restore and changes
        ' the title.
        For Each Row As DataRow In dts.Rows
            If CInt(Row("PLA_TYP")) = 2 Then Standard = False
        Next

        ' Grid-Controls initialisieren
        Dim MitId As Integer = DataConvert.ReadInteger(Mitarbeiter)
        Dim RauId As Integer = DataConvert.ReadInteger(Raum)
        Dim GerId As Integer = DataConvert.ReadInteger(Geraet)

        ' For each assigned resource, its 5IN2 flag and start time are read from its own table;
        ' when several are assigned, the later block overwrites the earlier. A null start time
        ' leaves the grid's start time unchanged.
        If MitId > 0 Then
            grdPlan.Check5In2 = DataConvert.ReadBoolean(DbCommand.ExecuteScalar("SELECT MIT_5IN2 FROM ST_MITARBEITER" &
                " WHERE MIT_ID = " & MitId.ToString, True))
            Dim Beginn As Object = DbCommand.ExecuteScalar("SELECT MIT_BEGINN FROM ST_MITARBEITER" &
                " WHERE MIT_ID = " & MitId.ToString, True)
            If Beginn IsNot DBNull.Value Then grdPlan.StartTime = CDate(Beginn)
        End If

        If RauId > 0 Then
            grdPlan.Check5In2 = DataConvert.ReadBoolean(DbCommand.ExecuteScalar("SELECT RAU_5IN2 FROM ST_RAUM" &
                " WHERE RAU_ID = " & RauId.ToString, True))
            Dim Beginn As Object = DbCommand.ExecuteScalar("SELECT RAU_BEGINN FROM ST_RAUM" &
                " WHERE RAU_ID = " & RauId.ToString, True)
            If Beginn IsNot DBNull.Value Then grdPlan.StartTime = CDate(Beginn)
        End If

        If GerId > 0 Then
            grdPlan.Check5In2 = DataConvert.ReadBoolean(DbCommand.ExecuteScalar("SELECT GER_5IN2 FROM ST_GERAET" &
                " WHERE GER_ID = " & GerId.ToString, True))
            Dim Beginn As Object = DbCommand.ExecuteScalar("SELECT GER_BEGINN FROM ST_GERAET" &
                " WHERE GER_ID = " & GerId.ToString, True)
            If Beginn IsNot DBNull.Value Then grdPlan.StartTime = CDate(Beginn)
        End If

        ' Plandaten Grid-Control übergeben
        grdPlan.DataSource = dts.DataSet

        ' Zeitsumme berechnen
        PlanChangedHandler()

        ' Titel setzen
        SetText()

    End Sub

    ''' <summary>
    ''' Resets the grid to the configured day span and time step, then gives it the blocked times
    ''' from the mandant plan query. If that query fails it returns True without blocked times, so
    ''' LoadPlan still continues; as written it never returns False.
    ''' </summary>
    Private Function ResetPlan() As Boolean

        ' Plan-Grid-Control zurücksetzen
        grdPlan.Reset(m_Beginn, m_Ende, m_Takt)

        dbcMandantPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcMandantPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        Dim PlanDts As New DataSet
        dbcMandantPlan.Fill(PlanDts)
        If dbcMandantPlan.HasErrors Then Return True

        ' Plan-Grid Control gesperrte Zeiten übergeben
        grdPlan.SetBlockedTimes(PlanDts)

        ' After the blocked times are set, ReplaceNotValues is called with the resource's closed
        ' status and its default status (absent, or not available).
        If Mitarbeiter IsNot DBNull.Value Then grdPlan.ReplaceNotValues(MitarbeiterPlanStatus.GESCHLOSSEN, MitarbeiterPlanStatus.ABWESEND)
        If Raum IsNot DBNull.Value Then grdPlan.ReplaceNotValues(RaumPlanStatus.GESCHLOSSEN, RaumPlanStatus.NICHTVERFUEGBAR)
        If Geraet IsNot DBNull.Value Then grdPlan.ReplaceNotValues(GeraetPlanStatus.GESCHLOSSEN, GeraetPlanStatus.NICHTVERFUEGBAR)

        Return True

    End Function

    ''' <summary>
    ''' After the past check and a confirmation, deletes the stored week, reruns the init commands,
    ''' reloads the grid and accepts the dialog. If the deletion fails partway, nothing is reloaded
    ''' and the dialog stays open.
    ''' </summary>
    Private Sub RestorePlan()

        If Not CheckPast() Then Return
        Dim Result As DialogResult = MessageBox.Show("Wollen Sie die Standardzeiten wiederherstellen?", Me.Text,
            MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Result = DialogResult.Yes AndAlso ClearPlan(m_WocheBeginn, m_WocheEnde) Then
            InitPlan(m_WocheBeginn, m_WocheEnde)
            LoadPlan()
            Me.Accept()
        End If

    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)

        DbLayout.SaveLayout(Me.Name, xml)

    End Sub

    ''' <summary>
    ''' The plan is saved first, and colors are stored only after a successful save. The employee
    ''' colors are always written; the shared available/not-available button colors go to the room
    ''' or device settings, depending on which resource is assigned. Each color is stored as its
    ''' known-color name.
    ''' </summary>
    Public Overrides Function Update() As Boolean

        If Not CheckPast() Then Return False
        If Not UpdatePlan() Then Return False

        ' Farben speichern
        setArbeitszeitColor.SetValue(btnArbeitszeit.BackColor.ToKnownColor.ToString)
        setPauseColor.SetValue(btnPause.BackColor.ToKnownColor.ToString)
        setBereitschaftColor.SetValue(btnBereitschaft.BackColor.ToKnownColor.ToString)
        setAbwesendColor.SetValue(btnAbwesend.BackColor.ToKnownColor.ToString)

        If Raum IsNot DBNull.Value Then
            setRaumVerfuegbarColor.SetValue(btnVerfuegbar.BackColor.ToKnownColor.ToString)
            setRaumNichtVerfuegbarColor.SetValue(btnNichtVerfuegbar.BackColor.ToKnownColor.ToString)
        End If

        If Geraet IsNot DBNull.Value Then
            setGeraetVerfuegbarColor.SetValue(btnVerfuegbar.BackColor.ToKnownColor.ToString)
            setGeraetNichtVerfuegbarColor.SetValue(btnNichtVerfuegbar.BackColor.ToKnownColor.ToString)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Without grid changes nothing is written, and the calendar is only refilled (after a color
    ''' change) or refreshed. With changes, the week is rewritten, the grid's changes are accepted
    ''' and init is rerun before the calendar is refilled or reloaded. On a write failure it returns
    ''' False and the grid keeps its pending changes.
    ''' </summary>
    Private Function UpdatePlan() As Boolean

        If Not grdPlan.HasChanges Then
            ' keine Planänderung
            If m_Refill Then
                MainWindow.RefillKalender()
            Else
                MainWindow.RefreshKalender()
            End If
            Return True
        End If

        If UpdatePlanDatum(m_WocheBeginn, m_WocheEnde) Then
            grdPlan.AcceptChanges()
            InitPlan(m_WocheBeginn, m_WocheEnde)
            ' Plan an Kalender weitergeben
            If m_Refill Then
                MainWindow.RefillKalender()
            Else
                ' Verschieben von Termin führt zu Fehlern
                MainWindow.ReloadKalender()
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Replaces the stored plan for the span with all current grid values. Every row inserted in
    ''' one call shares a single new GUID. A failure in the clear step or in any insert rolls back
    ''' and returns False; otherwise the transaction is committed.
    ''' </summary>
    Private Function UpdatePlanDatum(ByVal weekStart As Date, ByVal weekEnd As Date) As Boolean

        ' grdPlan.HasChanges wird hier nicht geprüft, da auch ggf. alle Einträge aus der Datenbank gelöscht werden müssen
        ' zb. InitPlan steht eine Reinitialisierung einer Woche an nach Löschung (F2 - Standard wiederherstellen)

        ' Plan löschen
        dbcInsertPlan.BeginTransaction()
        If Not ClearPlan(weekStart, weekEnd) Then
            dbcInsertPlan.Rollback()
            Return False
        End If

        ' Plan speichern
        Dim dta As DataTable = grdPlan.GetValues

        Dim type As Type
        Dim status As Object
        Dim value As Integer

        dbcInsertPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertPlan.GetParameter("@guid").ValueObject = Guid.NewGuid()

        For Each Row As DataRow In dta.Rows

            Dim Wochentag As Integer = CInt(Row("PLA_WOCHENTAG"))
            dbcInsertPlan.GetParameter("@wochentag").ValueObject = Wochentag
            ' Only the time part of the grid's begin and end is used. Example: weekday 3 with
            ' PLA_BEGINN at 08:30 and a Monday weekStart gives that week's Wednesday at 08:30.
            dbcInsertPlan.GetParameter("@beginn").ValueObject = weekStart.AddDays(Wochentag - 1).Add(CDate(Row("PLA_BEGINN")).TimeOfDay)
            dbcInsertPlan.GetParameter("@ende").ValueObject = weekStart.AddDays(Wochentag - 1).Add(CDate(Row("PLA_ENDE")).TimeOfDay)
            value = CInt(Row("PLA_WERT"))
            dbcInsertPlan.GetParameter("@wert").ValueObject = value

            ' The numeric value is also stored as the member name of the assigned resource's
            ' status enum, and the last assigned resource wins. A value with no matching member is
            ' turned into its digits by Enum.ToString.
            If Mitarbeiter IsNot DBNull.Value Then
                type = GetType(MitarbeiterPlanStatus)
                status = [Enum].ToObject(type, value)
                dbcInsertPlan.GetParameter("@status").Value = status.ToString
            End If

            If Raum IsNot DBNull.Value Then
                type = GetType(RaumPlanStatus)
                status = [Enum].ToObject(type, value)
                dbcInsertPlan.GetParameter("@status").Value = status.ToString
            End If

            If Geraet IsNot DBNull.Value Then
                type = GetType(GeraetPlanStatus)
                status = [Enum].ToObject(type, value)
                dbcInsertPlan.GetParameter("@status").Value = status.ToString
            End If

            dbcInsertPlan.Execute()
            If dbcInsertPlan.HasErrors Then
                dbcInsertPlan.Rollback()
                Return False
            End If

        Next
        dbcInsertPlan.Commit()
        Return True

    End Function

    ''' <summary>
    ''' The title reads as a new plan while the week is standard and as an edit otherwise; the week
    ''' range is appended once a date has been set.
    ''' </summary>
    Private Sub SetText()

        If Standard Then
            Me.Text = "Neuer Plan für " & Kurz
            If m_WocheBeginn <> Nothing Then
                Me.Text += " (" & m_WocheBeginn.ToShortDateString & " - " & m_WocheEnde.ToShortDateString & ")"
            End If
        Else
            Me.Text = "Plan für " & Kurz & " bearbeiten"
            If m_WocheBeginn <> Nothing Then
                Me.Text += " (" & m_WocheBeginn.ToShortDateString & " - " & m_WocheEnde.ToShortDateString & ")"
            End If
        End If

    End Sub

#End Region

#Region "PlanDialog - Command Button ClickHandler"

    ''' <summary>
    ''' Alt+K and Alt+W act like clicks on the copy and restore buttons by going through the toolbar
    ''' handler. ModifierKeys must equal Alt alone, so with Shift or Ctrl also held the character is
    ''' passed to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean

        If System.Windows.Forms.Control.ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "k"c
                    Dim tbi As New DotNetToolbarItemClickEventArgs(btnCopy)
                    CommandButtonClickHandler(Me, tbi)
                    Return True
                Case "w"c
                    Dim tbi As New DotNetToolbarItemClickEventArgs(btnRestore)
                    CommandButtonClickHandler(Me, tbi)
                    Return True
            End Select
        End If

        Return MyBase.ProcessDialogChar(charCode)

    End Function

    ''' <summary>
    ''' Dispatches on the clicked item's image index: 3 copies, 4 restores, and any other index does
    ''' nothing. An item that is not a button item fails the cast, and the exception is caught and
    ''' ignored. An InvalidCastException raised inside CopyPlan or RestorePlan is swallowed the same
    ''' way.
    ''' </summary>
    Private Shadows Sub CommandButtonClickHandler(ByVal sender As System.Object,
        ByVal e As DotNetWidgets.DotNetToolbarItemClickEventArgs) Handles barCommand.ButtonClick

        Try
            Dim idx As Integer = CType(e.Button, DotNetWidgets.DotNetToolbarButtonItem).ImageIndex
            Select Case idx
                Case 3 : CopyPlan()
                Case 4 : RestorePlan()
            End Select
        Catch ex As InvalidCastException
        End Try

    End Sub

#End Region

#Region "Arbeitszeiten"

    ''' <summary>
    ''' Shows the total minutes of the assigned resource's main status (working time, or available)
    ''' as hh:mm. Example: 450 minutes gives "07:30", and 6000 gives "100:00" because "00" only sets
    ''' a minimum width. With no resource assigned, Minutes stays 0 and the field shows "00:00".
    ''' </summary>
    Private Sub PlanChangedHandler() Handles grdPlan.ValuesChanged

        Dim Minutes As Integer
        If Mitarbeiter IsNot DBNull.Value Then
            Minutes = grdPlan.GetValueMinutes(MitarbeiterPlanStatus.ARBEITSZEIT)
        End If
        If Raum IsNot DBNull.Value Then
            Minutes = grdPlan.GetValueMinutes(RaumPlanStatus.VERFUEGBAR)
        End If
        If Geraet IsNot DBNull.Value Then
            Minutes = grdPlan.GetValueMinutes(GeraetPlanStatus.VERFUEGBAR)
        End If

        Dim hours As Integer = Minutes \ 60
        Minutes = Minutes Mod 60
        txtStunden.Text = hours.ToString("00") & ":" & Minutes.ToString("00")

    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when a radio is unchecked, so NewValue ends as set by whichever
    ''' radio handler ran last.
    ''' </summary>
    Private Sub radArbeitszeit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radArbeitszeit.CheckedChanged

        grdPlan.NewValue = MitarbeiterPlanStatus.ARBEITSZEIT

    End Sub

    ''' <summary>
    ''' Opens the color dialog just below the button. On OK it marks the dialog dirty, updates the
    ''' grid's color for this status and sets m_Refill. The color reaches the settings only when
    ''' Update succeeds.
    ''' </summary>
    Private Sub btnArbeitszeit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArbeitszeit.Click

        Dim dialog As New Priderex.Control.ColorDialog
        dialog.SelectedColor = btnArbeitszeit.BackColor

        dialog.StartPosition = FormStartPosition.Manual
        dialog.Location = grpSettings1.PointToScreen(New Point(btnArbeitszeit.Left, btnArbeitszeit.Bottom))

        If dialog.ShowDialog = DialogResult.OK Then
            Me.Dirty = True
            btnArbeitszeit.BackColor = dialog.SelectedColor
            grdPlan.SetValue(MitarbeiterPlanStatus.ARBEITSZEIT, btnArbeitszeit.BackColor, radArbeitszeit.Text)
            m_Refill = True
        End If

    End Sub

    Private Sub radPause_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPause.CheckedChanged

        grdPlan.NewValue = MitarbeiterPlanStatus.PAUSE

    End Sub

    ''' <summary>
    ''' Works like the working-time color button, for the pause status.
    ''' </summary>
    Private Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause.Click

        Dim dialog As New Priderex.Control.ColorDialog
        dialog.SelectedColor = btnPause.BackColor

        dialog.StartPosition = FormStartPosition.Manual
        dialog.Location = grpSettings1.PointToScreen(New Point(btnPause.Left, btnPause.Bottom))

        If dialog.ShowDialog = DialogResult.OK Then
            Me.Dirty = True
            btnPause.BackColor = dialog.SelectedColor
            grdPlan.SetValue(MitarbeiterPlanStatus.PAUSE, btnPause.BackColor, radPause.Text)
            m_Refill = True
        End If

    End Sub

    Private Sub radBereitschaft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBereitschaft.CheckedChanged

        grdPlan.NewValue = MitarbeiterPlanStatus.BEREITSCHAFT

    End Sub

    ''' <summary>
    ''' Works like the working-time color button, for the standby status.
    ''' </summary>
    Private Sub btnBereitschaft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBereitschaft.Click

        Dim dialog As New Priderex.Control.ColorDialog
        dialog.SelectedColor = btnBereitschaft.BackColor

        dialog.StartPosition = FormStartPosition.Manual
        dialog.Location = grpSettings1.PointToScreen(New Point(btnBereitschaft.Left, btnBereitschaft.Bottom))

        If dialog.ShowDialog = DialogResult.OK Then
            Me.Dirty = True
            btnBereitschaft.BackColor = dialog.SelectedColor
            grdPlan.SetValue(MitarbeiterPlanStatus.BEREITSCHAFT, btnBereitschaft.BackColor, radBereitschaft.Text)
            m_Refill = True
        End If

    End Sub

    Private Sub radAbwesend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radAbwesend.CheckedChanged

        grdPlan.NewValue = MitarbeiterPlanStatus.ABWESEND

    End Sub

    ''' <summary>
    ''' Works like the working-time color button, for the absent status.
    ''' </summary>
    Private Sub btnAbwesend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbwesend.Click

        Dim dialog As New Priderex.Control.ColorDialog
        dialog.SelectedColor = btnAbwesend.BackColor

        dialog.StartPosition = FormStartPosition.Manual
        dialog.Location = grpSettings1.PointToScreen(New Point(btnAbwesend.Left, btnAbwesend.Bottom))

        If dialog.ShowDialog = DialogResult.OK Then
            Me.Dirty = True
            btnAbwesend.BackColor = dialog.SelectedColor
            grdPlan.SetValue(MitarbeiterPlanStatus.ABWESEND, btnAbwesend.BackColor, radAbwesend.Text)
            m_Refill = True
        End If

    End Sub

#End Region

#Region "Ressourcen"

    ''' <summary>
    ''' Rooms and devices share these radios; the assigned resource decides which enum's value the
    ''' grid receives.
    ''' </summary>
    Private Sub radVerfuegbar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radVerfuegbar.CheckedChanged

        If Raum IsNot DBNull.Value Then grdPlan.NewValue = RaumPlanStatus.VERFUEGBAR
        If Geraet IsNot DBNull.Value Then grdPlan.NewValue = GeraetPlanStatus.VERFUEGBAR

    End Sub

    ''' <summary>
    ''' The shared button's color is applied to whichever resource is assigned; Update later stores
    ''' it in the room or device setting.
    ''' </summary>
    Private Sub btnVerfuegbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerfuegbar.Click

        Dim dialog As New Priderex.Control.ColorDialog
        dialog.SelectedColor = btnVerfuegbar.BackColor

        dialog.StartPosition = FormStartPosition.Manual
        dialog.Location = grpSettings2.PointToScreen(New Point(btnVerfuegbar.Left, btnVerfuegbar.Bottom))

        If dialog.ShowDialog = DialogResult.OK Then
            Me.Dirty = True
            btnVerfuegbar.BackColor = dialog.SelectedColor
            If Raum IsNot DBNull.Value Then
                grdPlan.SetValue(RaumPlanStatus.VERFUEGBAR, btnVerfuegbar.BackColor, radVerfuegbar.Text)
            End If
            If Geraet IsNot DBNull.Value Then
                grdPlan.SetValue(GeraetPlanStatus.VERFUEGBAR, btnVerfuegbar.BackColor, radVerfuegbar.Text)
            End If
            m_Refill = True
        End If

    End Sub

    Private Sub radNichtVerfuegbar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNichtVerfuegbar.CheckedChanged

        If Raum IsNot DBNull.Value Then grdPlan.NewValue = RaumPlanStatus.NICHTVERFUEGBAR
        If Geraet IsNot DBNull.Value Then grdPlan.NewValue = GeraetPlanStatus.NICHTVERFUEGBAR

    End Sub

    ''' <summary>
    ''' Works like the available-color button, for the not-available status of a room or device.
    ''' </summary>
    Private Sub btnNichtVerfuegbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNichtVerfuegbar.Click

        Dim dialog As New Priderex.Control.ColorDialog
        dialog.SelectedColor = btnNichtVerfuegbar.BackColor

        dialog.StartPosition = FormStartPosition.Manual
        dialog.Location = grpSettings2.PointToScreen(New Point(btnNichtVerfuegbar.Left, btnNichtVerfuegbar.Bottom))

        If dialog.ShowDialog = DialogResult.OK Then
            Me.Dirty = True
            btnNichtVerfuegbar.BackColor = dialog.SelectedColor
            If Raum IsNot DBNull.Value Then
                grdPlan.SetValue(RaumPlanStatus.NICHTVERFUEGBAR, btnNichtVerfuegbar.BackColor, radNichtVerfuegbar.Text)
            End If
            If Geraet IsNot DBNull.Value Then
                grdPlan.SetValue(GeraetPlanStatus.NICHTVERFUEGBAR, btnNichtVerfuegbar.BackColor, radNichtVerfuegbar.Text)
            End If
            m_Refill = True
        End If

    End Sub

#End Region

End Class
