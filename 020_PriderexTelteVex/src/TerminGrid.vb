' Shows the rows of table ST_TERMIN in the Janus grid grdTermin, filtered by patient, group,
' staff, room, device, status and a date range, and lets the user change, delete, insert, print
' and export them. The constructor sets up one colour style per status and fills every filter
' combo with a query bound to the current user name and login time. Each filter's change handler
' compares the new value with its saved m_Save* field and calls Fill only on a real change. Fill
' reloads dbcSelect and restores the previous selection. Change, Delete and Insert check rights
' through CheckTerminRights or CheckRights before opening a dialog or deleting. After a successful
' delete, the linked order is synchronised and the main window views are refreshed.
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Priderex.Control
Imports Janus.Windows.GridEX

''' <summary>
''' The grid behaviour comes from the base class through the members set in the constructor:
''' GridControl, TableName, TablePrefix and EditRights. SelectedIndex, Caller and TopMost are read
''' from there as well.
''' </summary>
Public Class TerminGrid

    ''' <summary>
    ''' The constructor fills this once, with one entry per appointment status and its colour. It is
    ''' exposed through AppointmentStati.
    ''' </summary>
    Private m_AppointmentStati As New AppointmentStatusCollection
    ''' <summary>
    ''' Maps a status name (the enum's ToString) to a GridEXFormatStyle whose fore and back colours
    ''' are equal, so the StatusDisplay cell shows as a solid block. The lookup in
    ''' GridFormattingRowHandler uses the row's TER_STATUS text, so a style is found only when that
    ''' text matches an enum name; a missing key yields Nothing from the Hashtable.
    ''' </summary>
    Private m_AppointmentStyles As New Hashtable
    ''' <summary>
    ''' Holds the last applied start and end of the range. The date handlers compare against these
    ''' so that setting a calendar to its current value does not cause a second Fill. Their
    ''' difference is the range length that is kept when the start passes the end, or the end passes
    ''' the start.
    ''' </summary>
    Private m_SaveBeginn As Date
    Private m_SaveEnde As Date
    ''' <summary>
    ''' Holds the last status text. It starts as "", the same as cboStatus.NullValue, so the empty
    ''' status at start-up does not trigger a Fill.
    ''' </summary>
    Private m_SaveStatus As String = ""
    Private m_SavePatient As Integer = -1
    Private m_SaveGruppe As Integer = -1
    Private m_SaveMitarbeiter As Integer = -1
    Private m_SaveRaum As Integer = -1
    Private m_SaveGeraet As Integer = -1
    ''' <summary>
    ''' A strike-through row style, applied in GridFormattingRowHandler to rows whose TER_DELETED is
    ''' 1.
    ''' </summary>
    Private m_DeletedStyle As GridEXFormatStyle

    ''' <summary>
    ''' InitializeComponent must run first, because every later step touches the designer's controls
    ''' and commands.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Beschriftung patient einstellen
        cboPatient.EmptyText = Config.Config.Patient.EmptyText
        cboPatient.NullText = Config.Config.Patient.NullText
        cboPatient.ValidateName = Config.Config.Patient.S1

        'Beschriftung auftrag einstellen
        grdTermin.RootTable.Columns("TER_AUF_NUMMER").Caption = Config.Config.Auftrag.S1
        If Not Config.Config.Auftrag.Visible Then
            grdTermin.RootTable.Columns("TER_AUF_NUMMER").Visible = False
        End If

        'Angemeldet
        AppointmentStati.Add(New AppointmentStatus(TerminStatus.ANGEMELDET, TerminStatus.ANGEMELDET.ToString, Color.Gainsboro))
        Dim styleAngemeldet As New GridEXFormatStyle
        styleAngemeldet.ForeColor = Color.Gainsboro
        styleAngemeldet.BackColor = Color.Gainsboro
        m_AppointmentStyles.Add(TerminStatus.ANGEMELDET.ToString, styleAngemeldet)

        'Frei
        setTerminFrei.Read()
        AppointmentStati.Add(New AppointmentStatus(TerminStatus.FREI, TerminStatus.FREI.ToString, setTerminFrei.GetColor))
        Dim styleFrei As New GridEXFormatStyle
        styleFrei.ForeColor = setTerminFrei.GetColor
        styleFrei.BackColor = setTerminFrei.GetColor
        m_AppointmentStyles.Add(TerminStatus.FREI.ToString, styleFrei)

        'Reserviert
        setTerminReserviert.Read()
        AppointmentStati.Add(New AppointmentStatus(TerminStatus.RESERVIERT, TerminStatus.RESERVIERT.ToString, setTerminReserviert.GetColor))
        Dim styleReserviert As New GridEXFormatStyle
        styleReserviert.ForeColor = setTerminReserviert.GetColor
        styleReserviert.BackColor = setTerminReserviert.GetColor
        m_AppointmentStyles.Add(TerminStatus.RESERVIERT.ToString, styleReserviert)

        'Terminiert
        setTerminTerminiert.Read()
        AppointmentStati.Add(New AppointmentStatus(TerminStatus.TERMINIERT, TerminStatus.TERMINIERT.ToString, setTerminTerminiert.GetColor))
        Dim styleTerminiert As New GridEXFormatStyle
        styleTerminiert.ForeColor = setTerminTerminiert.GetColor
        styleTerminiert.BackColor = setTerminTerminiert.GetColor
        m_AppointmentStyles.Add(TerminStatus.TERMINIERT.ToString, styleTerminiert)

        'Abgesagt
        setTerminAbgesagt.Read()
        AppointmentStati.Add(New AppointmentStatus(TerminStatus.ABGESAGT, TerminStatus.ABGESAGT.ToString, setTerminAbgesagt.GetColor))
        Dim styleAbgesagt As New GridEXFormatStyle
        styleAbgesagt.ForeColor = setTerminAbgesagt.GetColor
        styleAbgesagt.BackColor = setTerminAbgesagt.GetColor
        m_AppointmentStyles.Add(TerminStatus.ABGESAGT.ToString, styleAbgesagt)

        'Wahrgenommen
        setTerminWahrgenommen.Read()
        AppointmentStati.Add(New AppointmentStatus(TerminStatus.WAHRGENOMMEN, TerminStatus.WAHRGENOMMEN.ToString, setTerminWahrgenommen.GetColor))
        Dim styleWahrgenommen As New GridEXFormatStyle
        styleWahrgenommen.ForeColor = setTerminWahrgenommen.GetColor
        styleWahrgenommen.BackColor = setTerminWahrgenommen.GetColor
        m_AppointmentStyles.Add(TerminStatus.WAHRGENOMMEN.ToString, styleWahrgenommen)

        'Ausgefallen
        setTerminAusgefallen.Read()
        AppointmentStati.Add(New AppointmentStatus(TerminStatus.AUSGEFALLEN, TerminStatus.AUSGEFALLEN.ToString, setTerminAusgefallen.GetColor))
        Dim styleAusgefallen As New GridEXFormatStyle
        styleAusgefallen.ForeColor = setTerminAusgefallen.GetColor
        styleAusgefallen.BackColor = setTerminAusgefallen.GetColor
        m_AppointmentStyles.Add(TerminStatus.AUSGEFALLEN.ToString, styleAusgefallen)

        'Kopiert
        AppointmentStati.Add(New AppointmentStatus(TerminStatus.KOPIERT, TerminStatus.KOPIERT.ToString, Color.DarkOrchid))
        Dim styleKopiert As New GridEXFormatStyle
        styleKopiert.ForeColor = Color.DarkOrchid
        styleKopiert.BackColor = Color.DarkOrchid
        m_AppointmentStyles.Add(TerminStatus.KOPIERT.ToString, styleKopiert)

        'Geblockt
        AppointmentStati.Add(New AppointmentStatus(TerminStatus.GEBLOCKT, TerminStatus.GEBLOCKT.ToString, Color.DarkGray))
        Dim styleGeblockt As New GridEXFormatStyle
        styleGeblockt.ForeColor = Color.DarkGray
        styleGeblockt.BackColor = Color.DarkGray
        m_AppointmentStyles.Add(TerminStatus.GEBLOCKT.ToString, styleGeblockt)

        ' The inherited search label and box are not used by this grid.
        lblSearch.Visible = False
        txtSearch.Visible = False

        ' These assignments point the base class at grdTermin and table ST_TERMIN with prefix TER.
        ' EditRights "T" is the same right letter that CheckTerminRights tests first.
        GridControl = grdTermin
        m_DeletedStyle = New GridEXFormatStyle()
        m_DeletedStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
        Me.TableName = "ST_TERMIN"
        Me.TablePrefix = "TER"
        EditRights = "T"

        ' Gives the Monday of the current week, because Sunday is 0. On a Wednesday (DayOfWeek 3),
        ' AddDays(1 - 3) goes back 2 days to Monday, and the end is Monday + 4, a Friday. On a
        ' Sunday, AddDays(1) gives the following Monday.
        m_SaveBeginn = Today.AddDays(1 - Today.DayOfWeek)
        m_SaveEnde = m_SaveBeginn.AddDays(4)
        ' The saved fields are set before the calendars, so the ValueChanged handlers see no
        ' change and do not call Fill while the object is being built.
        calBeginn.Value = m_SaveBeginn
        calEnde.Value = m_SaveEnde

        ' Registers for changes to the shared "PatientUnique" data set, so cboPatient can be
        ' reloaded by PatientDataSetChangedHandler.
        DataSetFactory.AddHandler("PatientUnique", AddressOf PatientDataSetChangedHandler)

        ' Each combo's query receives the user name and login time before Fill loads its list. The
        ' id combos use 0 as NullValue; the status combo uses "".
        cboPatient.NullValue = 0
        dbcPatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcPatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboPatient.Fill()

        cboGruppe.NullValue = 0
        dbcGruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboGruppe.Fill()

        cboStatus.NullValue = ""
        dbcStatus.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcStatus.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboStatus.Fill()

        cboMitarbeiter.NullValue = 0
        dbcMitarbeiter.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcMitarbeiter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboMitarbeiter.Fill()

        cboRaum.NullValue = 0
        dbcRaum.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcRaum.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboRaum.Fill()

        cboGeraet.NullValue = 0
        dbcGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboGeraet.Fill()

        cboGeraet.NullValue = 0
        dbcGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboGeraet.Fill()

        ' In Express configuration the group filter and its search button are hidden.
        StartControl = calBeginn
        cboGruppe.Visible = Not Config.Config.Express
        btnGruppeSuche.Visible = Not Config.Config.Express
        ReportVisible = True
    End Sub

#Region " Designer Components "

    ''' <summary>
    ''' The designer attributes let the collection be edited in the designer and serialise its
    ''' content rather than the reference. The getter returns the same instance the constructor
    ''' fills.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(System.ComponentModel.Design.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property AppointmentStati() As AppointmentStatusCollection
        Get
            Return (m_AppointmentStati)
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Opens TerminDialog on the selected row after the rights check. If the dialog returns OK and
    ''' the appointment has a series (Serie is not DBNull), SerieDialog is opened on that series,
    ''' and its result is returned instead of the first dialog's.
    ''' </summary>
    Public Overrides Function Change() As DialogResult
        'Zugriffspruefung
        If Not CheckTerminRights(MyBase.SelectedIndex()) Then
            Change = DialogResult.Cancel
            Exit Function
        End If
        Dim theDialog As TerminDialog
        Dim theResult As DialogResult

        theDialog = CType(GetDialog(), TerminDialog)
        theDialog.TopMost = MyBase.TopMost
        theDialog.IndexValue = MyBase.SelectedIndex
        theResult = theDialog.ShowDialog
        If theResult = DialogResult.OK AndAlso theDialog.Serie IsNot DBNull.Value Then
            Dim serienDialog As New SerieDialog With {.TopMost = MyBase.TopMost, .IndexValue = theDialog.Serie}
            Return serienDialog.ShowDialog()
        Else
            Return theResult
        End If
    End Function

    ''' <summary>
    ''' Returns True for users with right "T". A user without "T" who has right "E" and a positive
    ''' UserAlias may handle only appointments whose TER_MIT_ID equals that alias. For example, with
    ''' alias 7, an appointment with TER_MIT_ID 5 is refused and one with 7 is allowed. When
    ''' showMessage is set, a refusal shows the message through CheckRights("T", True).
    ''' </summary>
    Private Function CheckTerminRights(ByVal indexValue As Object, Optional ByVal showMessage As Boolean = True) As Boolean
        'Zugriffspruefung
        If Not CheckRights("T", False) Then
            ' A UserAlias of 0 or less means there is no staff id to compare with, so access is
            ' refused.
            If Not CheckRights("E", False) OrElse CInt(DbConnection.UserAlias) <= 0 Then
                If showMessage Then
                    CheckRights("T", True)
                End If
                Return False
            Else
                'Bei eigenen Terminen MitId prüfen
                Dim terminIndex As Object
                ' A composite key arrives as an Object array whose first element is TER_ID; a
                ' plain key is the TER_ID itself.
                If TypeOf (indexValue) Is Object() Then
                    terminIndex = CType(indexValue, Object())(0)
                Else
                    terminIndex = indexValue
                End If
                Dim checkCommand As New DbCommand("select TER_MIT_ID from ST_TERMIN where TER_ID = @ter_id")
                Dim terIdParameter As New DbParameter
                terIdParameter.DbType = System.Data.DbType.Int32
                terIdParameter.ParameterName = "@ter_id"
                checkCommand.Parameters.Add(terIdParameter)
                checkCommand.GetParameter("@ter_id").ValueObject = terminIndex
                ' The appointment's staff id is read from the database rather than from the grid,
                ' so the check also holds for rows that are not current.
                If DataConvert.ReadInteger(checkCommand.ExecuteScalar) <> CInt(DbConnection.UserAlias) Then
                    If showMessage Then
                        CheckRights("T", True)
                    End If
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks rights on the current row, decides between group mode and plain delete, then deletes
    ''' either every selected record row or only the current one. The main window views are
    ''' refreshed when at least one delete succeeded.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        'Zugriffspruefung
        If Not CheckTerminRights(MyBase.SelectedIndex()) Then
            Delete = False
            Exit Function
        End If
        'In Gruppen löschen? default = True, Löschen nicht möglich 
        Dim result As Boolean = True
        Dim deleted As Boolean = False

        ' Group mode means a patient or group filter is set and the current row has a group name
        ' and a patient. It is evaluated for the current row, which picks the question; with
        ' several rows selected, each of them is then judged by its own group name and patient.
        Dim datenvorhanden As Boolean = ((cboPatient.Value IsNot DBNull.Value) OrElse (cboGruppe.Value IsNot DBNull.Value)) _
        AndAlso DataConvert.ReadString(grdTermin.GetValue("TER_GRU_NAME")) > "" AndAlso DataConvert.ReadInteger(grdTermin.GetValue("TER_PAT_ID")) > 0
        ' With several rows selected, one question covers all of them, and the overload is then
        ' called per row with prompt False.
        If grdTermin.SelectedItems.Count > 1 Then
            ' Read once, before the question: a refill while it is open selects other rows.
            Dim auswahl As GridEXSelectedItem() = grdTermin.SelectedItems.Cast(Of GridEXSelectedItem)().ToArray()
            If datenvorhanden Then
                If MessageBox.Show("Wollen Sie die ausgewählten Termine löschen bzw. die Teilnehmer aus den Gruppenterminen entfernen?", "Termine löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Delete = False
                    Exit Function
                End If
            Else
                If MessageBox.Show("Wollen Sie die ausgewählten Termine löschen?", "Termine löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Delete = False
                    Exit Function
                End If
            End If
            'Mehrfachselektion
            For idx As Integer = 0 To auswahl.Length - 1
                Dim SelectedItem As GridEXSelectedItem = auswahl(idx)
                If SelectedItem.RowType = RowType.Record Then
                    Dim terId As Object = CType(SelectedItem.GetRow.DataRow, DataRowView)("TER_ID")
                    Dim terTyp As Int32 = CInt(CType(SelectedItem.GetRow.DataRow, DataRowView)("TER_TYP"))
                    Dim isLast As Boolean = (idx = auswahl.Length - 1)
                    ' In group mode each row is judged by its own group name and patient, and a
                    ' participant's row is named by its key TER_ID;TER_PAT_ID.
                    Dim patId As Integer = DataConvert.ReadInteger(CType(SelectedItem.GetRow.DataRow, DataRowView)("TER_PAT_ID"))
                    Dim gruppe As Boolean = datenvorhanden AndAlso DataConvert.ReadString(CType(SelectedItem.GetRow.DataRow, DataRowView)("TER_GRU_NAME")) > "" AndAlso patId > 0
                    ' The first failing row stops the loop and makes the result False. Rows
                    ' deleted before it stay deleted, and since deleted is True the views are
                    ' still refreshed.
                    If Not Delete(False, gruppe, If(gruppe, New Object() {terId, patId}, terId), isLast, terTyp) Then
                        result = False
                        Exit For
                    Else
                        deleted = True
                    End If
                End If
            Next
        Else
            'Einzelselektion
            result = Delete(True, datenvorhanden, Nothing, True)
            deleted = result
        End If
        ' The calendar, order and appointment task views are refreshed only after something was
        ' actually removed.
        If deleted Then
            MainWindow.RefreshKalender()
            MainWindow.RefreshAuftragTask()
            MainWindow.RefreshTerminTask()
        End If
        Return result
    End Function

    ''' <summary>
    ''' Removes one appointment. In group mode it removes the participant through
    ''' dbcDeleteTerminGruppe; otherwise it deletes the appointment through the base class or
    ''' through TerminDialog. index is Nothing for the current row, a TER_ID, or {TER_ID, PAT_ID} in
    ''' group mode. promptSeries and terTyp only matter on the TerminDialog path.
    ''' </summary>
    Public Overloads Function Delete(ByVal prompt As Boolean, ByVal groups As Boolean, ByVal index As Object, ByVal promptSeries As Boolean, Optional terTyp As Int32 = 0) As Boolean
        ' The order id is read from the grid's current row before anything is deleted, because the
        ' row may be gone after the delete.
        Dim auftragId = DataConvert.ReadInteger(grdTermin.GetValue("TER_AUF_ID"))

        ' Rights are checked again here, because this overload can also be called directly.
        If index Is Nothing Then
            'Einzelselektion Zugriffspruefung
            If Not CheckTerminRights(MyBase.SelectedIndex()) Then
                Delete = False
                Exit Function
            End If
        Else
            'Mehrfach Zugriffspruefung
            If Not CheckTerminRights(index) Then
                Delete = False
                Exit Function
            End If
        End If

        Dim text As String = String.Empty
        ' The question text is built only when asking in group mode. It names the group when
        ' TER_GRU_ID is positive and otherwise says only that this is a group appointment.
        If prompt AndAlso groups Then
            text = "Wollen Sie den Teilnehmer """ & DataConvert.ReadString(grdTermin.GetValue("TER_PAT_NAME")) & """ aus dem "
            If DataConvert.ReadInteger(grdTermin.GetValue("TER_GRU_ID")) > 0 Then
                text &= "Termin für die Gruppe """ & DataConvert.ReadString(grdTermin.GetValue("TER_GRU_NAME")) & """"
            Else
                text &= "Gruppentermin"
            End If
            text += " entfernen?"
        End If

        ' In group mode the ids come from the current row unless index supplies {TER_ID, PAT_ID}.
        If groups Then
            ' Read once, before the question: a refill while it is open selects another row.
            Dim terId As Object = grdTermin.GetValue("TER_ID"), patId As Object = grdTermin.GetValue("TER_PAT_ID")
            If index IsNot Nothing Then
                terId = CType(index, Object())(0)
                patId = CType(index, Object())(1)
            End If
            ' With prompt False the participant is removed without a question.
            If Not prompt OrElse MessageBox.Show(text, "Teilnehmer entfernen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                dbcDeleteTerminGruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcDeleteTerminGruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcDeleteTerminGruppe.GetParameter("@ter_id").ValueObject = terId
                dbcDeleteTerminGruppe.GetParameter("@pat_id").ValueObject = patId
                dbcDeleteTerminGruppe.Execute()

                ' The result of the whole group branch is whether the removal command reported
                ' errors.
                Dim success = Not dbcDeleteTerminGruppe.HasErrors
                ' The waiting-list offer is made only after a successful removal and only while
                ' setWartelisteSms reads False.
                If success AndAlso Not setWartelisteSms.GetBoolean Then
                    Dim ds As New DbDataSet
                    dbcFillWarteliste.GetParameter("@ben_kurz").Value = DbConnection.UserName
                    dbcFillWarteliste.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                    dbcFillWarteliste.GetParameter("@ter_id").ValueObject = terId
                    dbcFillWarteliste.Fill(ds.DataSet)
                    ' The offer is made only when the waiting-list query ran without errors and
                    ' returned at least one row.
                    If Not dbcFillWarteliste.HasErrors AndAlso Not ds.Rows Is Nothing AndAlso ds.Rows.Count > 0 Then
                        If MessageBox.Show("Wollen Sie den frei gewordenen Platz mit dem ersten Eintrag aus der Warteliste besetzen?", "Gruppentermin", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            dbcCreateTerminWarteliste.GetParameter("@ben_kurz").Value = DbConnection.UserName
                            dbcCreateTerminWarteliste.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                            dbcCreateTerminWarteliste.GetParameter("@ter_id").ValueObject = terId
                            ' Creates the waiting-list entry for the same appointment id that was
                            ' just freed.
                            dbcCreateTerminWarteliste.Execute()

                            If Not dbcCreateTerminWarteliste.HasErrors Then
                                ' The confirmation names the entry from the filled data set and
                                ' adds phone and mobile lines only when they are not empty.
                                Dim infotext = Config.Config.Patient.Full1 & " " & ds.GetString("PAT_NAME") & vbCrLf
                                If ds.GetString("ADR_TELEFON") > "" Then
                                    infotext &= vbCrLf & "Telefon: " & ds.GetString("ADR_TELEFON")
                                End If
                                If ds.GetString("TER_MOBIL") > "" Then
                                    infotext &= vbCrLf & "Mobil: " & ds.GetString("TER_MOBIL")
                                End If
                                infotext &= vbCrLf & vbCrLf & "wurde in den Termin eingetragen."
                                MessageBox.Show(infotext, "Gruppentermin", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If

                ' After a successful removal, the services of a linked order (positive TER_AUF_ID)
                ' are synchronised.
                If success AndAlso auftragId > 0 Then
                    XmlAuftrag.SyncLeistung(auftragId, "", True, Nothing, MyBase.TopMost)
                End If
                Return success
            End If
            ' The participant stays when the question is answered No.
            Return False
        Else
            ' A confirmation on delete is requested only for series appointments. In the single
            ' path terTyp stays 0, but that path does not use the dialog.
            Dim promptOnDelete As Boolean = False
            If terTyp = TerminTyp.SERIENTERMIN Then promptOnDelete = True
            If index Is Nothing Then
                ' Rights were already decided by CheckTerminRights, which also admits "E" users
                ' for their own appointments. EditRights is therefore emptied for the base Delete
                ' and set back afterwards.
                Dim rights As String = MyBase.EditRights
                MyBase.EditRights = ""
                Delete = (MyBase.Delete())
                MyBase.EditRights = rights
                If Delete AndAlso auftragId > 0 Then
                    XmlAuftrag.SyncLeistung(auftragId, "", True, Nothing, MyBase.TopMost)
                End If
            Else
                ' Rows from a multiple selection are deleted through TerminDialog by key, not
                ' through the grid's current row.
                Dim theDialog As TerminDialog
                theDialog = CType(GetDialog(), TerminDialog)
                theDialog.TopMost = MyBase.TopMost
                theDialog.PromptOnDelete = promptOnDelete
                theDialog.PromptOnSeries = promptSeries
                theDialog.IndexValue = index
                Delete = (theDialog.Delete)
                If Delete AndAlso auftragId > 0 Then
                    XmlAuftrag.SyncLeistung(auftragId, "", True, Nothing, MyBase.TopMost)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Reloads the grid from dbcSelect with the current filters. Users with empty UserRights and a
    ''' positive alias are fixed to their own staff id. Setting cboMitarbeiter.Value can raise
    ''' MitarbeiterChangedHandler, which calls Fill again only when the id differs from
    ''' m_SaveMitarbeiter.
    ''' </summary>
    Public Overrides Sub Fill()
        If DbConnection.UserRights = "" AndAlso CInt(DbConnection.UserAlias) > 0 Then
            cboMitarbeiter.Value = CInt(DbConnection.UserAlias)
            cboMitarbeiter.Enabled = False
        Else
            ' The staff combo is unlocked and cleared only if an earlier call locked it, so a
            ' filter the user chose is kept.
            If cboMitarbeiter.Enabled = False Then
                cboMitarbeiter.Enabled = True
                cboMitarbeiter.Value = DBNull.Value
            End If
        End If

        ' The order-number column is shown only when dbcCheckAuftrag returns a count above 0. Any
        ' error leaves the column as it was.
        If Config.Config.Auftrag.Visible Then
            Try
                Dim cnt As Integer = DataConvert.ReadInteger(dbcCheckAuftrag.Execute)
                grdTermin.RootTable.Columns("TER_AUF_NUMMER").Visible = cnt > 0
            Catch
            End Try
        End If

        ' The export button is shown once the setting is True; Fill never hides it again.
        If setExport.GetBoolean() Then
            btnExport.Visible = True
        End If

        Dim theDataSet As New DataSet
        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' Only when the grid has no caller is the per-user ShowDeleted setting applied. The
        ' setting name gets the user name as a suffix when there is one.
        If Caller Is Nothing Then
            'Parameter holen: In Dialog nicht gelöschte Termine suchen!
            If DbConnection.UserName > "" Then
                setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            End If
            setShowDeleted.Read()
            dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean
        End If
        ' Combo values are passed as they are, so an empty filter reaches the query as the combo's
        ' value for no selection.
        dbcSelect.GetParameter("@pat_id").ValueObject = cboPatient.Value
        dbcSelect.GetParameter("@gru_id").ValueObject = cboGruppe.Value
        dbcSelect.GetParameter("@mit_id").ValueObject = cboMitarbeiter.Value
        dbcSelect.GetParameter("@rau_id").ValueObject = cboRaum.Value
        dbcSelect.GetParameter("@ger_id").ValueObject = cboGeraet.Value

        ' When everything is shown, the date parameters are empty strings instead of the calendar
        ' values.
        If chkAlleAnzeigen.Checked Then
            dbcSelect.GetParameter("@beginn").Value = ""
            dbcSelect.GetParameter("@ende").Value = ""
        Else
            dbcSelect.GetParameter("@beginn").ValueObject = calBeginn.Value
            dbcSelect.GetParameter("@ende").ValueObject = calEnde.Value
        End If
        dbcSelect.GetParameter("@status").ValueObject = cboStatus.Value

        ' @limit is True only when everything is shown and no patient, group, staff, room, device
        ' or status filter is set, judged by the saved values being 0 or "".
        If chkAlleAnzeigen.Checked AndAlso m_SavePatient = 0 AndAlso m_SaveMitarbeiter = 0 AndAlso m_SaveGruppe = 0 AndAlso m_SaveMitarbeiter = 0 AndAlso m_SaveRaum = 0 AndAlso m_SaveGeraet = 0 AndAlso m_SaveStatus = "" Then
            dbcSelect.GetParameter("@limit").ValueObject = True
        Else
            dbcSelect.GetParameter("@limit").ValueObject = False
        End If

        dbcSelect.Fill(theDataSet)

        If Not dbcSelect.HasErrors Then
            'Daten: Ueberschreiben des Namens des Ereignisses ansonsten wird die TerminId angezeigt
            'und Ueberschreiben des TerminRechtes
            Dim view As Object() = CType(grdTermin.SelectedIndex, Object())
            For Each dr As DataRow In theDataSet.Tables("ST_TERMIN").Rows
                ' Rows without a patient name show the group name instead, so group appointments
                ' are named in the grid.
                If DataConvert.ReadString(dr("TER_PAT_NAME")) <= "" Then
                    dr("TER_PAT_NAME") = dr("TER_GRU_NAME")
                End If
                ' The comparison is made in upper case. "XML" is shown under a fixed label, and
                ' "SMS", "SUPER" and "WEB" are blanked out.
                Dim value = DataConvert.ReadString(dr("TER_BEN_KURZ")).ToUpper()
                If value = "XML" Then
                    dr("TER_BEN_KURZ") = "TERMINHELD"
                ElseIf value = "SMS" OrElse value = "SUPER" OrElse value = "WEB" Then
                    dr("TER_BEN_KURZ") = ""
                End If
            Next

            grdTermin.DataSource = theDataSet
            If Not view Is Nothing Then
                If theDataSet.Tables(0).Rows.Contains(view) Then
                    grdTermin.SelectedIndex() = view
                Else
                    grdTermin.SelectFirst()
                End If
            Else
                grdTermin.SelectFirst()
            End If
        End If

        ' The name column caption gets " / Gruppe" only when neither a patient nor a group filter
        ' is set and the configuration is not Express.
        Dim patient_ = Config.Config.Patient.S1
        If cboPatient.Value Is DBNull.Value AndAlso cboGruppe.Value Is DBNull.Value AndAlso Not Config.Config.Express Then patient_ &= " / Gruppe"
        grdTermin.RootTable.Columns("TER_PAT_NAME").Caption = patient_
    End Sub

    ''' <summary>
    ''' Each call returns a new dialog, so Change and Delete never share dialog state.
    ''' </summary>
    Public Overrides Function GetDialog() As DialogBase
        Return New TerminDialog
    End Function

    ''' <summary>
    ''' Inserting needs right "T" or "E". Without either, the "T" message is shown and Nothing is
    ''' returned.
    ''' </summary>
    Public Overrides Function Insert() As Object
        'Zugriffspruefung
        If Not CheckRights("T", False) AndAlso Not CheckRights("E", False) Then
            CheckRights("T", True)
            Insert = Nothing
            Exit Function
        End If

        Dim theDialog As New TerminInsertDialog
        theDialog.TopMost = MyBase.TopMost
        theDialog.Datum = Today
        ' Proposes the next full hour. At 14:37, Now.Hour + 1 = 15 gives today 15:00; at 23:10 it
        ' gives 24 hours, which is midnight of the next day.
        theDialog.Beginn = Today.AddHours(Now.Hour + 1)
        ' RefreshAfterInsertHandler is called when the dialog accepts, and the result it sets
        ' decides whether the insert counts as OK.
        AddHandler theDialog.Accepting, AddressOf RefreshAfterInsertHandler
        If theDialog.ShowDialog() = DialogResult.OK Then
            Insert = theDialog.IndexValue
        Else
            Insert = Nothing
        End If

    End Function

    ''' <summary>
    ''' The layout is stored and loaded under the form's Name, which SaveLayout uses as well.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return Priderex.TelteVex.Database.DbLayout.LoadLayout(MyBase.Name)
    End Function

    ''' <summary>
    ''' The user picks a report from the "Termine" area, and only OK leads to Print with the chosen
    ''' name.
    ''' </summary>
    Public Overrides Sub OnPrintReport()
        Dim reportGrid As New ReportGrid
        reportGrid.ReportBereich = "Termine"
        reportGrid.Caller = Me
        If reportGrid.ShowDialog() = DialogResult.OK Then
            Print(reportGrid.ReportName)
        End If
    End Sub

    ''' <summary>
    ''' Prints either the grid itself or a report. With grid printing, the StatusDisplay colour
    ''' column is hidden for the preview and shown again afterwards. Otherwise a ReportViewer
    ''' receives the current filters as parameters.
    ''' </summary>
    Public Overrides Sub Print(Optional ByVal reportName As String = "")
        If reportName = "" Then
            reportName = "termine.rpx"
        End If
        If setGridPrinting.GetBoolean Then
            grdTermin.RootTable.Columns("StatusDisplay").Visible = False
            MyBase.GridControl.PrintPreview(setLandscape.GetBoolean)
            grdTermin.RootTable.Columns("StatusDisplay").Visible = True
        Else
            Dim theReport As New ReportViewer
            theReport.Text += " - Termine"
            theReport.ReportName = reportName

            ' The date format follows the server language. With an English language, day 5 of
            ' month 3 becomes "03/05/yyyy"; otherwise it becomes "05.03.yyyy". Showing everything
            ' uses the fixed range 1900 to 2099 in the matching format.
            If DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT @@LANGUAGE", False)).ToLower.Contains("english") Then

                If chkAlleAnzeigen.Checked Then
                    theReport.Parameters.Add("@BEGINN", "01/01/1900")
                    theReport.Parameters.Add("@ENDE", "12/31/2099")
                Else
                    theReport.Parameters.Add("@BEGINN", calBeginn.Value.ToString("MM/dd/yyyy"))
                    theReport.Parameters.Add("@ENDE", calEnde.Value.ToString("MM/dd/yyyy"))
                End If

            Else

                If chkAlleAnzeigen.Checked Then
                    theReport.Parameters.Add("@BEGINN", "01.01.1900")
                    theReport.Parameters.Add("@ENDE", "31.12.2099")
                Else
                    theReport.Parameters.Add("@BEGINN", calBeginn.Value.ToString("dd.MM.yyyy"))
                    theReport.Parameters.Add("@ENDE", calEnde.Value.ToString("dd.MM.yyyy"))
                End If

            End If

            ' Status is always passed, even when empty, while the id filters are added only when
            ' set.
            theReport.Parameters.Add("@STATUS", cboStatus.Value.ToString)
            If cboMitarbeiter.Value IsNot DBNull.Value Then
                theReport.Parameters.Add("@MIT_ID", cboMitarbeiter.Value.ToString)
            End If
            If cboRaum.Value IsNot DBNull.Value Then
                theReport.Parameters.Add("@RAU_ID", cboRaum.Value.ToString)
            End If
            If cboGeraet.Value IsNot DBNull.Value Then
                theReport.Parameters.Add("@GER_ID", cboGeraet.Value.ToString)
            End If
            If cboPatient.Value IsNot DBNull.Value Then
                theReport.Parameters.Add("@PAT_ID", cboPatient.Value.ToString)
            End If
            If cboGruppe.Value IsNot DBNull.Value Then
                theReport.Parameters.Add("@GRU_ID", cboGruppe.Value.ToString)
            End If

            theReport.Parameters.Add("@BEN_KURZ", DbConnection.UserName)
            theReport.Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)

            theReport.Show()
        End If
    End Sub

#Region " Events "

    ''' <summary>
    ''' Runs while TerminInsertDialog accepts. The result starts as OK. For inserts without a series
    ''' pattern, the house-visit, conflict and time checks run in that order, and the first failure
    ''' sets a non-OK result and stops. VERHINDERUNG, HINWEIS and AUFGABE skip the time check. After
    ''' that, a pending ShowTermineDialog is shown once and cleared.
    ''' </summary>
    Private Sub RefreshAfterInsertHandler(ByVal form As DialogBase, ByRef result As DialogBaseResult)
        result = DialogBaseResult.OK
        If TypeOf form Is TerminInsertDialog Then
            If CType(form, TerminInsertDialog).Serienmuster <= "" Then
                If Not DbTermin.CheckHausbesuchAfterInsert(form.IdValue, True) Then
                    result = DialogBaseResult.NotChanged
                    Exit Sub
                End If
                result = DbTermin.CheckKonfliktAfterInsert(form.IdValue, True)
                If result <> DialogBaseResult.OK Then
                    Exit Sub
                End If
                Select Case CType(form, TerminInsertDialog).Typ
                    Case TerminTyp.VERHINDERUNG, TerminTyp.HINWEIS, TerminTyp.AUFGABE
                    Case Else
                        Dim isDeleted As Boolean
                        If Not DbTermin.CheckZeitenAfterInsert(form.IdValue, DBNull.Value, Nothing, Nothing, Nothing, Nothing, Nothing, True, isDeleted) Then
                            result = DialogBaseResult.NotChanged
                            Exit Sub
                        End If
                End Select
            End If

            ' The flag is cleared before the dialog is shown, so a repeated accept does not show
            ' the list again.
            If CType(form, TerminInsertDialog).ShowTermine Then
                CType(form, TerminInsertDialog).ShowTermine = False
                If CType(form, TerminInsertDialog).ShowTermineDialog IsNot Nothing Then
                    CType(form, TerminInsertDialog).ShowTermineDialog.ShowDialog()
                    CType(form, TerminInsertDialog).ShowTermineDialog = Nothing
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves under the same Name key that LoadLayout reads.
    ''' </summary>
    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Priderex.TelteVex.Database.DbLayout.SaveLayout(MyBase.Name, xml)
    End Sub

    ''' <summary>
    ''' Supplies the search form that the patient search button opens. The following handlers do the
    ''' same for group, staff, room and device.
    ''' </summary>
    Private Sub GetPatientGridHandler(ByRef form As FormBase) Handles btnPatientSuche.GetForm
        form = New PatientGrid
    End Sub

    Private Sub GetGruppeGridHandler(ByRef form As FormBase) Handles btnGruppeSuche.GetForm
        form = New GruppeGrid
    End Sub

    Private Sub GetMitarbeiterGridHandler(ByRef form As FormBase) Handles btnMitarbeiter.GetForm
        form = New MitarbeiterGrid
    End Sub

    Private Sub GetRaumGridHandler(ByRef form As FormBase) Handles btnRaum.GetForm
        form = New RaumGrid
    End Sub

    Private Sub GetGeraetGridHandler(ByRef form As FormBase) Handles btnGeraet.GetForm
        form = New GeraetGrid
    End Sub

    ''' <summary>
    ''' Moving the start past the end shifts the end to keep the range length. With Monday to Friday
    ''' (4 days) and the start set to a later Wednesday, the end becomes that Wednesday plus 4.
    ''' m_SaveEnde is updated before calEnde, so EndeChangedHandler sees no change and does not call
    ''' Fill a second time.
    ''' </summary>
    Private Sub BeginnChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles calBeginn.ValueChanged
        If calBeginn.Value <> m_SaveBeginn Then
            ' The length is taken before m_SaveBeginn is overwritten.
            Dim days As Double = m_SaveEnde.Subtract(m_SaveBeginn).TotalDays
            m_SaveBeginn = calBeginn.Value
            If calBeginn.Value > calEnde.Value Then
                m_SaveEnde = m_SaveBeginn.AddDays(days)
                calEnde.Value = m_SaveEnde
            End If
            Fill()
        End If
    End Sub

    ''' <summary>
    ''' The mirror of BeginnChangedHandler: an end before the start pulls the start back by the
    ''' saved range length.
    ''' </summary>
    Private Sub EndeChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles calEnde.ValueChanged
        If calEnde.Value <> m_SaveEnde Then
            Dim days As Double = m_SaveEnde.Subtract(m_SaveBeginn).TotalDays
            m_SaveEnde = calEnde.Value
            If calEnde.Value < calBeginn.Value Then
                m_SaveBeginn = m_SaveEnde.AddDays(-days)
                calBeginn.Value = m_SaveBeginn
            End If
            Fill()
        End If
    End Sub

    ''' <summary>
    ''' With everything shown the dates do not apply, so the calendars are disabled.
    ''' </summary>
    Private Sub AlleAnzeigenChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles chkAlleAnzeigen.CheckedChanged
        calBeginn.Enabled = Not chkAlleAnzeigen.Checked
        calEnde.Enabled = Not chkAlleAnzeigen.Checked
        Fill()
    End Sub

    ''' <summary>
    ''' Status is compared as text, because its NullValue is "" and not 0.
    ''' </summary>
    Private Sub StatusChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboStatus.ValueChanged
        If cboStatus.Value.ToString() <> m_SaveStatus Then
            m_SaveStatus = cboStatus.Value.ToString
            Fill()
        End If
    End Sub

    ''' <summary>
    ''' The new id is saved even when it is negative, but Fill runs only for 0 or more. The group,
    ''' staff, room and device handlers below work the same way.
    ''' </summary>
    Private Sub PatientChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboPatient.ValueChanged
        If DataConvert.ReadInteger(cboPatient.Value) <> m_SavePatient Then
            m_SavePatient = DataConvert.ReadInteger(cboPatient.Value)
            If m_SavePatient >= 0 Then Fill()
        End If
    End Sub

    Private Sub GruppeChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboGruppe.ValueChanged
        If DataConvert.ReadInteger(cboGruppe.Value) <> m_SaveGruppe Then
            m_SaveGruppe = DataConvert.ReadInteger(cboGruppe.Value)
            If m_SaveGruppe >= 0 Then Fill()
        End If
    End Sub

    Private Sub MitarbeiterChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboMitarbeiter.ValueChanged
        If DataConvert.ReadInteger(cboMitarbeiter.Value) <> m_SaveMitarbeiter Then
            m_SaveMitarbeiter = DataConvert.ReadInteger(cboMitarbeiter.Value)
            If m_SaveMitarbeiter >= 0 Then Fill()
        End If
    End Sub

    Private Sub RaumChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboRaum.ValueChanged
        If DataConvert.ReadInteger(cboRaum.Value) <> m_SaveRaum Then
            m_SaveRaum = DataConvert.ReadInteger(cboRaum.Value)
            If m_SaveRaum >= 0 Then Fill()
        End If
    End Sub

    Private Sub GeraetChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboGeraet.ValueChanged
        If DataConvert.ReadInteger(cboGeraet.Value) <> m_SaveGeraet Then
            m_SaveGeraet = DataConvert.ReadInteger(cboGeraet.Value)
            If m_SaveGeraet >= 0 Then Fill()
        End If
    End Sub

    ''' <summary>
    ''' Colours the StatusDisplay cell from the style stored under the row's TER_STATUS, and strikes
    ''' through rows marked deleted. Rows without a DataRow, such as group headers, are left alone.
    ''' </summary>
    Private Sub GridFormattingRowHandler(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles grdTermin.FormattingRow
        If Not e.Row.DataRow Is Nothing Then
            Dim view As DataRowView = CType(e.Row.DataRow, DataRowView)
            Dim status = view("TER_STATUS").ToString
            AppointmentStati.GetColor(status)
            e.Row.Cells("StatusDisplay").FormatStyle = CType(m_AppointmentStyles(status), GridEXFormatStyle)
            'Termin gelöscht
            If DataConvert.ReadInteger(view("TER_DELETED")) = 1 Then
                e.Row.RowStyle = m_DeletedStyle
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the patient list only when the shared data set changed for this form, then restores
    ''' the previous value. That raises PatientChangedHandler only if the value differs from
    ''' m_SavePatient.
    ''' </summary>
    Private Sub PatientDataSetChangedHandler()
        If DataSetFactory.HasChanges("PatientUnique", MyBase.Name) Then
            Dim index = cboPatient.Value
            cboPatient.DataSource = DataSetFactory.Get("PatientUnique", MyBase.Name)
            cboPatient.Fill()
            cboPatient.Value = index
        End If
    End Sub

    ''' <summary>
    ''' Prints the appointment slip for the patient of the current row. Rows without a positive
    ''' patient id, such as plain group rows, do nothing.
    ''' </summary>
    Private Sub TerminzettelPrintHandler(ByVal sender As Object, ByVal e As EventArgs) Handles menTerminzettel.Click
        Dim theKey = DataConvert.ReadInteger(grdTermin.GetValue("TER_PAT_ID"))
        If theKey > 0 Then
            Dim reportForm As New TerminPrintDialog With {.TopMost = TopMost}
            reportForm.Parameters.Add("@PAT_ID", theKey)
            reportForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Moves the main calendar to the appointment's date and tries to select its cell up to three
    ''' times. First it tries in the open calendar, then after ShowHeute, and last after
    ''' ShowKalender with the row's staff, room and device ids.
    ''' </summary>
    Private Sub TerminGotoHandler(ByVal sender As Object, ByVal e As EventArgs) Handles menTerminGoto.Click
        If grdTermin.SelectedIndex IsNot Nothing Then
            Dim selected = grdTermin.SelectedItems(0)
            If selected.RowType = RowType.Record Then
                Dim row = CType(selected.GetRow.DataRow, DataRowView).Row
                Dim terId As Object = row("TER_ID")
                Dim terDatum As Date = DataConvert.ReadDateTime(row("TER_BEGINN"))
                MainWindow.Datum = terDatum
                Dim calendarForm = MainWindow.Calendar
                If calendarForm Is Nothing OrElse Not calendarForm.SelectCell(terId) Then
                    MainWindow.ShowHeute()
                    calendarForm = MainWindow.Calendar
                    If calendarForm Is Nothing OrElse Not calendarForm.SelectCell(terId) Then
                        Dim terMitId As Object = row("TER_MIT_ID")
                        Dim terRauId As Object = row("TER_RAU_ID")
                        Dim terGerId As Object = row("TER_GER_ID")
                        MainWindow.ShowKalender(terMitId, terRauId, terGerId)
                        calendarForm = MainWindow.Calendar
                        If Not calendarForm Is Nothing Then
                            calendarForm.SelectCell(terId)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the loaded appointments to a semicolon-separated file. The start folder depends on
    ''' Database.Database.AzureFlag: a fixed remote path when it is 1, otherwise the desktop.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim saveDialog = New SaveFileDialog() With {.OverwritePrompt = True, .CheckFileExists = False, _
                                                    .CheckPathExists = True, .DefaultExt = "csv", .Filter = "Textdateien|*.csv|Alle Dateien(*.*)|*.*"}

        If Database.Database.AzureFlag = 1 Then
            saveDialog.InitialDirectory = "\\tsclient\C"
        Else
            saveDialog.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        End If

        saveDialog.Title = "Exportdatei auswählen..."
        ' The short date loses its dots, so with a dd.MM.yyyy format the name ends in eight digits
        ' before ".csv".
        saveDialog.FileName = "ExportTermine" & Today.ToShortDateString.Replace(".", "") & ".csv"

        If saveDialog.ShowDialog = DialogResult.OK Then
            Dim writer As System.IO.StreamWriter = Nothing
            Try
                ' Encoding.Default writes in the system's default code page. Any failure to open
                ' the file shows the message and ends the export.
                writer = New System.IO.StreamWriter(saveDialog.FileName, False, System.Text.Encoding.Default)
            Catch ex As Exception
                MessageBox.Show("Die Termine konnten nicht exportiert werden,weil für heute bereits eine Export-Datei erstellt wurde und aktuell geöffnet ist." & vbCrLf & "Schließen Sie die Datei und starten Sie den Export erneut.", "Exportdatei auswählen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End Try

            ' Every row of the loaded data set is exported, whatever the grid currently shows. The
            ' same array first holds the header and is then overwritten for each row.
            Dim [set] As DataTable = CType(grdTermin.DataSource, DataSet).Tables("ST_TERMIN")
            Dim array As String() = {"Id", "Status", "Tag", "Datum", "Beginn", "Ende", "Dauer", "Leistung", "Hausbesuch", "Mitarbeiter", "Raum", "Gerät", "Verordnung", "Patient/ Gruppe", "Geburtsdatum", "Text"}
            writer.WriteLine(String.Join(";", array))

            For Each currentRow As DataRow In [set].Rows
                array(0) = DataConvert.Write(currentRow("TER_ID"))
                array(1) = DataConvert.ReadString(currentRow("TER_STATUS"))
                ' The weekday abbreviation is always German, whatever the user's culture.
                array(2) = DataConvert.ReadDateTime(currentRow("TER_DATUM")).ToString("ddd", New System.Globalization.CultureInfo("de-DE"))
                array(3) = DataConvert.ReadDateTime(currentRow("TER_DATUM")).ToString("dd.MM.yyyy")
                array(4) = currentRow("TER_BEGINNZEIT").ToString
                array(5) = currentRow("TER_ENDEZEIT").ToString
                array(6) = DataConvert.ReadInteger(currentRow("TER_DAUER")).ToString
                array(7) = QuoteCsv(currentRow("TER_LEI_KURZ"))
                ' House visits are written as 1 or 0.
                array(8) = If(DataConvert.ReadBoolean(currentRow("TER_HAUSBESUCH")), 1, 0).ToString
                array(9) = QuoteCsv(currentRow("TER_MIT_KURZ"))
                array(10) = QuoteCsv(currentRow("TER_RAU_KURZ"))
                array(11) = QuoteCsv(currentRow("TER_GER_KURZ"))
                array(12) = QuoteCsv(currentRow("TER_AUF_NUMMER"))
                array(13) = QuoteCsv(currentRow("TER_PAT_NAME"))
                array(14) = DataConvert.ReadDateTime(currentRow("TER_PAT_GEBURTSDATUM")).ToString("dd.MM.yyyy")
                ' Line breaks in the text become spaces before quoting, so a record stays on one
                ' line.
                array(15) = QuoteCsv(DataConvert.ReadString(currentRow("TER_TEXT")).Replace(vbCrLf, " "))

                ' Rows of type WARTETERMIN are skipped.
                If DataConvert.ReadInteger(currentRow("TER_TYP")) <> TerminTyp.WARTETERMIN Then
                    writer.WriteLine(String.Join(";", array))
                End If
            Next
            writer.Close()

            ' When AzureFlag is 1, the written file is opened with its associated program.
            If Database.Database.AzureFlag = 1 Then
                If System.IO.File.Exists(saveDialog.FileName) Then
                    Dim info = New System.Diagnostics.ProcessStartInfo(saveDialog.FileName)
                    Dim proc = New System.Diagnostics.Process()
                    proc.StartInfo = info
                    proc.Start()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only shows an information message; it changes no state.
    ''' </summary>
    Private Sub btnInfo_Click(sender As Object, e As EventArgs) Handles btnInfo.Click
        MessageBox.Show("Bitte beachten Sie, dass nur ein Zeitraum von sechs Monaten angezeigt wird, sofern Sie keine weiteren Filterkriterien ausgewählt haben.", "Termine", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Dates are written through DataConvert.Write without quoting. For example, A;B becomes "A;B"
    ''' in quotes, a;"b" becomes "a;""b""", and x"y stays as it is because it has no separator.
    ''' </summary>
    Private Shared Function QuoteCsv(o As Object) As String
        ' Null becomes an empty field. Other values are quoted only when they contain the
        ' separator ";", and quotes inside them are doubled.
        If o Is Nothing OrElse o Is DBNull.Value Then Return ""
        If TypeOf (o) Is Date Then Return DataConvert.Write(o)
        If o.ToString.IndexOf(";") < 0 Then Return o.ToString
        Return """" & o.ToString.Replace("""", """""") & """"
    End Function

#End Region

End Class
