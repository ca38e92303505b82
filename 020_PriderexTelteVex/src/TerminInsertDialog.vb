Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

''' <summary>
''' Books a new appointment: for a patient, an order (Verordnung), a group, as an administrative
''' entry or as a meeting (Besprechung; SerieDialog keeps the participants of a meeting series),
''' with service, date, begin, duration, staff, room, device, home visit and text. A single
''' appointment goes through PRC_INSERT_TERMIN; the caller's Accepting handler then runs the home
''' visit, conflict and times checks on IdValue. With a pattern from the series dialog
''' (Serienmuster) the series is defined through PRC_INSERT_SERIE_DEFINITION and booked in
''' SerieBuchenDialog, as SerieDialog does.
''' </summary>
Public Class TerminInsertDialog
    Inherits DialogBase

    ''' <summary>
    ''' Ids preset by the caller; DBNull, or a value of 0 or below, counts as none, since Create
    ''' tests each with ReadInteger above 0 before selecting it.
    ''' </summary>
    Private m_Patient As Object = DBNull.Value
    Private m_Mitarbeiter As Object = DBNull.Value
    Private m_Raum As Object = DBNull.Value
    Private m_Geraet As Object = DBNull.Value
    Private m_Auftrag As Object = DBNull.Value
    ''' <summary>
    ''' Nothing and DBNull both mean no order line; only a real ALE_ID makes Create read the line.
    ''' </summary>
    Private m_AuftragLeistung As Object = Nothing
    Private m_Gruppe As Object = DBNull.Value
    Private m_AutoFillPatient As Boolean = False
    ''' <summary>
    ''' Only the day of m_Datum and only the time of m_Beginn are used, so the caller may pass full
    ''' timestamps in both.
    ''' </summary>
    Private m_Datum As Date = Today
    Private m_Beginn As Date = Today
    ''' <summary>
    ''' 0 is not an entry of m_Typen; Create replaces it with a type derived from the preset ids.
    ''' </summary>
    Private m_Typ As TerminTyp = 0
    ''' <summary>
    ''' Non-empty only after the series dialog returned OK; Insert then books a series instead of a
    ''' single appointment.
    ''' </summary>
    Private m_Serienmuster As String = ""
    Private m_ShowTermine As Boolean = False
    Private m_ShowTermineDialog As TerminInfoDialog = Nothing
    ''' <summary>
    ''' The service group, set only from the order line; it is passed unchanged to both the single
    ''' and the series insert.
    ''' </summary>
    Private m_Lgr As Object = DBNull.Value

    ' Taken from the series dialog together with the pattern.
    Private m_SerieEnde As Date
    Private m_SerieStatus As Object = DBNull.Value
    Private m_SerieFarbe As Integer
    Private m_SerieGanztaegig As Boolean

    ''' <summary>
    ''' Entries of cboTyp, in list order.
    ''' </summary>
    Private ReadOnly m_Typen() As TerminTyp = {TerminTyp.PATIENT, TerminTyp.AUFTRAG, TerminTyp.GRUPPE, TerminTyp.VERWALTUNG, TerminTyp.BESPRECHUNG}

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        InsertMode = True
        Me.StartControl = cboPatient
    End Sub

#Region "Properties"

    Public Property Patient() As Object
        Get
            Return m_Patient
        End Get
        Set(ByVal value As Object)
            m_Patient = value
        End Set
    End Property

    Public Property Mitarbeiter() As Object
        Get
            Return m_Mitarbeiter
        End Get
        Set(ByVal value As Object)
            m_Mitarbeiter = value
        End Set
    End Property

    Public Property Raum() As Object
        Get
            Return m_Raum
        End Get
        Set(ByVal value As Object)
            m_Raum = value
        End Set
    End Property

    Public Property Geraet() As Object
        Get
            Return m_Geraet
        End Get
        Set(ByVal value As Object)
            m_Geraet = value
        End Set
    End Property

    Public Property Auftrag() As Object
        Get
            Return m_Auftrag
        End Get
        Set(ByVal value As Object)
            m_Auftrag = value
        End Set
    End Property

    ''' <summary>
    ''' ALE_ID of the order line to book; its order, service or service group and duration are
    ''' taken over.
    ''' </summary>
    Public Property AuftragLeistung() As Object
        Get
            Return m_AuftragLeistung
        End Get
        Set(ByVal value As Object)
            m_AuftragLeistung = value
        End Set
    End Property

    Public Property Gruppe() As Object
        Get
            Return m_Gruppe
        End Get
        Set(ByVal value As Object)
            m_Gruppe = value
        End Set
    End Property

    ''' <summary>
    ''' With a patient and no order given, the patient's open order is preselected.
    ''' </summary>
    Public Property AutoFillPatient() As Boolean
        Get
            Return m_AutoFillPatient
        End Get
        Set(ByVal value As Boolean)
            m_AutoFillPatient = value
        End Set
    End Property

    Public Property Datum() As Date
        Get
            Return m_Datum
        End Get
        Set(ByVal value As Date)
            m_Datum = value
        End Set
    End Property

    Public Property Beginn() As Date
        Get
            Return m_Beginn
        End Get
        Set(ByVal value As Date)
            m_Beginn = value
        End Set
    End Property

    ''' <summary>
    ''' The type booked. Unset (0), it follows from Gruppe, Auftrag or else Patient.
    ''' </summary>
    Public Property Typ() As TerminTyp
        Get
            Return m_Typ
        End Get
        Set(ByVal value As TerminTyp)
            m_Typ = value
        End Set
    End Property

    ''' <summary>
    ''' The series pattern (SerieDialog.GetValues); empty for a single appointment.
    ''' </summary>
    Public ReadOnly Property Serienmuster() As String
        Get
            Return m_Serienmuster
        End Get
    End Property

    ''' <summary>
    ''' Set after booking an appointment of several parts; the caller then shows ShowTermineDialog
    ''' once.
    ''' </summary>
    Public Property ShowTermine() As Boolean
        Get
            Return m_ShowTermine
        End Get
        Set(ByVal value As Boolean)
            m_ShowTermine = value
        End Set
    End Property

    Public Property ShowTermineDialog() As TerminInfoDialog
        Get
            Return m_ShowTermineDialog
        End Get
        Set(ByVal value As TerminInfoDialog)
            m_ShowTermineDialog = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Create runs the presets in dependency order: the order line can supply the order, the order
    ''' can supply the patient, and the patient decides which orders cboAuftrag lists, so each step
    ''' must come before the next.
    ''' </summary>
    Public Overrides Sub Create()
        ' The five texts must stay in the order of m_Typen, because the selected index is mapped
        ' to a type through that array.
        cboTyp.Items.AddRange(New Object() {Config.Config.Patient.S1, Config.Config.Auftrag.S1, "Gruppe", "Verwaltung", "Besprechung"})
        cboPatient.Fill()
        cboGruppe.Fill()
        cboLeistung.Fill()
        cboMitarbeiter.Fill()
        cboRaum.Fill()
        cboGeraet.Fill()

        Dim lei_id As Object = DBNull.Value
        Dim dauer As Integer = 0
        If m_AuftragLeistung IsNot Nothing AndAlso m_AuftragLeistung IsNot DBNull.Value Then
            Dim dtsAle As New DbDataSet
            dbcAuftragLeistung.GetParameter("@id").ValueObject = m_AuftragLeistung
            dbcAuftragLeistung.Fill(dtsAle.DataSet)
            ' If the order line cannot be read, the given order is kept and no service or duration
            ' is preset.
            If Not dbcAuftragLeistung.HasErrors AndAlso dtsAle.Rows.Count > 0 Then
                m_Auftrag = dtsAle.GetValue("ALE_AUF_ID")
                lei_id = dtsAle.GetValue("ALE_LEI_ID")
                m_Lgr = dtsAle.GetValue("ALE_LGR_ID")
                dauer = dtsAle.GetInteger("ALE_DAUER")
            End If
        End If
        ' An order given without a patient takes its patient from ST_AUFTRAG, so the patient combo
        ' and the order list match the order.
        If m_Auftrag IsNot DBNull.Value AndAlso DataConvert.ReadInteger(m_Patient) <= 0 Then
            m_Patient = Abfrage("select AUF_PAT_ID from ST_AUFTRAG where AUF_ID = @id", m_Auftrag)
        End If

        cboPatient.SelectedValue = If(DataConvert.ReadInteger(m_Patient) > 0, m_Patient, DBNull.Value)
        ' Must follow the patient selection, because FillAuftrag reads the patient from
        ' cboPatient.
        FillAuftrag()
        If m_Auftrag Is DBNull.Value AndAlso m_AutoFillPatient AndAlso DataConvert.ReadInteger(m_Patient) > 0 Then
            ' Picks the newest open order (AUF_OFFEN above 0, status not D) by AUF_DATUM; with no
            ' such order ExecuteScalar returns Nothing, which is turned into DBNull.
            m_Auftrag = Abfrage("select top 1 AUF_ID from ST_AUFTRAG where AUF_PAT_ID = @id and AUF_OFFEN > 0 and not AUF_STATUS = 'D' order by AUF_DATUM desc", m_Patient)
            If m_Auftrag Is Nothing Then m_Auftrag = DBNull.Value
        End If
        ' Set after FillAuftrag, so the order is looked up among the patient's orders just listed.
        cboAuftrag.SelectedValue = m_Auftrag
        cboGruppe.SelectedValue = If(DataConvert.ReadInteger(m_Gruppe) > 0, m_Gruppe, DBNull.Value)
        cboLeistung.SelectedValue = If(DataConvert.ReadInteger(lei_id) > 0, lei_id, DBNull.Value)
        ' Only a positive duration replaces the default; a longer one is cut to Maximum, e.g. 600
        ' with a Maximum of 480 gives 480.
        If dauer > 0 Then numDauer.Value = Math.Min(numDauer.Maximum, dauer)
        cboMitarbeiter.SelectedValue = If(DataConvert.ReadInteger(m_Mitarbeiter) > 0, m_Mitarbeiter, DBNull.Value)
        cboRaum.SelectedValue = If(DataConvert.ReadInteger(m_Raum) > 0, m_Raum, DBNull.Value)
        cboGeraet.SelectedValue = If(DataConvert.ReadInteger(m_Geraet) > 0, m_Geraet, DBNull.Value)
        calDatum.Value = m_Datum.Date
        ' The day comes from Datum and the time from Beginn: Datum on day D at any hour and Beginn
        ' holding 14:00 on another day give D 14:00.
        calBeginn.Value = m_Datum.Date.Add(m_Beginn.TimeOfDay)

        ' Group wins over order and order over patient, e.g. a group 5 and an order 7 both given
        ' yield GRUPPE.
        If m_Typ = 0 Then
            If DataConvert.ReadInteger(m_Gruppe) > 0 Then
                m_Typ = TerminTyp.GRUPPE
            ElseIf DataConvert.ReadInteger(m_Auftrag) > 0 Then
                m_Typ = TerminTyp.AUFTRAG
            Else
                m_Typ = TerminTyp.PATIENT
            End If
        End If
        ' A type missing from m_Typen gives index -1 and so the first entry; when the index
        ' changes, TypChangedHandler sets m_Typ from the list. CheckTyp is called again because
        ' the handler does not run when the index stays the same.
        cboTyp.SelectedIndex = Math.Max(0, Array.IndexOf(m_Typen, m_Typ))
        CheckTyp()
    End Sub

    Private Sub FillAuftrag()
        ' Orders are listed for whatever patient the combo holds now, which is why
        ' PatientChangedHandler calls this again.
        dbcAuftrag.GetParameter("@pat_id").ValueObject = DataConvert.ReadInteger(cboPatient.SelectedValue)
        cboAuftrag.Fill()
    End Sub

    ''' <summary>
    ''' Only the fields of the chosen type can be filled: patient for patient and order, order for
    ''' order, group for group. Administrative entries and meetings have neither.
    ''' </summary>
    Private Sub CheckTyp()
        cboPatient.Enabled = (m_Typ = TerminTyp.PATIENT OrElse m_Typ = TerminTyp.AUFTRAG)
        ' Required follows Enabled, so a disabled field is never required.
        cboPatient.Required = cboPatient.Enabled
        cboAuftrag.Enabled = (m_Typ = TerminTyp.AUFTRAG)
        cboAuftrag.Required = cboAuftrag.Enabled
        cboGruppe.Enabled = (m_Typ = TerminTyp.GRUPPE)
        cboGruppe.Required = cboGruppe.Enabled
    End Sub

    ''' <summary>
    ''' Joins the day of calDatum and the time of calBeginn; both inserts, the series dialog and the
    ''' series end use it.
    ''' </summary>
    Private ReadOnly Property TerminBeginn() As Date
        Get
            Return calDatum.Value.Date.Add(calBeginn.Value.TimeOfDay)
        End Get
    End Property

    ''' <summary>
    ''' A disabled combo gives DBNull even when it still shows a value, e.g. after switching from
    ''' AUFTRAG to GRUPPE the patient and order left in their combos are not booked.
    ''' </summary>
    Private Function Wert(ByVal combo As DbComboBox, ByVal enabled As Boolean) As Object
        If enabled Then Return combo.SelectedValue
        Return DBNull.Value
    End Function

    Public Overrides Function Insert() As Object
        ' With a pattern, the series path replaces the whole single insert below.
        If m_Serienmuster > "" Then Return InsertSerie()

        Dim beginn As Date = TerminBeginn
        Dim dauer As Integer = CInt(numDauer.Value)
        Dim dtsResult As New DbDataSet
        dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsert.GetParameter("@typ").ValueObject = m_Typ
        dbcInsert.GetParameter("@beginn").ValueObject = beginn
        dbcInsert.GetParameter("@ende").ValueObject = beginn.AddMinutes(dauer)
        dbcInsert.GetParameter("@dauer").ValueObject = dauer
        ' For a single appointment the total duration is the duration itself.
        dbcInsert.GetParameter("@gesamtdauer").ValueObject = dauer
        dbcInsert.GetParameter("@auf_id").ValueObject = Wert(cboAuftrag, cboAuftrag.Enabled)
        dbcInsert.GetParameter("@pat_id").ValueObject = Wert(cboPatient, cboPatient.Enabled)
        dbcInsert.GetParameter("@gru_id").ValueObject = Wert(cboGruppe, cboGruppe.Enabled)
        ' The group limits come from the group combo's selected row; if the item is not a
        ' DataRowView they go as DBNull.
        If cboGruppe.Enabled AndAlso cboGruppe.SelectedValue IsNot DBNull.Value Then
            Dim row As DataRowView = TryCast(cboGruppe.SelectedItem, DataRowView)
            dbcInsert.GetParameter("@gru_minimum").ValueObject = If(row Is Nothing, DBNull.Value, row("GRU_MINIMUM"))
            dbcInsert.GetParameter("@gru_maximum").ValueObject = If(row Is Nothing, DBNull.Value, row("GRU_MAXIMUM"))
        Else
            dbcInsert.GetParameter("@gru_minimum").ValueObject = DBNull.Value
            dbcInsert.GetParameter("@gru_maximum").ValueObject = DBNull.Value
        End If
        If cboPatient.Enabled AndAlso cboPatient.SelectedValue IsNot DBNull.Value Then
            ' The category is read from the patient at booking time.
            dbcInsert.GetParameter("@kat_id").ValueObject = Abfrage("select PAT_KAT_ID from ST_PATIENT where PAT_ID = @id", cboPatient.SelectedValue)
        Else
            dbcInsert.GetParameter("@kat_id").ValueObject = DBNull.Value
        End If
        dbcInsert.GetParameter("@lgr_id").ValueObject = m_Lgr
        dbcInsert.GetParameter("@lei_id").ValueObject = cboLeistung.SelectedValue
        dbcInsert.GetParameter("@mit_id").ValueObject = cboMitarbeiter.SelectedValue
        dbcInsert.GetParameter("@rau_id").ValueObject = cboRaum.SelectedValue
        dbcInsert.GetParameter("@ger_id").ValueObject = cboGeraet.SelectedValue
        dbcInsert.GetParameter("@new_mit_id").ValueObject = DBNull.Value
        dbcInsert.GetParameter("@new_rau_id").ValueObject = DBNull.Value
        dbcInsert.GetParameter("@new_ger_id").ValueObject = DBNull.Value
        dbcInsert.GetParameter("@ser_id").ValueObject = DBNull.Value
        dbcInsert.GetParameter("@vorbereitung").ValueObject = False
        dbcInsert.GetParameter("@nachbereitung").ValueObject = False
        dbcInsert.GetParameter("@hausbesuch").ValueObject = chkHausbesuch.Checked
        dbcInsert.GetParameter("@wegegeld").ValueObject = False
        dbcInsert.GetParameter("@text").Value = txtText.Text
        dbcInsert.GetParameter("@status").Value = TerminStatus.TERMINIERT.ToString
        dbcInsert.GetParameter("@init").ValueObject = setInit.GetBoolean
        dbcInsert.GetParameter("@checkpast").ValueObject = setCheckPast.GetBoolean
        dbcInsert.GetParameter("@terminprotokoll").ValueObject = Database.Database.TerminprotokollActive

        ' The procedure reports a missed deadline (124, 132) or a rule (125) as an error that the
        ' user may overrule, the same as in the patient search dialog; any other error undoes the
        ' insert.
        dbcInsert.BeginTransaction()
        ' The procedure returns a result record whose ResultId is the new TER_ID; on an
        ' overrulable warning it may still carry an id.
        dtsResult.DataSet = dbcInsert.Execute()
        If dbcInsert.HasErrors Then
            Dim err As DbError = dbcInsert.GetLastError
            Dim keep As Boolean = False
            Select Case err.Error
                Case Fehler.AppointmentBeginTooLateWarning, Fehler.AppointmentUrgentBeginTooLateWarning
                    keep = MessageBox.Show(DbTermin.GetWarningMessage(err), "Frist überschritten", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes
                Case Fehler.AppointmentBeginAfterDateWarning
                    keep = MessageBox.Show(err.Text & vbCrLf & "Wollen Sie den Termin dennoch speichern?", err.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes
                Case Else
                    ' ShowError shows the error; keep stays False, so the insert is rolled back
                    ' below.
                    dbcInsert.ShowError(True)
            End Select
            ' The insert is kept only when the user agreed and the procedure still returned an id;
            ' e.g. Yes with a ResultId of 0 rolls back, and any other error always does.
            If Not keep OrElse dtsResult.GetInteger("ResultId") <= 0 Then
                dbcInsert.Rollback()
                Return Nothing
            End If
        End If
        dbcInsert.Commit()

        Dim id As Integer = dtsResult.GetInteger("ResultId")
        ' A committed insert without a positive id still returns Nothing, like a failed insert.
        If id <= 0 Then Return Nothing
        ' A patient who takes SMS reminders of single appointments gets one for each part booked.
        If cboPatient.Enabled AndAlso DbShortMessageSettings.SMSEinzeltermin(DataConvert.ReadInteger(cboPatient.SelectedValue)) Then
            ' The update goes through TER_GUID, so every part of a multi-part booking is marked,
            ' not only the id returned.
            Abfrage("update ST_TERMIN set TER_SMS = 1 where TER_GUID = (select TER_GUID from ST_TERMIN where TER_ID = @id)", id)
        End If
        DbTermin.Update(id, Nothing)

        ' A service group books one appointment per service under one TER_GUID; they are listed
        ' once more.
        If DbTermin.IsMulti(id) Then
            ' The list is given both the returned id and its TER_GUID, and opens with this
            ' dialog's TopMost setting.
            m_ShowTermineDialog = New TerminInfoDialog With {.Id = id, .TopMost = TopMost, _
                .Guid = Abfrage("select TER_GUID from ST_TERMIN where TER_ID = @id", id), _
                .DialogText = "Die folgenden Termine wurden gebucht:"}
            m_ShowTermine = True
        End If
        ' The returned id becomes the IdValue that the caller's Accepting handler checks.
        Return id
    End Function

    ''' <summary>
    ''' Stages one value for the series procedure (PRC_INSERT_PARAMETER, area PRC_INSERT_SERIE).
    ''' Values of zero or below are skipped.
    ''' </summary>
    Private Function InsertSerieParameter(ByVal folge As Integer, ByVal name As String, ByVal wert As Object) As Boolean
        ' A value ReadInteger reads as 0 or below is not staged, e.g. a duration of 45 is staged
        ' as the text 45, a duration of 0 not at all.
        If DataConvert.ReadInteger(wert) <= 0 Then Return True
        dbcInsertParameter.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertParameter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' All values share the area PRC_INSERT_SERIE, which is also what DeleteSerieParameter
        ' clears.
        dbcInsertParameter.GetParameter("@bereich").Value = "PRC_INSERT_SERIE"
        ' InsertSerie passes 0 for patient, order and group and 1 for the service, duration and
        ' resources.
        dbcInsertParameter.GetParameter("@folge").ValueObject = folge
        dbcInsertParameter.GetParameter("@name").Value = name
        dbcInsertParameter.GetParameter("@wert").Value = DataConvert.ReadInteger(wert).ToString
        dbcInsertParameter.Execute()
        Return Not dbcInsertParameter.HasErrors
    End Function

    ''' <summary>
    ''' Runs a statement with one value, passed as parameter @id, and returns its first value.
    ''' </summary>
    Private Shared Function Abfrage(ByVal sql As String, ByVal id As Object) As Object
        Dim cmd As New DbCommand(sql)
        ' The parameter type follows the value: Guid for a series GUID, Int32 for everything else.
        cmd.Parameters.Add(New DbParameter("@id", If(TypeOf id Is Guid, GetType(Guid), GetType(Int32))))
        cmd.GetParameter("@id").ValueObject = id
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>
    ''' Called on each path once values were staged, after a failure or after the booking dialog, so
    ''' no staged values are left for the next series.
    ''' </summary>
    Private Sub DeleteSerieParameter()
        dbcDeleteParameter.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDeleteParameter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDeleteParameter.GetParameter("@bereich").Value = "PRC_INSERT_SERIE"
        dbcDeleteParameter.Execute()
    End Sub

    ''' <summary>
    ''' Defines the series from the staged values, books it in SerieBuchenDialog and returns its
    ''' first appointment. A cancelled booking removes the series again.
    ''' </summary>
    Private Function InsertSerie() As Object
        ' AndAlso stops at the first failed staging; the values already staged are then cleared
        ' below.
        Dim ok As Boolean = InsertSerieParameter(0, "@pat_id", Wert(cboPatient, cboPatient.Enabled)) AndAlso _
            InsertSerieParameter(0, "@auf_id", Wert(cboAuftrag, cboAuftrag.Enabled)) AndAlso _
            InsertSerieParameter(0, "@gru_id", Wert(cboGruppe, cboGruppe.Enabled)) AndAlso _
            InsertSerieParameter(1, "@lgr_id", m_Lgr) AndAlso _
            InsertSerieParameter(1, "@lei_id", cboLeistung.SelectedValue) AndAlso _
            InsertSerieParameter(1, "@dauer", CInt(numDauer.Value)) AndAlso _
            InsertSerieParameter(1, "@mit_id", cboMitarbeiter.SelectedValue) AndAlso _
            InsertSerieParameter(1, "@rau_id", cboRaum.SelectedValue) AndAlso _
            InsertSerieParameter(1, "@ger_id", cboGeraet.SelectedValue)
        If Not ok Then
            DeleteSerieParameter()
            Return Nothing
        End If

        Dim beginn As Date = TerminBeginn
        dbcInsertSerieDefinition.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertSerieDefinition.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertSerieDefinition.GetParameter("@typ").ValueObject = m_Typ
        dbcInsertSerieDefinition.GetParameter("@muster").Value = m_Serienmuster
        dbcInsertSerieDefinition.GetParameter("@farbe").ValueObject = m_SerieFarbe
        dbcInsertSerieDefinition.GetParameter("@beginn").ValueObject = beginn
        ' 1440 minutes is a whole day, used for all-day entries as in SerieDialog.
        dbcInsertSerieDefinition.GetParameter("@dauer").ValueObject = If(m_SerieGanztaegig, 1440, CInt(numDauer.Value))
        ' The series ends on the day chosen in the series dialog at the begin time, e.g. end day E
        ' and begin 09:30 give E 09:30.
        dbcInsertSerieDefinition.GetParameter("@ende").ValueObject = m_SerieEnde.Date.Add(beginn.TimeOfDay)
        dbcInsertSerieDefinition.GetParameter("@status").ValueObject = m_SerieStatus
        dbcInsertSerieDefinition.GetParameter("@hausbesuch").ValueObject = chkHausbesuch.Checked
        dbcInsertSerieDefinition.GetParameter("@betreff").Value = ""
        dbcInsertSerieDefinition.GetParameter("@text").Value = txtText.Text
        dbcInsertSerieDefinition.GetParameter("@force").ValueObject = False
        dbcInsertSerieDefinition.GetParameter("@sms").ValueObject = 0

        Dim ds As New DbDataSet("ResultRecord")
        ' The definition runs behind a WaitForm, whose DataSet holds the result record read below;
        ' its TopMost follows this dialog.
        Dim wait As New WaitForm(dbcInsertSerieDefinition, "Serientermine werden erzeugt, bitte haben Sie einen Moment Geduld.")
        wait.TopMost = TopMost
        wait.ShowDialog()
        ds.DataSet = wait.DataSet
        wait.Dispose()

        Dim serId As Integer = ds.GetInteger("ResultId")
        ' No positive SER_ID means the definition failed, and nothing is booked.
        If serId <= 0 Then
            DeleteSerieParameter()
            Return Nothing
        End If

        ' The booking itself happens in SerieBuchenDialog, for the new series and the others
        ' sharing its GUID.
        Dim buch As New SerieBuchenDialog
        buch.TopMost = TopMost
        buch.StartPosition = FormStartPosition.Manual
        buch.Location = GetCenter()
        buch.Serie = serId
        buch.Betreff = txtText.Text
        buch.ShowDialog()
        ' The staged values are cleared once booking ends, before its result is checked, so both
        ' outcomes leave none.
        DeleteSerieParameter()
        If buch.DialogResult <> DialogResult.OK Then
            ' As in SerieDialog: every series sharing the GUID goes, or the one series without.
            Dim serieGuid As Guid = DataConvert.ReadGuid(Abfrage("select SER_GUID from ST_SERIE where SER_ID = @id", serId))
            If serieGuid.Equals(Guid.Empty) Then
                Abfrage("delete from ST_SERIE where SER_ID = @id", serId)
            Else
                Abfrage("delete from ST_SERIE where SER_GUID = @id", serieGuid)
            End If
            Return Nothing
        End If

        ' The smallest TER_ID of the series is returned, e.g. bookings 501 to 520 return 501;
        ' anything not above 0 returns Nothing.
        Dim first As Object = Abfrage("select min(TER_ID) from ST_TERMIN where TER_SER_ID = @id", serId)
        If DataConvert.ReadInteger(first) <= 0 Then Return Nothing
        Return DataConvert.ReadInteger(first)
    End Function

    ''' <summary>
    ''' Opens the series dialog for a new series starting at this appointment. OK keeps its pattern
    ''' (Serienmuster), end, status and colour; the appointment is then booked as a series.
    ''' </summary>
    Private Sub Serie()
        Dim dlg As New SerieDialog
        dlg.TopMost = TopMost
        dlg.StartPosition = FormStartPosition.Manual
        dlg.Location = GetCenter()
        dlg.InsertMode = True
        dlg.Typ = m_Typ
        dlg.Auftrag = DataConvert.ReadInteger(Wert(cboAuftrag, cboAuftrag.Enabled))
        ' Create is called first; the start date, begin, duration, options and text from this
        ' dialog are set after it.
        dlg.Create()
        dlg.StartDate = calDatum.Value.Date
        dlg.Beginn = TerminBeginn
        dlg.Dauer = CInt(numDauer.Value)
        dlg.EndCountEnabled = True
        ' All-day is offered only for VERWALTUNG and BESPRECHUNG, home visit only for the other
        ' types.
        dlg.GanztaegigVisible = (m_Typ = TerminTyp.VERWALTUNG OrElse m_Typ = TerminTyp.BESPRECHUNG)
        dlg.HausbesuchVisible = Not dlg.GanztaegigVisible
        dlg.HausbesuchChecked = chkHausbesuch.Checked
        dlg.Serientext = txtText.Text
        If dlg.ShowDialog() = DialogResult.OK Then
            ' Everything the series insert needs is kept here; the booking happens only when this
            ' dialog itself is accepted.
            m_Serienmuster = dlg.GetValues()
            m_SerieEnde = dlg.EndDate
            m_SerieStatus = dlg.Status
            m_SerieFarbe = dlg.Farbe
            m_SerieGanztaegig = dlg.GanztaegigChecked
            ' Only the time is taken from the series dialog; the day stays from calDatum.
            calBeginn.Value = calDatum.Value.Date.Add(dlg.Beginn.TimeOfDay)
            ' Clamped into the control's range; a duration of 0 keeps the current value.
            If dlg.Dauer > 0 Then numDauer.Value = Math.Max(numDauer.Minimum, Math.Min(numDauer.Maximum, dlg.Dauer))
            chkHausbesuch.Checked = dlg.HausbesuchChecked
            txtText.Text = dlg.Serientext
            lblSerie.Text = dlg.Info
            Dirty = True
        End If
        dlg.Dispose()
    End Sub

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

#End Region

#Region "Handler"

    ''' <summary>
    ''' An index of -1 leaves m_Typ unchanged, and CheckTyp still runs for the current m_Typ.
    ''' </summary>
    Private Sub TypChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTyp.SelectedIndexChanged
        If cboTyp.SelectedIndex >= 0 Then m_Typ = m_Typen(cboTyp.SelectedIndex)
        CheckTyp()
        Dirty = True
    End Sub

    ''' <summary>
    ''' Only a user's choice (SelectionChangeCommitted) refills the order list; setting the patient
    ''' in code does not.
    ''' </summary>
    Private Sub PatientChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPatient.SelectionChangeCommitted
        FillAuftrag()
        Dirty = True
    End Sub

    ''' <summary>
    ''' Picking a service takes over its duration.
    ''' </summary>
    Private Sub LeistungChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLeistung.SelectionChangeCommitted
        Dim row As DataRowView = TryCast(cboLeistung.SelectedItem, DataRowView)
        ' Services without a positive LEI_DAUER leave the duration as it is; a longer one is cut
        ' to Maximum.
        If row IsNot Nothing AndAlso DataConvert.ReadInteger(row("LEI_DAUER")) > 0 Then
            numDauer.Value = Math.Min(numDauer.Maximum, DataConvert.ReadInteger(row("LEI_DAUER")))
        End If
        Dirty = True
    End Sub

    ''' <summary>
    ''' Combos use SelectionChangeCommitted here, so values set in Create do not mark the dialog
    ''' dirty through them, while the date, time, duration, checkbox and text events do.
    ''' </summary>
    Private Sub ValueChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles calDatum.ValueChanged, calBeginn.ValueChanged, numDauer.ValueChanged, cboAuftrag.SelectionChangeCommitted, cboGruppe.SelectionChangeCommitted, cboMitarbeiter.SelectionChangeCommitted, cboRaum.SelectionChangeCommitted, cboGeraet.SelectionChangeCommitted, chkHausbesuch.CheckedChanged, txtText.TextChanged
        Dirty = True
    End Sub

    Private Sub SerieClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSerie.Click
        Serie()
    End Sub

#End Region

End Class
