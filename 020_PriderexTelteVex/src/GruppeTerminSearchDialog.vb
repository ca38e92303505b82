' Dialog for finding free group appointment slots and booking them for one patient. The user picks
' a patient, either a group or one or more services (Leistungen), a start date and a search
' horizon in days. Search runs dbcFind behind a wait form, adds a "Selected" column, drops every
' day on which the patient already has an appointment, and binds the rest to grdTermin.
' btnTermin_Click books the checked slots, or else the current row, for the patient in one
' transaction and then removes them from the grid. Date and start time live in m_Zeit, which is
' kept in step with the two pickers through paired change handlers.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports System.ComponentModel

Public Class GruppeTerminSearchDialog
    Inherits DialogBase

    ''' <summary>
    ''' Held only for the Typ property; no code shown here reads it.
    ''' </summary>
    Private m_Typ As TerminTyp
    ''' <summary>
    ''' Holds date, start, duration and end for the dialog; its DatumChanged and BeginnChanged
    ''' events push the values back into calDatum and calBeginn.
    ''' </summary>
    Private WithEvents m_Zeit As New AppointmentTime
    Private TrefferCollection As New ArrayList
    ''' <summary>
    ''' Set to True while the new-patient dialog is being prepared or a patient row is inserted from
    ''' the search grid, and reset to False after either button's click finishes.
    ''' </summary>
    Private m_NewPatient As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Label text, empty and null texts and the validation name of the patient combo all come
        ' from the patient configuration.
        Me.lblPatient.Text = Priderex.TelteVex.Config.Config.Patient.S1
        Me.cboPatient.EmptyText = Priderex.TelteVex.Config.Config.Patient.EmptyText
        Me.cboPatient.NullText = Priderex.TelteVex.Config.Config.Patient.NullText
        Me.cboPatient.ValidateName = Priderex.TelteVex.Config.Config.Patient.S1

        ' The remove buttons and the search-duration display are shown only in debug mode;
        ' txtDauer is written after each search.
        If Priderex.TelteVex.Database.Database.DebugFlag Then
            Me.btnRemoveTermin.Visible = True
            Me.btnRemoveTerminAlle.Visible = True
            Me.lblDauer.Visible = True
            Me.txtDauer.Visible = True
            Me.lblDauer2.Visible = True
        End If

        Me.cboPatient.NullValue = 0
        ' Every lookup and command in this dialog gets the current user name and login time before
        ' it runs; the same two parameters are set on dbcGruppe, dbcLeistung, dbcFind and
        ' dbcInsert.
        dbcPatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcPatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboPatient.Fill()

        Me.cboGruppe.NullValue = 0
        dbcGruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboGruppe.Fill()

        grdLeistung.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[False]
        grdLeistung.AutomaticSort = False
        grdTermin.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[False]

        ' Runs the picker handler once so the initial calendar value is copied into m_Zeit.Datum;
        ' the handler writes only when the two values differ.
        DatumChangedHandler(Me.calDatum, Nothing)
    End Sub

#End Region

#Region "#Property '"

    Public Property Beginn() As Date
        Get
            Return Me.m_Zeit.Beginn
        End Get
        Set(ByVal Value As Date)
            ' A Date compared with Nothing matches the default date, so an unset start falls back
            ' to today at the next full hour; at 14:37 this gives Today.AddHours(15), i.e. 15:00,
            ' and at 23:10 it gives midnight of the next day.
            If Value = Nothing Then
                Me.Datum = Today
                Value = Today.AddHours(Now.Hour + 1)
            End If
            Me.m_Zeit.Beginn = Value
        End Set
    End Property
    Public Property Datum() As Date
        Get
            Return Me.m_Zeit.Datum
        End Get
        Set(ByVal Value As Date)
            Me.m_Zeit.Datum = Value
        End Set
    End Property
    Public Property Dauer() As Integer
        Get
            Return Me.m_Zeit.Dauer
        End Get
        Set(ByVal Value As System.Int32)
            Me.m_Zeit.Dauer = Value
        End Set
    End Property
    Public Property Ende() As Date
        Get
            Return Me.m_Zeit.Ende
        End Get
        Set(ByVal Value As Date)
            Me.m_Zeit.Ende = Value
        End Set
    End Property
    Public Property Patient() As Object
        Get
            Return Me.cboPatient.Value
        End Get
        Set(ByVal Value As Object)
            Me.cboPatient.Value = Value
        End Set
    End Property
    Public Property Typ() As TerminTyp
        Get
            Return Me.m_Typ
        End Get
        Set(ByVal Value As TerminTyp)
            Me.m_Typ = Value
        End Set
    End Property

#End Region


    Private Function GetSelectedTermine() As ArrayList
        Dim aryTermine As New ArrayList
        Dim key As Object
        For i As Integer = 0 To grdTermin.RowCount - 1
            Dim row As Janus.Windows.GridEX.GridEXRow
            row = grdTermin.GetRow(i)
            ' Only data rows count, not group headers; a row is taken when its "Selected" cell,
            ' the Int32 column added by Search, holds 1.
            If row.RowType = Janus.Windows.GridEX.RowType.Record AndAlso CInt(row.Cells("Selected").Value) = 1 Then
                key = row.Cells("TER_ID").Value
                aryTermine.Add(key)
            End If
        Next
        Return aryTermine
    End Function

#Region " Base overrides "

    Public Overrides Sub LoadDialog()
        Dim dts As New DataSet
        dbcLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcLeistung.Fill(dts)
        grdLeistung.DataSource = dts
        grdLeistung.SelectFirst()
        ' When a patient is already chosen, the services tab is opened so a service can be picked
        ' straight away.
        If Not Me.cboPatient.Value Is DBNull.Value Then
            tabBottom.SelectedTab = tabLeistungen
        End If
        ' Restores the horizon saved by the last successful search.
        numHorizont.Value = Me.setHorizont.GetInteger
    End Sub

#Region "Layout"

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function

    Private Sub RemoveTermine()
        ' Does nothing when dtsTermin has no row collection; otherwise it empties the results,
        ' rebinds the grid and disables every action that needs a slot.
        If Not dtsTermin.Rows Is Nothing Then
            dtsTermin.Rows.Clear()
            grdTermin.DataSource = dtsTermin.DataSet
            btnRemoveTermin.Enabled = False
            btnRemoveTerminAlle.Enabled = False
            btnTermin.Enabled = False
        End If
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub

    ''' <summary>
    ''' Sucht nach Terminen
    ''' </summary>
    Private Function Search() As Boolean
        ' The action buttons stay disabled until SetDataSource finds at least one result row.
        Me.btnRemoveTermin.Enabled = False
        Me.btnRemoveTerminAlle.Enabled = False
        Me.btnTermin.Enabled = False
        dbcFind.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcFind.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcFind.GetParameter("@datum").ValueObject = Beginn
        dbcFind.GetParameter("@horizont").ValueObject = Me.numHorizont.Value
        ' A chosen group makes the search group-only, so the service ID is sent as null; without a
        ' group the ID of the selected service row is sent instead.
        dbcFind.GetParameter("@gru_id").ValueObject = Me.cboGruppe.Value
        If Not Me.cboGruppe.Value Is DBNull.Value Then
            dbcFind.GetParameter("@lei_id").ValueObject = DBNull.Value
        Else
            dbcFind.GetParameter("@lei_id").ValueObject = Me.grdLeistung.SelectedIndex
        End If
        dbcFind.GetParameter("@lgr_id").ValueObject = DBNull.Value

        Dim waitForm As New WaitForm(dbcFind, "Termine werden gesucht, bitte haben Sie einen Moment Geduld.")
        waitForm.TopMost = Me.TopMost
        waitForm.ShowDialog()
        ' The wait form runs dbcFind and hands back the result, which replaces the data behind
        ' dtsTermin before the error check.
        Me.dtsTermin.DataSet = waitForm.DataSet
        waitForm.Dispose()

        ' On error the table "SUCHE" of the dataset still bound to the grid is emptied, so no old
        ' results stay on screen, and False is returned.
        If dbcFind.HasErrors Then
            Dim dataSet As DataSet = grdTermin.DataSource
            If Not dataSet Is Nothing Then dataSet.Tables("SUCHE").Rows.Clear()
            Return False
        End If

        ' The new "Selected" column starts at 0 for every row; GetSelectedTermine later reads 1 as
        ' checked.
        Me.dtsTermin.DataTable.Columns.Add(New DataColumn("Selected", GetType(System.Int32)))
        Try
            Dim oRow As DataRow
            For Each oRow In dtsTermin.DataTable.Rows
                oRow("Selected") = 0
            Next
        Catch
        End Try

        ' Filtering has to run before SetDataSource so that the enabled state of the buttons
        ' reflects only the remaining rows.
        FilterSearchResults()
        SetDataSource()

        tabBottom.SelectedTab = tabTermine

        ' Gruppen schließen, wenn nach Datum gruppiert wurde
        Try
            ' When the first grid grouping is by "Datum", every date group header is collapsed so
            ' the user first sees only the list of days; any failure here is ignored and the
            ' results stay expanded.
            Dim group As Janus.Windows.GridEX.GridEXGroup = grdTermin.RootTable.Groups(0)
            If group.HeaderCaption = "Datum" Then
                For i As Integer = 1 To grdTermin.RowCount - 1
                    Try
                        Dim row As Janus.Windows.GridEX.GridEXRow = grdTermin.GetRow(i)
                        If row.RowType = Janus.Windows.GridEX.RowType.GroupHeader AndAlso row.Group Is group Then
                            row.Expanded = False
                        End If
                    Catch
                        Exit For
                    End Try
                Next
            End If
        Catch
        End Try

        ' Saved only after a successful search, so LoadDialog reopens with the last horizon that
        ' was used.
        Me.setHorizont.SetValue(Me.numHorizont.Value)
        Me.grdTermin.SelectFirst()
        Return True
    End Function

    ''' <summary>
    ''' Removes every result slot on a day where the chosen patient already has at least one
    ''' non-deleted appointment.
    ''' </summary>
    Private Sub FilterSearchResults()
        Dim toRemove As New ArrayList

        TrefferCollection.Clear()
        Dim table As New Hashtable

        ' Walks the rows backwards because RemoveAt shifts the indices of the rows that follow.
        For i As Integer = dtsTermin.Rows.Count - 1 To 0 Step -1
            Dim row As DataRow = dtsTermin.Rows(i)
            Dim LgrId As Object = row("LGR_ID")
            Dim Beginn As Date = DataConvert.ReadDateTime(row("TER_BEGINN"))

            Dim terminLader As Integer = 0
            ' The count for each day is cached under the short date string, so the database is
            ' queried once per distinct day; ten slots over three days cost three queries.
            If table.Contains(Beginn.ToShortDateString) Then
                terminLader = CInt(table(Beginn.ToShortDateString))
            Else
                ' Counts the patient's non-deleted appointments whose start falls on the same
                ' calendar day; DATEDIFF from day 0 removes the time part of TER_BEGINN.
                terminLader = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT COUNT(TER_ID) FROM ST_TERMIN WHERE TER_DELETED <> 1 AND CONVERT(datetime, DATEDIFF(DAY, 0, TER_BEGINN)) = " & DataConvert.WriteDateTime(Beginn) & " AND TER_PAT_ID = " & DataConvert.ReadInteger(Me.cboPatient.Value).ToString, True))
                table.Add(Beginn.ToShortDateString, terminLader)
            End If

            If terminLader > 0 Then
                dtsTermin.Rows.RemoveAt(i)
            End If
        Next
    End Sub

    Private Sub SetDataSource()
        grdTermin.DataSource = dtsTermin.DataSet
        ' All three action buttons are enabled exactly when at least one result row remains.
        btnRemoveTermin.Enabled = dtsTermin.Rows.Count > 0
        btnRemoveTerminAlle.Enabled = btnRemoveTermin.Enabled
        btnTermin.Enabled = btnRemoveTermin.Enabled
    End Sub

#End Region

    Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
        If MyBase.Validate(showMessage) = False Then Return False
        ' Leistungen
        If Me.tabBottom.TabPages.Contains(Me.tabLeistungen) AndAlso Me.grdLeistung.SelectedItems.Count = 0 Then
            If showMessage Then
                MessageBox.Show("Bitte wählen Sie mindestens eine Leistung aus.", "Leistungen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ControlBase.ActivateTabPage(Me.grdLeistung)
                grdLeistung.Focus()
            End If
            Return False
        End If
        Return True
    End Function

    'Handles ALT-S
    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
        ' Only Alt on its own matches; with Alt held, a lowercase "s" starts the search as if
        ' btnFind had been clicked.
        If System.Windows.Forms.Control.ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "s"c
                    btnFind_Click(btnFind, New EventArgs)
                    Return True
            End Select
        End If

        Return MyBase.ProcessDialogChar(charCode)
    End Function

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Me.Dirty = False 'Sonst kommt die Sicherheitsabfrage...
        MyBase.OnClosing(e)
    End Sub
    Private Overloads Sub GetPatientDialogHandler(ByRef form As Priderex.Control.FormBase) Handles btnPatientNeu.GetForm
        ' Without the right checked by CheckRights, no form is assigned and the button has nothing
        ' to open.
        If CheckRights("P", True) = False Then Exit Sub

        m_NewPatient = True
        form = New PatientDialog
        form.TopMost = Me.TopMost

        Dim Name As String = String.Empty
        Dim Vorname As String = String.Empty
        Try
            ' Typed text that matched no patient is used to prefill the new patient's name; the
            ' "Bitte wählen " prompt text is skipped.
            If Me.cboPatient.Text > "" AndAlso Me.cboPatient.Value Is DBNull.Value Then
                Dim PatName As String = Me.cboPatient.Text
                If PatName.Length > 13 AndAlso PatName.Substring(0, 13) = "Bitte wählen " Then Exit Try
                ' Text before the first comma is taken as the surname and text after it as the
                ' first name, each re-cased with a capital first letter: "MÜLLER, hans" gives
                ' "Müller" and "Hans". Any exception, for example from blank text, is swallowed so
                ' the dialog still opens.
                Dim Pos As Integer = PatName.IndexOf(","c)
                If Pos > 0 Then
                    Name = Trim(PatName.Substring(0, Pos))
                    Vorname = Trim(PatName.Substring(Pos + 1))
                Else
                    Name = Trim(PatName)
                End If

                Name = Name.ToLower
                Name = Name.ToUpper.Chars(0) & Name.Substring(1)
                DirectCast(form, PatientDialog).txtNachname.Text = Name
                If Vorname > "" Then
                    Vorname = Vorname.ToLower
                    Vorname = Vorname.ToUpper.Chars(0) & Vorname.Substring(1)
                    DirectCast(form, PatientDialog).txtVorname.Text = Vorname
                End If
            End If
        Catch ex As Exception
        End Try

        ' Attached for each new dialog and detached again in AfterClickPatientNeuHandler, so
        ' handlers do not build up across clicks.
        AddHandler DirectCast(form, PatientDialog).Accepting, AddressOf PatientNeuAcceptingHandler
    End Sub

    Private Sub PatientNeuAcceptingHandler(ByVal form As Priderex.Control.DialogBase, ByRef result As Control.DialogBaseResult)
        MainWindow.RefreshPatientTask()
    End Sub

    Private Sub AfterClickPatientNeuHandler() Handles btnPatientNeu.AfterClick
        m_NewPatient = False
        RemoveHandler DirectCast(Me.btnPatientNeu.Form, PatientDialog).Accepting, AddressOf PatientNeuAcceptingHandler
    End Sub

    Private Overloads Sub GetPatientGridHandler(ByRef form As Priderex.Control.FormBase) Handles btnPatientSuche.GetForm
        form = New PatientGrid
        form.TopMost = Me.TopMost
        ' Detached again in AfterClickPatientSucheHandler after the grid closes.
        AddHandler DirectCast(form, PatientGrid).RowInserted, AddressOf PatientSucheRowInsertedHandler
    End Sub

    Private Sub PatientSucheRowInsertedHandler()
        m_NewPatient = True
    End Sub

    Private Sub AfterClickPatientSucheHandler() Handles btnPatientSuche.AfterClick
        m_NewPatient = False
        RemoveHandler DirectCast(Me.btnPatientSuche.Form, PatientGrid).RowInserted, AddressOf PatientSucheRowInsertedHandler
    End Sub

    Private Overloads Sub DatumChangedHandler(ByVal value As Date) Handles m_Zeit.DatumChanged
        Me.calDatum.Value = value
    End Sub
    Private Overloads Sub DatumChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles calDatum.ValueChanged
        ' The inequality guard stops the loop between the picker's ValueChanged event and m_Zeit's
        ' DatumChanged event.
        If Me.calDatum.Value <> Me.Datum Then Me.Datum = Me.calDatum.Value
    End Sub

    Private Overloads Sub BeginnChangedHandler(ByVal value As Date) Handles m_Zeit.BeginnChanged
        calBeginn.Value = value
    End Sub
    Private Overloads Sub BeginnChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles calBeginn.ValueChanged
        ' Same guard as for the date, so setting Beginn from the picker does not bounce back
        ' endlessly.
        If Me.calBeginn.Value <> Me.Beginn Then Me.Beginn = Me.calBeginn.Value
    End Sub

#End Region

    ''' <summary>
    ''' Sucht nach Terminen und zeigt diese an
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
        If Me.Validate() = False Then Exit Sub
        Dim begin As DateTime = Now
        ' Its Boolean result is ignored; the elapsed seconds are shown in txtDauer whether or not
        ' the search failed.
        Search()
        Me.txtDauer.Text = Now.Subtract(begin).TotalSeconds.ToString
    End Sub

    ''' <summary>
    ''' Löscht alle Termine aus dem Grid, die zu diesem Zeitpunkt
    ''' gefunden wurden.
    ''' </summary>
    Private Sub btnRemoveTerminAlle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveTerminAlle.Click
        RemoveTermine()
    End Sub

    ''' <summary>
    ''' Entfernt den markierten Termin im Grid
    ''' </summary>
    Private Sub btnRemoveTermin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveTermin.Click
        ' Acts only when exactly one data row is selected; group headers are ignored. The row is
        ' found through the table's primary key using the grid's selected index.
        If grdTermin.SelectedItems.Count = 1 AndAlso grdTermin.SelectedItems(0).RowType = Janus.Windows.GridEX.RowType.Record Then
            Dim key As Integer = DataConvert.ReadInteger(grdTermin.SelectedIndex)
            Dim row As DataRow = dtsTermin.Rows.Find(key)
            dtsTermin.Rows.Remove(row)
            SetDataSource()
            grdTermin.SelectFirst()
        End If
    End Sub

    ''' <summary>
    ''' Legt einen neuen Termin an
    ''' </summary>
    Private Sub btnTermin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTermin.Click
        ' The patient is required only for booking, and every exit path sets Required back to
        ' False so searching keeps working without a patient.
        Me.cboPatient.Required = True
        If Me.Validate() = False Then
            Me.cboPatient.Required = False
            Exit Sub
        End If

        Dim aryTermine As ArrayList = GetSelectedTermine()

        ' Wenn keine ausgewählt worden ist, nehmen wir den selektierten
        If aryTermine.Count = 0 Then
            ' With nothing checked, the TER_ID of the grid's current row is booked.
            aryTermine.Add(grdTermin.SelectedItems(0).GetRow.Cells("TER_ID").Value)
        End If

        Dim dts As New DbDataSet
        dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Dim PatID As Integer = DataConvert.ReadInteger(Me.cboPatient.Value)
        dbcInsert.GetParameter("@pat_id").ValueObject = PatID

        Dim key As Integer
        ' All slots are inserted in one transaction; the first failed insert rolls everything back
        ' and ends the loop.
        dbcInsert.BeginTransaction()
        Dim i As Integer = 0

        ' Alle Termine durchlaufen
        For Each key In aryTermine
            i = i + 1
            dbcInsert.GetParameter("@ter_id").ValueObject = key
            ' Reads the patient's mandant ID through the patient-to-mandant link and passes it to
            ' the insert as @man_id.
            Dim man_id As Integer = DataConvert.ReadInteger(New DbCommand() With {
                                                            .CommandText = "select PMA_man_ID from ST_PATIENT left  join ST_PATIENT_MANDANT on PAT_ID = PMA_PAT_ID where pat_id = " & PatID,
                                                            .CommandType = CommandType.Text}.ExecuteScalar)
            Dim row As DataRow = dtsTermin.Rows.Find(key)
            ' The group of each slot is taken from its own result row, which Rows.Find locates by
            ' TER_ID.
            dbcInsert.GetParameter("@gru_id").ValueObject = row("TER_GRU_ID")
            dbcInsert.GetParameter("@auf_id").ValueObject = DBNull.Value
            dbcInsert.GetParameter("@man_id").ValueObject = man_id
            dts.DataSet = dbcInsert.Execute
            If dbcInsert.HasErrors Then
                dbcInsert.Rollback()
                Exit For
            End If
        Next

        ' HasErrors is still set after a rollback, so nothing is committed and the grid is left
        ' unchanged.
        If dbcInsert.HasErrors Then
            MessageBox.Show("Der Termin konnte nicht gespeichert werden.", "Termin speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.cboPatient.Required = False
            Exit Sub
        End If

        dbcInsert.Commit()

        ' The message is plural or singular depending on how many slots were booked; a failure to
        ' refresh the main calendar is ignored.
        If aryTermine.Count > 1 Then
            If i = aryTermine.Count Then
                MessageBox.Show("Die Termine wurden erfolgreich eingetragen.", "Termine speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Try
                    MainWindow.Calendar.Refresh()
                Catch
                End Try
            End If
        Else
            MessageBox.Show("Der Termin wurde erfolgreich eingetragen.", "Termin speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Try
                MainWindow.Calendar.Refresh()
            Catch
            End Try
        End If

        ' Termine löschen
        For Each key In aryTermine
            Dim row As DataRow = dtsTermin.Rows.Find(key)
            dtsTermin.Rows.Remove(row)
        Next

        SetDataSource()
        grdTermin.SelectFirst()
        Me.cboPatient.Required = False
    End Sub

    ''' <summary>
    ''' Wenn eine Gruppe ausgewählt worden ist, müssen die Leistungen 
    ''' ausgeblendet werden, da in diesem Fall nur die Gruppe gesucht wird 
    ''' </summary>
    Private Sub cboGruppe_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboGruppe.ValueChanged
        ' Clearing the tabs and adding both back puts the services tab in front of the
        ' appointments tab again.
        If Me.cboGruppe.Value Is DBNull.Value Then
            If Not tabBottom.TabPages.Contains(Me.tabLeistungen) Then
                tabBottom.SuspendLayout()
                Me.tabBottom.TabPages.Clear()
                tabBottom.TabPages.AddRange(New TabPage() {Me.tabLeistungen, Me.tabTermine})
                tabBottom.ResumeLayout()
            End If
        Else
            tabBottom.TabPages.Remove(Me.tabLeistungen)
        End If
        ' Old results were found for another group or service, so they are discarded and the
        ' booking buttons are disabled.
        RemoveTermine() 'Wenn die Gruppe geändert wurde, müssen die Termine zurücksetzt werden
    End Sub

End Class
