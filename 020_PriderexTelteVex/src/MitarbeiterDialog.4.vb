' Drives the employee dialog: it checks the license limit, loads and saves an employee with
' address, availability plan, job groups, qualifications and vacation data, and deletes employees.
' Create runs once and fills the job-group and qualification grids with no employee bound.
' LoadDialog reads the employee by IndexValue and then fills each tab page in turn. Insert stores
' the new record, takes the returned ResultId as IndexValue, reloads the address for that id and
' then runs the address, plan and group/qualification updates. Delete loads the record, asks the
' database whether it is still in use, confirms with the user and then deletes the employee and
' its calendar.
Imports Priderex.Common
Imports Priderex.Common.DataConvert
Imports Priderex.TelteVex.Database
Imports Priderex.TelteVex.Config
Partial Public Class MitarbeiterDialog
	Inherits Priderex.Control.DialogBase

    Public Overrides Property IndexValue() As Object
        Get
            Return MyBase.IndexValue
        End Get
        Set(ByVal value As Object)
            MyBase.IndexValue = value
            ' A value reading as an integer above zero, such as 42, enables the shift-change
            ' button; one reading as 0 disables it. Insert assigns ResultId through this setter,
            ' so the button becomes usable once a new employee has been stored.
            btnSchichtwechsel.Enabled = ReadInteger(value) > 0
        End Set
    End Property

    Private Shared ReadOnly Property RecalcAuftragCommand() As DbCommand
        Get
            If m_RecalcAuftragCommand Is Nothing Then
                m_RecalcAuftragCommand = New DbCommand(CommandType.StoredProcedure, "PRC_RECALC_AUFTRAG")
                m_RecalcAuftragCommand.HasResult = False
                m_RecalcAuftragCommand.ShowErrors = False
                m_RecalcAuftragCommand.Parameters.Add(New DbParameter("@anm_id", GetType(Integer)))
                m_RecalcAuftragCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
            End If
            Return m_RecalcAuftragCommand
        End Get
    End Property

#Region "Tools"

    ''' <summary>
    ''' Built lazily and shared across instances, like RecalcAuftragCommand. It runs the SQL text
    ''' held in m_SelectTermine and expects no result set.
    ''' </summary>
    Private Shared ReadOnly Property FillTerminMitarbeiterCommand() As DbCommand
        Get
            If m_FillTerminMitarbeiterCommand Is Nothing Then
                m_FillTerminMitarbeiterCommand = New DbCommand(CommandType.Text, m_SelectTermine)
                m_FillTerminMitarbeiterCommand.HasResult = False
            End If
            Return m_FillTerminMitarbeiterCommand
        End Get
    End Property

    ''' <summary>
    ''' Counts employees with MIT_STATUS 'A' and blocks when the licensed number is already reached.
    ''' The activate flag only changes the message wording, "aktiviert" or "angelegt".
    ''' </summary>
    Public Function CheckLizenz(ByVal activate As Boolean) As Boolean

        Dim res = ReadInteger(New DbCommand("select count(1) from ST_MITARBEITER WHERE MIT_STATUS = 'A'", DbCommand.DefaultConnection).ExecuteScalar())

        ' License.Ressourcen of 0 or less disables the check. With a limit of 10 and 10 active
        ' employees, 10 >= 10 shows the message and returns False; with 9 active it returns True.
        If License.Ressourcen > 0 AndAlso res >= License.Ressourcen Then
            MessageBox.Show("Ihre Lizenz ist auf maximal " & License.Ressourcen.ToString & " Mitarbeiter beschränkt. Der Mitarbeiter kann daher nicht " & CStr(IIf(activate, "aktiviert", "angelegt")) & " werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Grants access without the general "M" right when UserAlias is positive and equals the
    ''' record's employee id. Otherwise the result is CheckRights("M", showMessage).
    ''' </summary>
    Private Function CheckMitarbeiterRights(ByVal indexValue As Object, Optional ByVal showMessage As Boolean = True) As Boolean

        If CInt(UserAlias) > 0 Then
            ' Selbstinitialisierte Pläne
            Dim id As Object
            ' For a composite key passed as an object array, only its first element is used as the
            ' employee id. With UserAlias 7 and indexValue {7, …}, the method returns True at
            ' once.
            If TypeOf indexValue Is Object() Then
                id = CType(indexValue, Object())(0)
            Else
                id = indexValue
            End If
            If CInt(UserAlias) = CInt(id) Then
                Return True
            End If
        End If
        Return CheckRights("M", showMessage)
    End Function

#End Region

#Region "Initialisierung"

    ''' <summary>
    ''' Vorbereitungsarbeiten bevor ein Dialog aufgerufen wird
    ''' </summary>
    ''' <remarks>Wird nur einmal ausgeführt</remarks>
    Public Overrides Sub Create()

        ' If the license is exhausted, the dialog is marked unchanged and cancelled before any
        ' list is filled.
        If Not CheckLizenz(False) Then
            Me.Dirty = False
            Me.Cancel()
            Return
        End If

        chkDeaktiviert.Visible = False
        chk5in2.Checked = set5in2.GetBoolean
        ' Defaults the plan timestamp to January 1 of the current year. LoadPlan overwrites it
        ' when a stored plan exists.
        calTimestamp.Value = New Date(Today.Year, 1, 1)
        ' The vacation tab is removed here in Create, before any employee is bound to the dialog.
        tabData.TabPages.Remove(tabUrlaub)

        ResetPlan()

        dtsBerufsgruppe.Clear()
        dbcBerufsgruppe.GetParameter("@ben_kurz").Value = UserName
        dbcBerufsgruppe.GetParameter("@anm_zeit").ValueObject = LoginTime
        ' An empty @mit_id fills the grid without binding it to any employee. LoadDialog repeats
        ' the same fill with the real IndexValue.
        dbcBerufsgruppe.GetParameter("@mit_id").Value = ""
        dbcBerufsgruppe.Fill(dtsBerufsgruppe.DataSet)
        ' The grid is bound and its first row selected only when the fill reported no errors. On
        ' error, the grid keeps its previous state.
        If Not dbcBerufsgruppe.HasErrors Then
            grdBerufsgruppe.DataSource = dtsBerufsgruppe.DataSet
            grdBerufsgruppe.SelectFirst()
        End If

        dtsQualifikation.Clear()
        dbcQualifikation.GetParameter("@ben_kurz").Value = UserName
        dbcQualifikation.GetParameter("@anm_zeit").ValueObject = LoginTime
        dbcQualifikation.GetParameter("@mit_id").Value = ""
        dbcQualifikation.Fill(dtsQualifikation.DataSet)
        If Not dbcQualifikation.HasErrors Then
            grdQualifikation.DataSource = dtsQualifikation.DataSet
            grdQualifikation.SelectFirst()
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the employee is already deleted or has just been removed. It returns False
    ''' on load failure, when the employee is in use, when the user declines or when the delete
    ''' command fails.
    ''' </summary>
    Public Overrides Function Delete() As Boolean

        ' Lade Mitarbeiterdaten
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsMitarbeiter.DataSet)
        If dbcLoad.HasErrors OrElse dtsMitarbeiter.Rows.Count = 0 Then
            Return False
        End If
        ' Status "D" counts as already deleted, so it succeeds without a prompt or any further
        ' command.
        If dtsMitarbeiter.GetString("MIT_STATUS") = "D" Then
            Return True
        End If

        Dim mit_nachname As String = dtsMitarbeiter.GetString("MIT_NACHNAME")
        Dim mit_vorname As String = dtsMitarbeiter.GetString("MIT_VORNAME")
        Dim mitarbeiter As String = mit_nachname
        ' Builds the display name "Nachname, Vorname"; with an empty first name, only the surname
        ' is shown.
        If mit_vorname > "" Then mitarbeiter &= ", " & mit_vorname
        Dim dts As New DbDataSet

        dbcCheck.GetParameter("@ben_kurz").Value = UserName
        dbcCheck.GetParameter("@anm_zeit").ValueObject = LoginTime
        dbcCheck.GetParameter("@id").ValueObject = IndexValue
        dbcCheck.Fill(dts.DataSet)
        ' Any error from the check command is reported as the employee still being in use, with
        ' the dataset's ResultText naming where.
        If dbcCheck.HasErrors Then
            MessageBox.Show("Der Mitarbeiter """ & mitarbeiter & """ wird noch in " &
                dts.GetString("ResultText") & " verwendet und kann daher nicht gelöscht werden.",
                "Mitarbeiter " & dtsMitarbeiter.GetString("MIT_KURZ") & " löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf MessageBox.Show("Wollen Sie den Mitarbeiter """ & mitarbeiter & """ löschen?", "Mitarbeiter " & dtsMitarbeiter.GetString("MIT_KURZ") & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
        <> Windows.Forms.DialogResult.Yes Then
            Return False
        End If

        dbcDelete.GetParameter("@ben_kurz").Value = UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = LoginTime
        dbcDelete.GetParameter("@id").ValueObject = IndexValue
        dbcDelete.Execute()
        ' Calendar entries are deleted only after the employee delete succeeded. The employee tree
        ' is refreshed and True returned even if the calendar delete fails; only the calendar
        ' views depend on its success.
        If Not dbcDelete.HasErrors Then
            dbcDeleteKalender.GetParameter("@ben_kurz").Value = UserName
            dbcDeleteKalender.GetParameter("@anm_zeit").ValueObject = LoginTime
            dbcDeleteKalender.GetParameter("@mit_id").ValueObject = IndexValue
            dbcDeleteKalender.Execute()
            If Not dbcDeleteKalender.HasErrors Then
                MainWindow.RefreshTreeview("Kalender", Nothing, True)
                MainWindow.RefillKalender()
            End If
            MainWindow.RefreshTreeview("Mitarbeiter", Nothing, True)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the year combo box from two sources: years stored in ST_MITARBEITER_URLAUB, plus
    ''' every year spanned by the employee's non-deleted appointments of TER_TYP 6. The user's
    ''' previous selection or typed text is then restored where possible.
    ''' </summary>
    Private Sub FillUrlaubsjahr()

        Dim dts As New DbDataSet
        Dim selected As Object = cboUrlaubsJahr.SelectedItem
        ' Selection and text are saved before Items.Clear, which would otherwise lose them.
        Dim jahrText As String = cboUrlaubsJahr.Text

        dbcUrlaubsdaten.CommandText = "select MUR_JAHR from ST_MITARBEITER_URLAUB where MUR_MIT_ID = " & CStr(ReadInteger(IndexValue))
        dbcUrlaubsdaten.Fill(dts.DataSet)
        cboUrlaubsJahr.Items.Clear()
        cboUrlaubsJahr.Text = ""
        cboUrlaubsJahr.Sorted = True

        Dim minJahr, maxJahr As Integer
        For Each row As DataRow In dts.Rows
            cboUrlaubsJahr.Items.Add(ReadInteger(row("MUR_JAHR")))
        Next

        dbcUrlaubsdaten.CommandText = "select min(TER_BEGINN) as Min, max(TER_BEGINN) as Max from ST_TERMIN where TER_MIT_ID = " & CStr(ReadInteger(IndexValue)) & " and TER_TYP = 6 and TER_DELETED <> 1"
        dts.Clear()
        dbcUrlaubsdaten.Fill(dts.DataSet)
        minJahr = dts.GetDateTime("Min").Year
        maxJahr = dts.GetDateTime("Max").Year
        ' A minimum year of 1 is replaced by today's year. If Max also reads as year 1, a range
        ' such as 2024 To 1 runs zero times and no years are added.
        If minJahr = 1 Then minJahr = Today.Year

        ' With appointments from 2021 to 2023 and 2022 already listed from vacation data, the loop
        ' adds only 2021 and 2023. Sorted keeps the list ascending.
        For jahr As Integer = minJahr To maxJahr
            If Not cboUrlaubsJahr.Items.Contains(jahr) Then
                cboUrlaubsJahr.Items.Add(jahr)
            End If
        Next

        ' With no prior selection or text, the current year is preferred, then the first listed
        ' year. With an empty list, only the current year is shown as text.
        If selected Is Nothing AndAlso jahrText = "" Then
            If cboUrlaubsJahr.Items.Count > 0 Then
                If cboUrlaubsJahr.Items.Contains(Today.Year) Then
                    cboUrlaubsJahr.SelectedItem = cboUrlaubsJahr.Items(cboUrlaubsJahr.Items.IndexOf(Today.Year))
                Else
                    cboUrlaubsJahr.SelectedItem = cboUrlaubsJahr.Items(0)
                End If
            Else
                cboUrlaubsJahr.Text = Today.Year.ToString
            End If
        ElseIf selected Is Nothing AndAlso jahrText > "" Then
            cboUrlaubsJahr.SelectedText = jahrText
        ElseIf selected IsNot Nothing Then
            Dim index As Integer = cboUrlaubsJahr.Items.IndexOf(selected)
            ' A previously selected year that no longer appears is kept as plain text; any
            ' exception from setting it is ignored.
            If index = -1 Then
                Try
                    cboUrlaubsJahr.Text = ReadString(selected)
                Catch ex As Exception
                End Try
            Else
                cboUrlaubsJahr.SelectedItem = cboUrlaubsJahr.Items(index)
            End If
        End If

    End Sub

    Private Sub FillUrlaubstermine(ByVal jahr As Integer)

        m_Jahr = jahr
        ' The year is stored in m_Jahr first. The grid is rebound only when DbUrlaub returns a
        ' dataset with rows, otherwise the previous binding stays.
        Dim dts As DbDataSet = (New DbUrlaub With {.Id = ReadInteger(IndexValue), .Jahr = jahr, .Buchungsjahr = radBuchungsjahr.Checked}).Urlaubstermine
        If dts IsNot Nothing AndAlso dts.Rows IsNot Nothing Then
            grdUrlaubstermine.DataMember = dts.DataTable.TableName
            grdUrlaubstermine.DataSource = dts.DataSet
        End If

    End Sub

    Private Sub InitPlan()

        ' Runs the plan initialization only when the setInit setting is on, passing the employee
        ' id and the configured horizon.
        If setInit.GetBoolean Then
            dbcInitZeitraum.GetParameter("@mit_id").ValueObject = IndexValue
            dbcInitZeitraum.GetParameter("@horizont").ValueObject = setHorizont.GetInteger
            dbcInitZeitraum.Execute()
        End If

    End Sub

#End Region

#Region "Daten"

#Region "Dialog"

    ''' <summary>
    ''' Lädt den Dialog
    ''' </summary>
    Public Overrides Sub LoadDialog()

        ' 1. Seite: Mitarbeiter (allgemein)
        dtsMitarbeiter.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsMitarbeiter.DataSet)

        txtKurzname.Text = dtsMitarbeiter.GetString("MIT_KURZ")
        txtNachname.Text = dtsMitarbeiter.GetString("MIT_NACHNAME")
        txtVorname.Text = dtsMitarbeiter.GetString("MIT_VORNAME")
        calGeburtsdatum.Value = dtsMitarbeiter.GetDateTime("MIT_GEBURTSDATUM")
        cboGeschlecht.Value = dtsMitarbeiter.GetString("MIT_GESCHLECHT")
        cboTitel.Text = dtsMitarbeiter.GetString("MIT_TITEL")
        cboNamenszusatz.Text = dtsMitarbeiter.GetString("MIT_NAMENSZUSATZ")
        numTakt.Value = dtsMitarbeiter.GetInteger("MIT_TAKT")
        chk5in2.Checked = dtsMitarbeiter.GetBoolean("MIT_5IN2")
        chkHausbesuch.Checked = dtsMitarbeiter.GetBoolean("MIT_HAUSBESUCH")
        ' Status "I" shows as deactivated. m_Deactivated keeps this loaded state apart from later
        ' changes to the checkbox.
        chkDeaktiviert.Checked = dtsMitarbeiter.GetString("MIT_STATUS") = "I"
        m_Deactivated = chkDeaktiviert.Checked
        txtText.Text = dtsMitarbeiter.GetString("MIT_TEXT")
        cboRaum.Value = dtsMitarbeiter.GetInteger("MIT_RAU_ID")

        dbcGetAdresse.GetParameter("@ben_kurz").Value = UserName
        dbcGetAdresse.GetParameter("@anm_zeit").ValueObject = LoginTime
        dbcGetAdresse.GetParameter("@mit_id").ValueObject = IndexValue
        dbcGetAdresse.Fill(dtsAdresse.DataSet)

        cboAnredeKurz.Text = dtsAdresse.GetString("ADR_ANREDEKURZ")
        txtAnredeLang.Text = dtsAdresse.GetString("ADR_ANREDELANG")
        txtName.Text = dtsAdresse.GetString("ADR_NAME")
        txtZusatz.Text = dtsAdresse.GetString("ADR_ZUSATZ")
        txtStrasse.Text = dtsAdresse.GetString("ADR_STRASSE")
        txtLand.Text = dtsAdresse.GetString("ADR_LAND")
        ' An empty country falls back to the postal-code control's country. The change handler is
        ' called directly, before the stored postal code is written, so its effect on the
        ' postal-code field precedes that value.
        If txtLand.Text = "" Then txtLand.Text = plzMitarbeiter.Land
        LandChangedHandler(txtLand, Nothing)
        cboPlz.Text = dtsAdresse.GetString("ADR_PLZ")
        txtOrt.Text = dtsAdresse.GetString("ADR_ORT")
        txtTelefon.Text = dtsAdresse.GetString("ADR_TELEFON")
        txtFirma.Text = dtsAdresse.GetString("ADR_FIRMA")
        txtMobil.Text = dtsAdresse.GetString("ADR_MOBIL")
        txtFax.Text = dtsAdresse.GetString("ADR_FAX")
        txtEmail.Text = dtsAdresse.GetString("ADR_EMAIL")
        txtWeb.Text = dtsAdresse.GetString("ADR_WEB")
        SetText()

        calBeginn.Value = dtsMitarbeiter.GetDateTime("MIT_BEGINN")

        ' Snapshot of the loaded values, taken after all fields, including calBeginn, have been
        ' set.
        m_SaveKurzname = txtKurzname.Text
        m_SaveTakt = numTakt.Value
        m_Save5in2 = chk5in2.Checked
        m_SaveBeginn = calBeginn.Value
        m_SaveNachname = txtNachname.Text
        m_SaveVorname = txtVorname.Text
        m_SaveGeschlecht = cboGeschlecht.Text
        m_SaveTitel = cboTitel.Text
        m_SaveNamenszusatz = cboNamenszusatz.Text
        m_SaveAnredeKurz = cboAnredeKurz.Text

        ' 2. Seite: Verfügbarkeit/Plan
        LoadPlan(False)

        ' 3. Seite: Berufsgruppe
        dtsBerufsgruppe.Clear()
        dbcBerufsgruppe.GetParameter("@ben_kurz").Value = UserName
        dbcBerufsgruppe.GetParameter("@anm_zeit").ValueObject = LoginTime
        dbcBerufsgruppe.GetParameter("@mit_id").ValueObject = IndexValue
        dbcBerufsgruppe.Fill(dtsBerufsgruppe.DataSet)
        If Not dbcBerufsgruppe.HasErrors Then
            grdBerufsgruppe.DataSource = dtsBerufsgruppe.DataSet
            grdBerufsgruppe.SelectFirst()
        End If

        ' 4. Seite: Qualifikation
        dtsQualifikation.Clear()
        dbcQualifikation.GetParameter("@ben_kurz").Value = UserName
        dbcQualifikation.GetParameter("@anm_zeit").ValueObject = LoginTime
        dbcQualifikation.GetParameter("@mit_id").ValueObject = IndexValue
        dbcQualifikation.Fill(dtsQualifikation.DataSet)
        If Not dbcQualifikation.HasErrors Then
            grdQualifikation.DataSource = dtsQualifikation.DataSet
            grdQualifikation.SelectFirst()
        End If

        ' 5. Seite: Urlaub/Abwesenheit
        If Not Config.Config.Express Then LoadUrlaub()

        ' Because CheckMitarbeiterRights falls back to the same "M" check, this is true only when
        ' a user without the "M" right opens their own record. Master data, plan, groups,
        ' qualifications and vacation editing are then disabled.
        If Not CheckRights("M", False) AndAlso CheckMitarbeiterRights(IndexValue, False) Then
            txtKurzname.Enabled = False
            numTakt.Enabled = False
            chkHausbesuch.Enabled = False
            calTimestamp.Enabled = False
            grdPlan.Enabled = False
            grpSettings.Enabled = False
            grdBerufsgruppe.Enabled = False
            grdQualifikation.Enabled = False

            grdUrlaubsdaten.ContextMenu = Nothing
            btnUrlaubsdatenNeu.Enabled = False
            btnUrlaubsdatenBearbeiten.Enabled = False
            btnUrlaubsdatenLoeschen.Enabled = False

            grdUrlaubstermine.ContextMenu = Nothing
            btnUrlaubstermineNeu.Enabled = False
            btnUrlaubstermineBearbeiten.Enabled = False
            btnUrlaubstermineLoeschen.Enabled = False
        End If

        ' A positive ResourceId locks the short name and shows the info button beside it.
        If dtsMitarbeiter.GetInteger("ResourceId") > 0 Then
            txtKurzname.Enabled = False
            btnInfoKurz.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Speichert den Dialog
    ''' </summary>
    Public Overrides Function Insert() As Object

        ' Also runs here, since the license count may have changed after Create.
        If Not CheckLizenz(False) Then Return Nothing

        Dim dts As New DbDataSet

        ' Mitarbeiter anlegen
        dbcInsert.GetParameter("@ben_kurz").Value = UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = LoginTime
        dbcInsert.GetParameter("@kurz").Value = txtKurzname.Text
        dbcInsert.GetParameter("@nachname").Value = txtNachname.Text
        dbcInsert.GetParameter("@vorname").Value = txtVorname.Text
        dbcInsert.GetParameter("@geburtsdatum").ValueObject = calGeburtsdatum.Value
        dbcInsert.GetParameter("@geschlecht").ValueObject = cboGeschlecht.Value
        dbcInsert.GetParameter("@titel").Value = cboTitel.Text
        dbcInsert.GetParameter("@namenszusatz").Value = cboNamenszusatz.Text
        dbcInsert.GetParameter("@takt").ValueObject = numTakt.Value
        dbcInsert.GetParameter("@5in2").ValueObject = chk5in2.Checked
        ' Only the time of day is stored, dated 1900-01-01. A start time of 07:30 becomes
        ' 1900-01-01 07:30:00, while exactly 00:00 is sent as an empty value.
        If (calBeginn.Value.Hour > 0 OrElse calBeginn.Value.Minute > 0) Then
            dbcInsert.GetParameter("@beginn").ValueObject = New Date(1900, 1, 1, calBeginn.Value.Hour, calBeginn.Value.Minute, 0)
        Else
            dbcInsert.GetParameter("@beginn").Value = ""
        End If
        dbcInsert.GetParameter("@hausbesuch").ValueObject = chkHausbesuch.Checked
        dbcInsert.GetParameter("@text").Value = txtText.Text
        dbcInsert.GetParameter("@rau_id").ValueObject = cboRaum.Value

        ' Default button is No, so the employee is added to the day view only on explicit
        ' confirmation.
        If MessageBox.Show("Wollen Sie den Mitarbeiter " & txtKurzname.Text & " zur Tagesansicht hinzufügen? ", "Tagesansicht", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            dbcInsert.GetParameter("@tagesansicht").Value = "1"
        Else
            dbcInsert.GetParameter("@tagesansicht").Value = "0"
        End If

        dts.DataSet = dbcInsert.Execute()
        If dbcInsert.HasErrors Then Return Nothing
        ' Assigning ResultId through IndexValue makes every later step, such as the address reload
        ' and the updates, work on the new employee.
        IndexValue = dts.GetInteger("ResultId")

        ' Adresse neu laden
        dbcGetAdresse.GetParameter("@ben_kurz").Value = UserName
        dbcGetAdresse.GetParameter("@anm_zeit").ValueObject = LoginTime
        dbcGetAdresse.GetParameter("@mit_id").ValueObject = IndexValue
        dbcGetAdresse.Fill(dtsAdresse.DataSet)

        ' m_Reinit is set before the update chain runs.
        m_Reinit = True
        ' AndAlso stops at the first update returning False. Later updates are then skipped, the
        ' tree is not refreshed and Nothing is returned, although the employee row already exists.
        If UpdateAdresse() AndAlso UpdatePlan() AndAlso UpdateBerufsgruppeQualifikation() Then
            MainWindow.RefreshTreeview("Mitarbeiter", Nothing, True)
            Return IndexValue
        Else
            Return Nothing
        End If

    End Function

    Protected Overrides Function LoadLayout() As String
        ' The layout is looked up by the dialog's base Name.
        Return DbLayout.LoadLayout(MyBase.Name)
    End Function

#End Region

#Region "Laden/Speichern"

    ''' <summary>
    ''' Ladet die Daten
    ''' </summary>
    Private Sub LoadPlan(ByVal forceReset As Boolean)

        ' Nothing is loaded if ResetPlan refuses. For a new employee (IndexValue Nothing), only
        ' the reset happens.
        If Not ResetPlan() Then Return
        calTimestamp.Required = False

        If IndexValue Is Nothing Then Return

        dbcLoadPlan.GetParameter("@ben_kurz").Value = UserName
        dbcLoadPlan.GetParameter("@anm_zeit").ValueObject = LoginTime
        dbcLoadPlan.GetParameter("@mit_id").ValueObject = IndexValue
        Dim dts As New System.Data.DataSet
        dbcLoadPlan.Fill(dts)
        If dbcLoadPlan.HasErrors Then
            Return
        End If
        ' The 5-in-2 flag is passed to the grid before its reset and rebinding so the new data is
        ' shown under that mode.
        grdPlan.Check5In2 = chk5in2.Checked
        grdPlan.ForceReset()
        grdPlan.DataSource = dts

        ' Reads the latest stored timestamp of PLA_TYP 1 plans for this employee, keeping only the
        ' date part. If none exists, the value compares equal to Date.MinValue.
        Dim ts As Date = ReadDateTime(DbCommand.ExecuteScalar("select max(PLA_TIMESTAMP) from ST_PLAN where PLA_TYP = 1 and PLA_MIT_ID = " & Write(IndexValue), True)).Date
        If (ts > Date.MinValue) Then
            calTimestamp.Value = ts
            ' With a stored plan, the timestamp can only move to today or later and is editable
            ' only while the plan grid has changes.
            calTimestamp.MinValue = Today
            calTimestamp.Enabled = grdPlan.HasChanges
        Else
            calTimestamp.Value = New Date(Today.Year, 1, 1)
        End If

        SetPlanZeit()
        ' If no plan was ever stored but the computed hours differ from "00:00", the grid is
        ' forced to update so those default hours get saved.
        If ts = Date.MinValue AndAlso txtStunden.Text <> "00:00" Then
            grdPlan.ForceUpdate()
        End If
    End Sub

#End Region

#End Region

End Class
