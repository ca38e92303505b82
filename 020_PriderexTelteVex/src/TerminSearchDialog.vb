' Searches for free appointment slots for one patient and books the hits the user picks. The
' constructor fills the patient and category lookups, LoadDialog fills the service grid, and the
' Find button (or Alt+S) validates the input and calls Search. Search runs dbcFind behind a
' WaitForm and binds the result rows to grdTermin, where the rows of one hit share a TREFFER
' number. Checking one row checks every row of its hit. The booking button inserts each selected
' hit in its own transaction and then removes those hits from the grid. Date and start time live
' in m_Zeit and are kept in step with the two calendar controls through change events in both
' directions.
Imports Priderex.Common

Public Class TerminSearchDialog

    Inherits Priderex.Control.DialogBase

#Region "Constructor"

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Captions and validation names for the patient and category fields come from
        ' configuration, so their wording is not fixed in the form.
        Me.lblPatient.Text = Priderex.TelteVex.Config.Config.Patient.S1
        Me.cboPatient.EmptyText = Priderex.TelteVex.Config.Config.Patient.EmptyText
        Me.cboPatient.NullText = Priderex.TelteVex.Config.Config.Patient.NullText
        Me.cboPatient.ValidateName = Priderex.TelteVex.Config.Config.Patient.S1
        Me.lblKategorie.Text = Priderex.TelteVex.Config.Config.Kategorie.S1
        Me.cboKategorie.ValidateName = Priderex.TelteVex.Config.Config.Kategorie.S1

        ' The single and bulk remove buttons and the search-duration display are shown only when
        ' the database debug flag is set.
        If Database.Database.DebugFlag Then
            Me.btnRemoveTermin.Visible = True
            Me.btnRemoveTerminAlle.Visible = True
            Me.lblDauer.Visible = True
            Me.txtDauer.Visible = True
            Me.lblDauer2.Visible = True
        End If

        ' Both lookups are filtered by the current user name and login time, so these parameters
        ' must be set before Fill runs.
        Me.cboPatient.NullValue = 0
        Me.dbcPatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcPatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.cboPatient.Fill()
        Me.cboKategorie.NullValue = 0
        Me.dbcKategorie.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcKategorie.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.cboKategorie.Fill()
        ' With fewer than two category entries the category row is hidden, and the free-text label
        ' and box move up into its place. The panel then shrinks by 30 pixels. Booking later
        ' checks cboKategorie.Visible to decide where the category id comes from.
        If Me.cboKategorie.Count < 2 Then
            Me.lblText.Top = Me.lblKategorie.Top
            Me.txtText.Top = Me.cboKategorie.Top
            Me.lblKategorie.Visible = False
            Me.cboKategorie.Visible = False
            Me.panTermin.Height = Me.panTermin.Height - 30
        End If

        Me.grdLeistung.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdLeistung.AutomaticSort = False
        Me.grdTermin.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False

        ' Calls the calendar handler by hand so the calendar's starting value is pushed into
        ' m_Zeit.Datum. The handler writes only when the two values differ.
        Me.DatumChangedHandler(Me.calDatum, Nothing)
    End Sub

#End Region

#Region "m_Zeit"

    ''' <summary>
    ''' Holds date, start, duration and end for the search. It is declared WithEvents so its
    ''' DatumChanged and BeginnChanged events can update the calendar controls.
    ''' </summary>
    Private WithEvents m_Zeit As New AppointmentTime

#End Region

#Region "Properties"

#Region "Zeit"

    Public Property Beginn() As DateTime
        Get
            Return (Me.m_Zeit.Beginn)
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.MinValue means no start was given. The date is then set to today and the
            ' start to the next full hour: at 14:35 this gives today 15:00, and at 23:10 it gives
            ' midnight at the start of the next day.
            If value = DateTime.MinValue Then
                Me.Datum = Today
                value = Today.AddHours(Now.Hour + 1)
            End If
            Me.m_Zeit.Beginn = value
        End Set
    End Property

    Public Property Datum() As DateTime
        Get
            Return (Me.m_Zeit.Datum)
        End Get
        Set(ByVal value As DateTime)
            Me.m_Zeit.Datum = value
        End Set
    End Property

    Public Property Dauer() As Integer
        Get
            Return (Me.m_Zeit.Dauer)
        End Get
        Set(ByVal value As Integer)
            Me.m_Zeit.Dauer = value
        End Set
    End Property

    Public Property Ende() As DateTime
        Get
            Return (Me.m_Zeit.Ende)
        End Get
        Set(ByVal value As DateTime)
            Me.m_Zeit.Ende = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Reads and writes the patient combo's value directly. LoadDialog treats DBNull as "no patient
    ''' chosen".
    ''' </summary>
    Public Property Patient() As Object
        Get
            Return (Me.cboPatient.Value)
        End Get
        Set(ByVal value As Object)
            Me.cboPatient.Value = value
        End Set
    End Property

    Public Property Typ() As Priderex.TelteVex.Database.TerminTyp
        Get
            Return (Me.m_Typ)
        End Get
        Set(ByVal value As Priderex.TelteVex.Database.TerminTyp)
            Me.m_Typ = value
        End Set
    End Property

#End Region

#Region "DbCommand"

    ''' <summary>
    ''' Loads the services into a new DataSet on each call and selects the first row. When a patient
    ''' is already set, the services tab is brought to the front so the user can pick a service
    ''' next.
    ''' </summary>
    Public Overrides Sub LoadDialog()

        Dim data As New DataSet
        Me.dbcLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.dbcLeistung.Fill(data)
        Me.grdLeistung.DataSource = data
        Me.grdLeistung.SelectFirst()

        If Me.cboPatient.Value IsNot DBNull.Value Then
            Me.tabBottom.SelectedTab = Me.tabLeistungen
        End If
    End Sub

    ''' <summary>
    ''' Grid layouts are stored and loaded under the form's Name, so each dialog class keeps its own
    ''' layout.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String

        Return (Database.DbLayout.LoadLayout(Me.Name))
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Me.Name, xml)
    End Sub

#End Region

    Private m_Berufsgruppe As Object = 0
    Private m_Geraetegruppe As Object = 0
    Private m_Guid As Guid = Guid.Empty
    Private m_Qualifikation As Object = 0
    Private m_Raumgruppe As Object = 0
    Private m_Typ As Priderex.TelteVex.Database.TerminTyp

    ''' <summary>
    ''' All three result buttons are disabled up front, so a failed search leaves them off.
    ''' </summary>
    Private Function Search() As Boolean
        Me.btnRemoveTermin.Enabled = False
        Me.btnRemoveTerminAlle.Enabled = False
        Me.btnTermin.Enabled = False

        Me.dbcFind.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcFind.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' The @guid parameter receives the service grid's SelectedIndex.
        Me.dbcFind.GetParameter("@guid").ValueObject = Me.grdLeistung.SelectedIndex
        Me.dbcFind.GetParameter("@beginn").ValueObject = Me.Beginn()
        ' The search duration is the LEI_DAUER of the current service row, not the Dauer property.
        Me.dbcFind.GetParameter("@dauer").ValueObject = Me.grdLeistung.GetValue("LEI_DAUER")
        Me.dbcFind.GetParameter("@anzahl").ValueObject = Me.numAnzahl.Value
        Me.dbcFind.GetParameter("@horizont").ValueObject = Me.setHorizont.GetInteger()

        ' The WaitForm runs dbcFind modally and takes on this dialog's TopMost, so it stays in
        ' front. Its DataSet is taken over before the form is disposed.
        Dim _form As New WaitForm(Me.dbcFind, "Termine werden gesucht, bitte haben Sie einen Moment Geduld.")
        _form.TopMost = Me.TopMost
        _form.ShowDialog()
        Me.dtsTermin.DataSet = _form.DataSet
        _form.Dispose()

        ' On error the SUCHE rows of the grid's previous result are cleared so no stale hits stay
        ' visible, and the method returns False.
        If Me.dbcFind.HasErrors Then
            Dim termine As DataSet = CType(Me.grdTermin.DataSource, DataSet)
            If termine IsNot Nothing Then
                termine.Tables("SUCHE").Rows.Clear()
            End If

            Return (False)
        End If

        ' Adds an integer Selected column set to 0 on every row. The checkbox sync and the booking
        ' loop read it with CInt, which would fail on DBNull.
        Me.dtsTermin.DataTable.Columns.Add(New DataColumn("Selected", GetType(Integer)))
        Try
            For Each _termin As DataRow In Me.dtsTermin.DataTable.Rows
                _termin("Selected") = 0
            Next
        Catch

        End Try
        Me.grdTermin.DataSource = Me.dtsTermin.DataSet

        Me.tabBottom.SelectedTab = Me.tabTermine

        ' Removing and booking are possible only when the search returned rows.
        Me.btnRemoveTermin.Enabled = (Me.dtsTermin.Rows.Count > 0)
        Me.btnRemoveTerminAlle.Enabled = Me.btnRemoveTermin.Enabled
        Me.btnTermin.Enabled = Me.btnRemoveTermin.Enabled

        ' Expand Group
        Try

            ' When the first grid group has the caption "Datum", every group header of that group
            ' is collapsed except the one at row 0, because the loop starts at index 1. If reading
            ' a row fails, the loop stops.
            Dim oldGroup As Janus.Windows.GridEX.GridEXGroup
            oldGroup = Me.grdTermin.RootTable.Groups(0)
            If oldGroup.HeaderCaption = "Datum" Then
                For z As Integer = 1 To Me.grdTermin.RowCount - 1
                    Try


                        Dim _row As Janus.Windows.GridEX.GridEXRow = Me.grdTermin.GetRow(z)
                        If _row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                            If _row.Group Is oldGroup Then
                                _row.Expanded = False
                            End If
                        End If
                    Catch
                        Exit For
                    End Try
                Next
            End If
        Catch

        End Try
        Me.grdTermin.SelectFirst()

        Return (True)
    End Function

#Region "Validate / ProcessDialogKey / CloseQueryHandler"

    ''' <summary>
    ''' Base validation runs first. A service must be selected only while the services tab is part
    ''' of the tab control.
    ''' </summary>
    Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean

        If Not MyBase.Validate(showMessage) Then
            Return (False)
        End If

        If Me.tabBottom.TabPages.Contains(Me.tabLeistungen) Then
            If Me.grdLeistung.SelectedItems.Count = 0 Then
                If showMessage Then
                    MessageBox.Show("Bitte wählen Sie mindestens eine Leistung aus.", "Leistungen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Priderex.Control.ControlBase.ActivateTabPage(Me.grdLeistung)
                    Me.grdLeistung.Focus()
                End If

                Return (False)
            End If
        End If

        Return (True)
    End Function

    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean

        ' Only Alt on its own counts: ModifierKeys must equal Keys.Alt exactly, so Alt+Shift+S
        ' does not start a search. Only the character "s" is matched.
        If System.Windows.Forms.Control.ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "s"c
                    Me.btnFind_Click(Me.btnFind, New EventArgs)
                    Return (True)
            End Select
        End If

        Return (MyBase.ProcessDialogChar(charCode))
    End Function

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Dirty is reset before the base closing logic runs, so that logic always sees the dialog
        ' as unmodified.
        MyBase.Dirty = False

        MyBase.OnClosing(e)
    End Sub

#End Region

#Region "PatientNeu, PatientSuche"

    ''' <summary>
    ''' Runs only when the user holds the "P" right. Otherwise form stays unset.
    ''' </summary>
    Private Sub GetPatientDialogHandler(ByRef form As Priderex.Control.FormBase) Handles btnPatientNeu.GetForm
        If Me.CheckRights("P", True) Then
            Me.m_NewPatient = True

            form = New PatientDialog
            form.TopMost = Me.TopMost

            Dim _vorname As String = String.Empty
            Dim _nachname As String = String.Empty
            Try
                ' When text was typed into the patient combo but no patient matched, that text
                ' pre-fills the name fields of the new patient. Text beginning with the "Bitte
                ' wählen " prompt is skipped. The OrElse ensures Substring is called only on text
                ' longer than 13 characters.
                If Me.cboPatient.Text > "" AndAlso Me.cboPatient.Value Is DBNull.Value Then
                    Dim _text As String = Me.cboPatient.Text
                    If _text.Length <= 13 OrElse _text.Substring(0, 13) <> "Bitte wählen " Then
                        ' "meier, HANS" splits at the first comma into surname "Meier" and first
                        ' name "Hans". Text without a comma becomes the surname. Each name is
                        ' lowercased and then its first letter is capitalized, so "VON BERG"
                        ' becomes "Von berg".
                        Dim index As Integer = _text.IndexOf(","c)
                        If index > 0 Then
                            _nachname = Trim(_text.Substring(0, index))
                            _vorname = Trim(_text.Substring(index + 1))
                        Else
                            _nachname = Trim(_text)
                        End If
                        _nachname = _nachname.ToLower
                        _nachname = _nachname.ToUpper.Chars(0) & _nachname.Substring(1)
                        CType(form, PatientDialog).txtNachname.Text = _nachname
                        If _vorname > "" Then
                            _vorname = _vorname.ToLower
                            _vorname = _vorname.ToUpper.Chars(0) & _vorname.Substring(1)
                            CType(form, PatientDialog).txtVorname.Text = _vorname
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
            ' This handler is removed again in AfterClickPatientNeuHandler, so each opening adds
            ' exactly one subscription and takes it away again.
            AddHandler CType(form, PatientDialog).Accepting, AddressOf PatientNeuAcceptingHandler
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the main window's patient task once the new patient dialog is accepted.
    ''' </summary>
    Private Sub PatientNeuAcceptingHandler(ByVal form As Priderex.Control.DialogBase, ByRef result As Priderex.Control.DialogBaseResult)
        MainModule.MainWindow.RefreshPatientTask()
    End Sub

    Private m_NewPatient As Boolean = False
    Private m_SaveHausbesuch As Boolean = False
    Private m_SaveLand As String = ""
    Private m_SaveMitarbeiter As Object = 0

    ''' <summary>
    ''' m_NewPatient stays True only while the patient dialog is open.
    ''' </summary>
    Private Sub AfterClickPatientNeuHandler() Handles btnPatientNeu.AfterClick
        Me.m_NewPatient = False
        RemoveHandler CType(Me.btnPatientNeu.Form, PatientDialog).Accepting, AddressOf PatientNeuAcceptingHandler
    End Sub

    ''' <summary>
    ''' Subscribes to RowInserted on each new grid. AfterClickPatientSucheHandler removes that
    ''' subscription, so they stay paired one to one.
    ''' </summary>
    Private Sub GetPatientGridHandler(ByRef form As Priderex.Control.FormBase) Handles btnPatientSuche.GetForm
        form = New PatientGrid
        form.TopMost = Me.TopMost
        AddHandler CType(form, PatientGrid).RowInserted, AddressOf PatientSucheRowInsertedHandler
    End Sub

    ''' <summary>
    ''' A patient inserted from the search grid counts as a new patient until the grid closes.
    ''' </summary>
    Private Sub PatientSucheRowInsertedHandler()
        Me.m_NewPatient = True
    End Sub

    Private Sub AfterClickPatientSucheHandler() Handles btnPatientSuche.AfterClick
        Me.m_NewPatient = False
        RemoveHandler CType(Me.btnPatientSuche.Form, PatientGrid).RowInserted, AddressOf PatientSucheRowInsertedHandler
    End Sub

#End Region

#Region "Datum/Beginn"

    ''' <summary>
    ''' m_Zeit's date changes are pushed to the calendar. The reverse handler below writes back only
    ''' when the values differ, which stops the two events from triggering each other without end.
    ''' </summary>
    Private Sub DatumChangedHandler(ByVal value As Date) Handles m_Zeit.DatumChanged
        Me.calDatum.Value = value
    End Sub

    Private Sub DatumChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles calDatum.ValueChanged
        If Me.calDatum.Value <> Me.Datum Then
            Me.Datum = Me.calDatum.Value
        End If
    End Sub

    Private Sub BeginnChangedHandler(ByVal value As DateTime) Handles m_Zeit.BeginnChanged
        Me.calBeginn.Value = value
    End Sub

    ''' <summary>
    ''' Same guard as for the date: the value goes back to m_Zeit only when it actually changed, so
    ''' the two handlers do not loop.
    ''' </summary>
    Private Sub BeginnChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles calBeginn.ValueChanged
        If Me.calBeginn.Value <> Me.Beginn Then
            Me.Beginn = Me.calBeginn.Value
        End If
    End Sub

#End Region


#Region "Suchen/Termin eintragen"

    ''' <summary>
    ''' Measures the search in seconds and shows it in txtDauer, which is visible only in debug
    ''' mode.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        If Me.Validate(True) Then
            Dim _dauer As DateTime = Now
            Me.Search()
            Me.txtDauer.Text = Now.Subtract(_dauer).TotalSeconds.ToString
        End If
    End Sub

    ''' <summary>
    ''' Clears every result row and rebinds the grid so it shows the empty table.
    ''' </summary>
    Private Sub btnRemoveTerminAlle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveTerminAlle.Click
        Me.dtsTermin.Rows.Clear()
        Me.grdTermin.DataSource = Me.dtsTermin.DataSet

        Me.btnRemoveTermin.Enabled = False
        Me.btnRemoveTerminAlle.Enabled = False
        Me.btnTermin.Enabled = False
    End Sub

    ''' <summary>
    ''' One hit can span several rows, so every row with the current row's TREFFER is removed. The
    ''' rows are collected first because removing them while enumerating Rows would break the
    ''' enumeration.
    ''' </summary>
    Private Sub btnRemoveTermin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveTermin.Click
        If Me.dtsTermin.Rows IsNot Nothing AndAlso Me.dtsTermin.Rows.Count > 0 Then
            Dim _selected As Integer = DataConvert.ReadInteger(Me.grdTermin.GetValue("TREFFER"))
            Dim _remove As New ArrayList
            For Each _termin As DataRow In Me.dtsTermin.Rows
                If DataConvert.ReadInteger(_termin("TREFFER")) = _selected Then
                    _remove.Add(_termin)
                End If
            Next
            For Each _termin As DataRow In _remove
                Me.dtsTermin.Rows.Remove(_termin)
            Next
            Me.grdTermin.DataSource = Me.dtsTermin.DataSet

            Me.grdTermin.SelectFirst()
            Me.btnRemoveTermin.Enabled = (Me.dtsTermin.Rows.Count > 0)
            Me.btnRemoveTerminAlle.Enabled = Me.btnRemoveTermin.Enabled
            Me.btnTermin.Enabled = Me.btnRemoveTermin.Enabled
        End If
    End Sub

    Private Sub btnTermin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTermin.Click
        ' The patient is required only while booking. It is reset at the end even when validation
        ' fails.
        Me.cboPatient.Required = True
        If Me.Validate(True) Then
            Dim selection As New ArrayList
            ' The selection is every record row with Selected = 1, or the focused row if none is
            ' checked. It is then reduced to distinct TREFFER values, so each hit is booked once.
            For i As Integer = 0 To Me.grdTermin.RowCount - 1
                Dim row As Janus.Windows.GridEX.GridEXRow = Me.grdTermin.GetRow(i)
                If row.RowType = Janus.Windows.GridEX.RowType.Record AndAlso CInt(row.Cells("Selected").Value) = 1 Then
                    selection.Add(i)
                End If
            Next
            If selection.Count = 0 Then
                selection.Add(Me.grdTermin.SelectedItems(0).Position)
            End If

            Dim selected As New ArrayList
            For Each index As Integer In selection
                Dim checkId As Integer = CInt(Me.grdTermin.GetRow(index).Cells("TREFFER").Value)
                If Not selected.Contains(checkId) Then
                    selected.Add(checkId)
                End If
            Next

            Dim _vorbereitung As Boolean = False
            Dim _nachbereitung As Boolean
            Dim _terId As Integer = -1
            Dim terminId As Integer
            Dim _serId As New ArrayList
            Dim _all As New ArrayList
            Dim _data As New Common.DbDataSet
            Dim _guid As Guid = Guid.NewGuid

            ' These parameters stay the same for every inserted row. Only the time and resource
            ' parameters change per row.
            With Me.dbcInsert
                .GetParameter("@ben_kurz").Value = DbConnection.UserName
                .GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                .GetParameter("@pat_id").ValueObject = Me.cboPatient.Value
                ' When the category row is hidden, the category is taken from the chosen patient's
                ' PAT_KAT_ID.
                If Me.cboKategorie.Visible Then
                    .GetParameter("@kat_id").ValueObject = Me.cboKategorie.Value
                Else
                    .GetParameter("@kat_id").ValueObject = Me.cboPatient.GetValue("PAT_KAT_ID")
                End If
                .GetParameter("@checkpast").ValueObject = Me.setCheckPast.GetBoolean
                .GetParameter("@text").Value = Me.txtText.Text
                .GetParameter("@terminprotokoll").ValueObject = Database.Database.TerminprotokollActive


                Dim success As Integer = 0

                ' Each hit gets a fresh GUID, fresh id lists and its own transaction. Rows are
                ' processed in table order.
                For Each treffer As Integer In selected
                    _guid = Guid.NewGuid
                    _serId.Clear()
                    _all.Clear()
                    _terId = -1
                    _vorbereitung = False
                    _nachbereitung = False
                    .BeginTransaction()
                    For Each _row As DataRow In Me.dtsTermin.Rows
                        If DataConvert.ReadInteger(_row("TREFFER")) = treffer Then
                            .GetParameter("@beginn").ValueObject = _row("TER_BEGINN")
                            .GetParameter("@ende").ValueObject = _row("TER_ENDE")
                            .GetParameter("@dauer").ValueObject = _row("TER_DAUER")
                            .GetParameter("@lgr_id").ValueObject = _row("LGR_ID")
                            .GetParameter("@lei_id").ValueObject = _row("LEI_ID")
                            .GetParameter("@mit_id").ValueObject = _row("TER_MIT_ID")
                            .GetParameter("@rau_id").ValueObject = _row("TER_RAU_ID")
                            .GetParameter("@ger_id").ValueObject = _row("TER_GER_ID")
                            .GetParameter("@vorbereitung").ValueObject = False
                            .GetParameter("@nachbereitung").ValueObject = False

                            ' A row with no staff, room or device is inserted and queued in
                            ' _serId. If a resource appointment came before it, that appointment
                            ' (_terId) gets TER_NACHBEREITUNG = 1. Then _vorbereitung marks that
                            ' resource-less rows are waiting.
                            If _row("TER_MIT_ID") Is DBNull.Value AndAlso _row("TER_RAU_ID") Is DBNull.Value AndAlso _row("TER_GER_ID") Is DBNull.Value Then
                                _data.DataSet = .Execute()
                                If .HasErrors Then
                                    .Rollback()
                                    Exit For
                                End If
                                terminId = _data.GetInteger("ResultId")
                                _serId.Add(terminId)
                                If _nachbereitung Then
                                    If _terId > 0 Then
                                        Common.DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_NACHBEREITUNG = 1 WHERE TER_ID = " & DataConvert.Write(_terId), True)
                                    End If
                                End If
                                _vorbereitung = True
                            Else
                                ' A resource row after resource-less rows clears the flag on the
                                ' previous resource appointment and is inserted with @vorbereitung
                                ' True. Example with rows A (resource), B (none), C (resource): A
                                ' gets flag 1 at B, then 0 at C. C is saved with vorbereitung, and
                                ' B and C share the GUID.
                                If _vorbereitung AndAlso _terId > 0 Then
                                    Common.DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_NACHBEREITUNG = 0 WHERE TER_ID = " & DataConvert.Write(_terId), True)
                                End If
                                .GetParameter("@vorbereitung").ValueObject = _vorbereitung
                                _data.DataSet = .Execute()
                                If .HasErrors Then
                                    .Rollback()
                                    Exit For
                                End If
                                terminId = _data.GetInteger("ResultId")
                                _terId = terminId
                                _nachbereitung = True
                                If _vorbereitung AndAlso _serId.Count > 0 Then
                                    For Each id As Integer In _serId
                                        ' Linking sets the shared GUID, sets Modified to 2 and
                                        ' resets the three sync columns. These updates run through
                                        ' Common.DbCommand, not through dbcInsert.
                                        Common.DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(_guid) & ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, TER_SYNC_RECEIVED = null WHERE TER_ID = " & DataConvert.Write(id), True)
                                    Next
                                    Common.DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(_guid) & ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, TER_SYNC_RECEIVED = null WHERE TER_ID = " & DataConvert.Write(terminId), True)
                                    _serId.Clear()
                                End If
                                _vorbereitung = False
                            End If
                            _all.Add(terminId)
                        End If
                    Next

                    ' Commit only when no insert failed. A failure rolls back this hit, shows one
                    ' message and skips the remaining hits. Hits committed before it stay saved.
                    If Not .HasErrors Then
                        .Commit()
                        ' Resource-less rows left in _serId at the end, as in A (resource), B
                        ' (none), are linked to the last resource appointment _terId.
                        If _serId.Count > 0 Then
                            For Each id As Integer In _serId
                                Common.DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(_guid) & ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, TER_SYNC_RECEIVED = null WHERE TER_ID = " & DataConvert.Write(id), True)
                            Next
                            Common.DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(_guid) & ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, TER_SYNC_RECEIVED = null WHERE TER_ID = " & DataConvert.Write(_terId), True)
                        ElseIf _all.Count > 1 Then
                            For Each id As Integer In _all
                                Common.DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(_guid) & ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, TER_SYNC_RECEIVED = null WHERE TER_ID = " & DataConvert.Write(id), True)
                                Common.DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_GUID = " & DataConvert.Write(_guid) & ", Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, TER_SYNC_RECEIVED = null WHERE TER_REF_ID IN (SELECT TER_ID FROM ST_TERMIN WHERE TER_GUID = " & DataConvert.Write(_guid) & ")", True)
                            Next
                        End If
                        ' The colour update runs for terminId, the last row inserted in this hit.
                        Me.dbcUpdateTerminFarbe.GetParameter("@id").ValueObject = terminId
                        Me.dbcUpdateTerminFarbe.Execute()
                        success += 1
                        ' With several hits, the success message and calendar refresh come once,
                        ' after the last successful hit. With a single hit they follow at once.
                        ' Errors from the calendar refresh are ignored.
                        If selected.Count > 1 Then
                            If success = selected.Count Then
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
                    Else
                        MessageBox.Show("Der Termin konnte nicht gespeichert werden.", "Termin speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If
                Next
            End With

            ' The rows of every selected hit are taken out of the results, collected first as in
            ' btnRemoveTermin_Click, and the buttons then follow the remaining row count.
            Dim _remove As New ArrayList
            For Each _termin As DataRow In Me.dtsTermin.Rows
                If selected.Contains(CInt(_termin("TREFFER"))) Then
                    _remove.Add(_termin)
                End If
            Next
            For Each _termin As DataRow In _remove
                Me.dtsTermin.Rows.Remove(_termin)
            Next
            Me.grdTermin.DataSource = Me.dtsTermin.DataSet

            Me.grdTermin.SelectFirst()
            Me.btnRemoveTermin.Enabled = (Me.dtsTermin.Rows.Count > 0)
            Me.btnRemoveTerminAlle.Enabled = Me.btnRemoveTermin.Enabled
            Me.btnTermin.Enabled = Me.btnRemoveTermin.Enabled
        End If
        Me.cboPatient.Required = False
    End Sub

#End Region

    Private m_SavePatient As Object = 0

    ''' <summary>
    ''' Acts only when the patient id really changes, comparing as integers. The category is filled
    ''' from the patient's PAT_KAT_ID only when the category row is visible and still empty, so a
    ''' category the user chose is never overwritten.
    ''' </summary>
    Private Sub cboPatient_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPatient.ValueChanged
        If Not DataConvert.ReadInteger(Me.cboPatient.Value) = DataConvert.ReadInteger(Me.m_SavePatient) Then
            If Me.cboKategorie.Visible AndAlso Me.cboKategorie.Value Is DBNull.Value Then
                Me.cboKategorie.Value = Me.cboPatient.GetValue("PAT_KAT_ID")
            End If
            Me.m_SavePatient = Me.cboPatient.Value
        End If
    End Sub

    ''' <summary>
    ''' Copies the changed row's Selected value to every record row with the same TREFFER, so a hit
    ''' is always checked or unchecked as a whole. UpdateData then writes the grid edits back to the
    ''' bound table. Errors are ignored.
    ''' </summary>
    Private Sub grdTerminCheckBoxClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdTermin.CellValueChanged
        Try
            Dim treffer As Integer = CInt(DirectCast(sender, Priderex.Control.GridExBase).GetValue("TREFFER"))
            Dim selected As Integer = CInt(DirectCast(sender, Priderex.Control.GridExBase).GetValue("Selected"))

            For i As Integer = 0 To Me.grdTermin.RowCount - 1
                Dim row As Janus.Windows.GridEX.GridEXRow = Me.grdTermin.GetRow(i)
                If row.RowType = Janus.Windows.GridEX.RowType.Record AndAlso CInt(row.Cells("TREFFER").Value) = treffer Then
                    row.BeginEdit()
                    row.Cells("Selected").Value = selected
                    row.EndEdit()
                End If
            Next
            Me.grdTermin.UpdateData()
        Catch

        End Try
    End Sub

End Class
