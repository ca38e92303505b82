' Shows the patients visible to the current user and login in a grid task window, and from the
' selected patient opens the calendar, the last or next appointment, a report, or raises an
' appointment search for the host to handle. Fill first decides whether rows are grouped by client
' name, then loads the grid through dbcSelect and a second set through dbcSelectUnique, handing
' both to DataSetFactory. The timer path reloads only while DbPatient.ShouldTaskRefresh is set,
' and Refresh clears that flag before reloading. Search box text is cached in m_LocatorText so
' GetDialog can prefill the name fields of a new patient dialog.
Imports Priderex.Common
Imports DotNetWidgets
Imports Janus.Windows.GridEX

Public Class PatientTask

#Region "Methods"

    ''' <summary>
    ''' InitializeComponent must run first because every control used below is created there; the
    ''' base-class fields set afterwards configure the shared task behaviour for the ST_PATIENT
    ''' table with prefix PAT.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        MyBase.Text = "Aufgaben " & Config.Config.Patient.P1

        Me.GridControl = grdPatient
        ' The locator sorts by client name first, then by patient name.
        Me.GridControl.LocatorSort = "MandantName ASC, PAT_NAME ASC"

        TableName = "ST_PATIENT"
        TablePrefix = "PAT"
        StatusMember = "PAT_STATUS"
        EditRights = "P"

        ' The standard select, change, delete, help, print and search items are dropped, so
        ' CommandButtonClickHandler only sees the buttons that remain on the bar.
        barCommand.Buttons.Remove(btnSelect)
        barCommand.Buttons.Remove(btnChange)
        barCommand.Buttons.Remove(btnDelete)
        barCommand.Buttons.Remove(btnHelp)
        barCommand.Buttons.Remove(btnPrint)
        barCommand.Buttons.Remove(lblSearch)

        panBar.Visible = True
        menDeactivate.Visible = True

    End Sub

    ''' <summary>
    ''' Aktuelle Daten zuweisen.
    ''' </summary>
    Public Overrides Sub Fill()
        ' Counts active clients on every Fill, so the grouping below follows changes in ST_MANDANT
        ' without reopening the window.
        Dim mandanten As Integer = DataConvert.ReadInteger(
            DbCommand.ExecuteScalar("select count(1) from ST_MANDANT where MAN_STATUS = 'A'", True))
        Dim mandantenColumn As GridEXColumn = grdPatient.RootTable.Columns("MandantName")
        ' Grouping needs more than one active client and a visible group-by box; the Groups.Count
        ' check stops a second group being added on each refill, e.g. with 3 active clients the
        ' first Fill adds the group and later Fills leave it alone.
        If mandanten > 1 AndAlso grdPatient.GroupByBoxVisible Then
            If grdPatient.RootTable.Groups.Count = 0 Then
                Dim grpMandant As New GridEXGroup(mandantenColumn)
                mandantenColumn.Visible = True
                grdPatient.RootTable.Groups.Add(grpMandant)
            End If
        Else
            ' With one client or no group-by box, the client column is hidden and any sort on
            ' MAN_ID is dropped; the key is found first and removed after the loop because
            ' removing it while enumerating SortKeys would break the enumeration.
            mandantenColumn.Visible = False
            Dim sortKeyMandant As GridEXSortKey = Nothing
            For Each sk As GridEXSortKey In grdPatient.RootTable.SortKeys
                If sk.Column.Key = "MAN_ID" Then
                    sortKeyMandant = sk
                    Exit For
                End If
            Next
            If sortKeyMandant IsNot Nothing Then
                grdPatient.RootTable.SortKeys.Remove(sortKeyMandant)
            End If
        End If

        ' Naming the setting after the user keeps the show-deleted choice per user; the name must
        ' be set before Read, and with an empty user name the setting keeps whatever name it had.
        If DbConnection.UserName > "" Then setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
        setShowDeleted.Read()

        Dim ds As DataSet
        ds = New DataSet
        ' The main query is limited to this user and login time, and is told whether deleted rows
        ' and client data are wanted.
        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
        dbcSelect.GetParameter("@mandanten").ValueObject = grdPatient.GroupByBoxVisible
        dbcSelect.Fill(ds)
        If dbcSelect.HasErrors = False Then
            ' The result is registered under TableName only when deleted rows are hidden, so the
            ' registered set is always one loaded without the show-deleted option.
            If setShowDeleted.GetBoolean() = False Then
                Common.DataSetFactory.Set(TableName, Name, ds)
            End If
            grdPatient.DataSource = ds

            ' A fresh DataSet keeps the one now bound to the grid untouched; this second query
            ' runs only when the first succeeded.
            ds = New DataSet
            dbcSelectUnique.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcSelectUnique.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcSelectUnique.Fill(ds)
            If dbcSelectUnique.HasErrors = False Then
                Common.DataSetFactory.Set("PatientUnique", Name, ds)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dialog holen.
    ''' </summary>
    Public Overrides Function GetDialog() As Priderex.Control.DialogBase

        ' The dialog inherits the grid's group-by setting so both show client data the same way.
        Dim dlg As New PatientDialog
        dlg.GroupByBoxVisible = grdPatient.GroupByBoxVisible

        Dim nachName As String = String.Empty
        Dim vorname As String = String.Empty
        Try
            If m_LocatorText > "" Then
                ' Text before the first comma is the surname, the rest the first name, e.g.
                ' "mÜLLER, hans" gives "Müller" and "Hans"; a comma at position 0 is treated as no
                ' comma.
                Dim komma As Integer = m_LocatorText.IndexOf(","c)
                If komma > 0 Then
                    nachName = Trim(m_LocatorText.Substring(0, komma))
                    vorname = Trim(m_LocatorText.Substring(komma + 1))
                Else
                    nachName = Trim(LocatorText)
                End If
                nachName = nachName.ToLower
                ' Lowercases the whole name, then uppercases only the first character.
                nachName = nachName.ToUpper.Chars(0) + nachName.Substring(1)
                dlg.txtNachname.Text = nachName

                If vorname > "" Then
                    vorname = vorname.ToLower
                    vorname = vorname.ToUpper.Chars(0) + vorname.Substring(1)
                    dlg.txtVorname.Text = vorname
                End If
            End If
        Catch ex As Exception
        End Try

        ' If any step above throws, the dialog is still returned, with the name fields set only as
        ' far as the code got.
        Return dlg

    End Function

    ''' <summary>
    ''' Layout laden.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        ' Layouts are stored under the form's Name, the same key SaveLayout uses.
        Return Database.DbLayout.LoadLayout(Me.Name)
    End Function

    ''' <summary>
    ''' Aktuellen Datensatz löschen.
    ''' </summary>
    Public Overrides Sub OnDelete()
        ' Only data rows can be deleted; group or header rows are ignored.
        If GridControl.GetSelectedRowType() = RowType.Record Then
            ' Text and row index are captured before deletion so Relocate can find the same or a
            ' nearby row after the grid has been refilled.
            Dim rowText As String = GridControl.SelectedText
            Dim rowIndex As Integer = CType(GridControl, GridEX).Row
            If Delete() Then
                OnFill()
                Relocate(rowText, rowIndex)
                ' After a successful delete the main window's calendar is refreshed too.
                MainModule.MainWindow.RefreshKalender()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Report drucken.
    ''' </summary>
    Public Overrides Sub OnPrintReport()
        Dim rep As New ReportGrid
        rep.ReportBereich = "Patienten"
        rep.Caller = Me
        ' Prints only when the report picker is confirmed, and the picker is disposed either way.
        If rep.ShowDialog = DialogResult.OK Then Print(rep.ReportName)
        rep.Dispose()
    End Sub

    ''' <summary>
    ''' Report drucken.
    ''' </summary>
    ''' <param name="reportName"></param>
    Public Overrides Sub Print(Optional reportName As String = "")
        Dim rep As String = reportName
        ' An empty name falls back to the lowercased configured text plus ".rpx".
        If rep = "" Then rep = Config.Config.Patient.P1.ToLower & ".rpx"
        With New ReportViewer
            .Text &= " - " & Config.Config.Patient.P1
            .ReportName = rep

            ' The report gets the same user and login time as the grid query, the time passed as a
            ' string.
            .Parameters.Add("@BEN_KURZ", DbConnection.UserName)
            .Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString())
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Daten aktualisieren.
    ''' </summary>
    Public Overrides Sub Refresh()

        ' Aktualisierung deaktivieren.
        Database.DbPatient.ShouldTaskRefresh = False

        ' Clearing the flag first means later timer ticks skip reloading until something sets it
        ' again.
        MyBase.Refresh()

    End Sub

    ''' <summary>
    ''' Layout speichern.
    ''' </summary>
    Protected Overrides Sub SaveLayout(xml As String)
        Database.DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    ''' <summary>
    ''' Termin anzeigen.
    ''' </summary>
    Private Function ShowTermin(index As Object,
                                dtsTermin As DbDataSet) As Boolean

        Dim ret As Boolean

        ' Setting the main window date first makes the calendar open on the appointment's day
        ' before the cell is searched for.
        Dim terminBeginn As DateTime = dtsTermin.GetDateTime("TER_BEGINN")

        ' Kalender für den Tag des Termins anzeigen.
        MainModule.MainWindow.Datum = terminBeginn
        ' Calendar is read again after each change of view, because each show call may change
        ' which form it returns.
        Dim cal As CalendarForm = MainModule.MainWindow.Calendar

        If cal IsNot Nothing AndAlso cal.SelectCell(index) Then
            ' Feld für Termin ausgewählt.
            ret = True
        Else ' Termin liegt außerhalb der dargestellten Spalten.
            ' Kalender von Heute aus anzeigen.
            MainModule.MainWindow.ShowHeute()
            cal = MainModule.MainWindow.Calendar

            If cal IsNot Nothing AndAlso cal.SelectCell(index) Then
                ' Feld für  Termin ausgewählt.
                ret = True
            Else

                ' Kalender anzeigen.
                Dim mit As Object = dtsTermin.GetValue("TER_MIT_ID")
                ' These three IDs pick the calendar to open in the last attempt, the same three
                ' columns the appointment queries filter on.
                Dim rau As Object = dtsTermin.GetValue("TER_RAU_ID")
                Dim ger As Object = dtsTermin.GetValue("TER_GER_ID")
                MainModule.MainWindow.ShowKalender(mit, rau, ger)

                ' Feld für Termin auswählen.
                cal = MainModule.MainWindow.Calendar
                If cal IsNot Nothing AndAlso cal.SelectCell(index) Then
                    ' Feld für Termin ausgewählt.
                    ret = True
                Else
                    ' Kein Feld mehr gefunden.
                    ret = False
                End If
            End If
        End If
        ' True when any of the three attempts selected the appointment's cell, otherwise False.
        Return ret

    End Function

#End Region

#Region "Event"

    ''' <summary>
    ''' Every raise in this class passes Nothing for contractId and the selected row's PAT_ID as
    ''' patientId.
    ''' </summary>
    Public Event AppointmentSearch(contractId As Object,
                                   patientId As Object)

    ''' <summary>
    ''' Kalender im Kontextmenü öffnen.
    ''' </summary>
    Private Sub ContextMenuCalendarHandler(sender As Object, e As EventArgs) _
        Handles menCalendar.Click

        ' Without a selected row nothing happens; otherwise the calendar is opened for the
        ' patient's ID with the flag set to True.
        If grdPatient.SelectedIndex IsNot Nothing Then

            Dim patId As Object
            patId = grdPatient.GetValue("PAT_ID")

            MainModule.MainWindow.ShowKalender(patId, True)

        End If

    End Sub

    ''' <summary>
    ''' Letzten Termin anzeigen.
    ''' </summary>
    Private Sub ContextMenuLastTerminHandler(sender As Object, e As EventArgs) _
        Handles menLast.Click

        If grdPatient.SelectedIndex IsNot Nothing Then

            Dim patId As Object
            patId = grdPatient.GetValue("PAT_ID")

            ' Nach dem letzten Termin suchen.
            Dim id As Integer = DataConvert.ReadInteger(
                DbCommand.ExecuteScalar(
                    $"select top 1 TER_ID " &
                    $"from ST_TERMIN where TER_PAT_ID = {DataConvert.Write(patId)} " &
                    $"and TER_DELETED <> 1 " &
                    $"and (TER_MIT_ID > 0 or TER_RAU_ID > 0 or TER_GER_ID > 0) " &
                    $"order by TER_BEGINN desc", True))

            ' The query skips deleted appointments and those with no staff, room or device ID,
            ' newest start first; an id of 0 is treated as no appointment.
            If id = 0 Then
                ' Patient hat keinen Termin.
                MessageBox.Show($"{Config.Config.Patient.Full1} hat noch keine Termine.", "Letzter Termin",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Daten des Termins suchen.
                Dim termine As New DbDataSet()
                ' The appointment's details are loaded by login key and id; an error or an empty
                ' result shows the same message as when no id was found.
                dbcGetTermin.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                dbcGetTermin.GetParameter("@id").ValueObject = id
                dbcGetTermin.Fill(termine.DataSet)
                If dbcGetTermin.HasErrors OrElse termine.Rows.Count = 0 Then
                    ' Kein Termin vorhanden.
                    MessageBox.Show($"{Config.Config.Patient.Full1} hat noch keine Termine.", "Letzter Termin",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' Termin anzeigen.
                    ShowTermin(id, termine)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nächsten Termin anzeigen.
    ''' </summary>
    Private Sub ContextMenuNextTerminHandler(sender As Object, e As EventArgs) _
        Handles menNext.Click

        If grdPatient.SelectedIndex IsNot Nothing Then

            Dim patId As Object
            patId = grdPatient.GetValue("PAT_ID")

            ' Nach dem nächsten Termin suchen.
            Dim id As Integer = DataConvert.ReadInteger(
                DbCommand.ExecuteScalar(
                    $"select top 1 TER_ID " &
                    $"from ST_TERMIN where TER_PAT_ID = {DataConvert.Write(patId)} " &
                    $"and TER_BEGINN >= getdate() and TER_DELETED <> 1 " &
                    $"and (TER_MIT_ID > 0 or TER_RAU_ID > 0 or TER_GER_ID > 0) " &
                    $"order by TER_BEGINN", True))

            ' Unlike the last-appointment search, this query starts from the database server's
            ' current time and sorts ascending, so the earliest upcoming appointment wins.
            If id = 0 Then
                ' Patient hat keinen weiteren Termin.
                MessageBox.Show($"{Config.Config.Patient.Full1} hat noch keinen zukünftigen Termin.", "Nächster Termin",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Daten des Termins suchen.
                Dim termine As New DbDataSet()
                dbcGetTermin.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                dbcGetTermin.GetParameter("@id").ValueObject = id
                dbcGetTermin.Fill(termine.DataSet)
                If dbcGetTermin.HasErrors OrElse termine.Rows.Count = 0 Then
                    ' Kein Termin vorhanden.
                    MessageBox.Show($"{Config.Config.Patient.Full1} hat noch keinen zukünftigen Termin.", "Nächster Termin",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' Termin anzeigen.
                    ShowTermin(id, termine)
                End If
            End If
        End If
    End Sub

    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
        ' Only Alt alone with a lowercase "t" triggers the search; returning True stops the key
        ' from being processed further.
        If System.Windows.Forms.Control.ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "t"c
                    CommandButtonClickHandler(Me, _
                        New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnTermin))
                    Return True
            End Select
        End If
        Return MyBase.ProcessDialogChar(charCode)
    End Function

    ''' <summary>
    ''' Button in Toolbar geklickt.
    ''' </summary>
    Private Sub CommandButtonClickHandler(ByVal sender As Object, ByVal e As DotNetWidgets.DotNetToolbarItemClickEventArgs) _
        Handles barCommand.ButtonClick

        Try
            Dim btn As DotNetWidgets.DotNetToolbarButtonItem
            btn = e.Button

            ' Buttons are told apart by their image index; index 7 raises the appointment search
            ' for the selected patient.
            Select Case btn.ImageIndex
                Case 7
                    RaiseEvent AppointmentSearch(Nothing, grdPatient.GetValue("PAT_ID"))
            End Select
        Catch ex As InvalidCastException
        End Try
    End Sub

    ''' <summary>
    ''' Termin im Kontextmenü suchen.
    ''' </summary>
    Protected Overridable Sub ContextMenuTerminHandler(sender As Object,
                                                       e As EventArgs) Handles menTermin.Click

        RaiseEvent AppointmentSearch(Nothing, grdPatient.GetValue("PAT_ID"))

    End Sub

    Public Overrides Sub OnTimer()
        Try
            ' When the patient timer setting is off, Exit Sub leaves the whole method, so the
            ' refresh check below is skipped as well.
            If Not setPatientTimer.GetBoolean Then Exit Sub

            MyBase.OnTimer()
        Catch
        End Try

        ' Aktualisieren.
        If Database.DbPatient.ShouldTaskRefresh Then
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Filled from the search box on each change and read by GetDialog to split into surname and
    ''' first name.
    ''' </summary>
    Private m_LocatorText As String = ""

    Public Sub LocatorTextChanged(sender As Object,
                                  e As EventArgs) _
        Handles txtSearch.TextChanged

        m_LocatorText = txtSearch.Text

    End Sub

    Protected Overrides Sub OnGridFormattingRow(e As RowLoadEventArgs)
        MyBase.OnGridFormattingRow(e)

        ' Rows without a data row get no icon; a missing or non-positive category ID, or no icon
        ' found, leaves the name cell unchanged.
        If e.Row.DataRow IsNot Nothing Then
            With e.Row.Cells("PAT_KAT_ID")
                If .Value IsNot DBNull.Value Then
                    Dim katId As Integer = CInt(.Value)
                    If katId > 0 Then
                        Dim img As Image = MainModule.MainWindow.GetCategoryIcons.GetIcon(katId)
                        If img IsNot Nothing Then
                            ' The shared icon image is handed out to each row.
                            e.Row.Cells("PAT_KAT_NAME").Image = img
                        End If
                    End If
                End If
            End With
        End If

    End Sub

#End Region

#Region "Properties"

    Public Overrides Property Caller As System.Windows.Forms.Control
        Set(val As System.Windows.Forms.Control)
            MyBase.Caller = val
            ' Setting a caller always makes the button panel visible again.
            panBar.Visible = True
        End Set
        Get
            Return MyBase.Caller
        End Get
    End Property

#End Region

End Class
