' Fills the lookup combos and grids of the series dialog from database commands, and turns the
' dialog's input into a stored appointment series. A series is created in three steps. First, each
' staff member, room, device, patient or service is written as a numbered parameter row through
' InsertSerieParameter. Next, dbcInsertSerieDefinition runs behind a WaitForm and returns a
' ResultId. Then SerieBuchenDialog lets the user confirm the generated appointments. If the
' booking is not confirmed, the new series rows are deleted again. InsertSerie picks the
' administrative path or the service path from Typ.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Partial Public Class SerieDialog
    Inherits Priderex.Control.FormBase

#Region "Properties"

#End Region

#Region "Fill-Methods"

    ''' <summary>
    ''' Reloads the device combo for the current Geraetegruppe. A device is required only when a
    ''' group is set, because DBNull means no device is needed.
    ''' </summary>
    Private Sub FillGeraet()
        ' The selection is captured before Fill replaces the items, so it can be restored
        ' afterwards.
        Dim old As Object = cboGeraet.Value
        cboGeraet.Required = (Geraetegruppe IsNot DBNull.Value)
        If cboGeraet.Required Then
            cboGeraet.NullText = "Bitte wählen Sie ein Gerät aus"
        Else
            cboGeraet.NullText = "Kein Gerät erforderlich"
        End If
        ' Geraetegruppe is passed through as it is, DBNull included.
        dbcGeraet.GetParameter("@ggr_id").ValueObject = Geraetegruppe
        cboGeraet.Fill()
        ' The old device is restored only if the refilled list still contains it; otherwise the
        ' combo keeps what Fill left.
        If cboGeraet.Contains(old) Then
            cboGeraet.Value = old
        End If
    End Sub

    ''' <summary>
    ''' Clearing first keeps services of an earlier load from piling up in dtsLeistung. The query is
    ''' filtered by the logged-in user, the login time and the current series id.
    ''' </summary>
    Private Sub FillLeistungen()
        dtsLeistung.Clear()
        dbcLeistung.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
        dbcLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcLeistung.GetParameter("@ser_id").ValueObject = IdValue
        dbcLeistung.Fill(dtsLeistung.DataSet)
        ' The grid is rebound and CheckLeistungen runs only on success. On error the grid keeps
        ' its old source while the dataset stays empty.
        If Not dbcLeistung.HasErrors Then
            grdLeistung.DataSource = dtsLeistung.DataSet
            CheckLeistungen()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as FillGeraet, but filters by both Berufsgruppe and Qualifikation.
    ''' Only Berufsgruppe decides whether a staff member is required.
    ''' </summary>
    Private Sub FillMitarbeiter()
        Dim old As Object = cboMitarbeiter.Value
        cboMitarbeiter.Required = (Berufsgruppe IsNot DBNull.Value)
        If cboMitarbeiter.Required Then
            cboMitarbeiter.NullText = "Bitte wählen Sie einen Mitarbeiter aus"
        Else
            cboMitarbeiter.NullText = "Kein Mitarbeiter erforderlich"
        End If
        dbcMitarbeiter.GetParameter("@ber_id").ValueObject = Berufsgruppe
        dbcMitarbeiter.GetParameter("@qua_id").ValueObject = Qualifikation
        cboMitarbeiter.Fill()
        If cboMitarbeiter.Contains(old) Then
            cboMitarbeiter.Value = old
        End If
    End Sub

    ''' <summary>
    ''' A fresh DbDataSet replaces the old one on each call instead of being cleared.
    ''' InsertSerieLeistungen reads dtsGruppePatient rows for group series, so this must have run
    ''' before a group series is inserted.
    ''' </summary>
    Private Sub FillPatienten()
        dtsGruppePatient = New Common.DbDataSet
        dbcGruppePatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcGruppePatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' The group comes from the series record currently loaded in dtsSerie.
        dbcGruppePatient.GetParameter("@gru_id").ValueObject = dtsSerie.GetValue("SER_GRU_ID")
        dbcGruppePatient.GetParameter("@ser_id").ValueObject = IdValue
        dbcGruppePatient.Fill(dtsGruppePatient.DataSet)

        If Not dbcGruppePatient.HasErrors Then
            grdPatient.DataSource = dtsGruppePatient.DataSet
            grdPatient.SelectFirst()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as FillGeraet, keyed by Raumgruppe: a room is required only when a room group
    ''' is set.
    ''' </summary>
    Private Sub FillRaum()
        Dim old As Object = cboRaum.Value
        cboRaum.Required = (Raumgruppe IsNot DBNull.Value)
        If cboRaum.Required Then
            cboRaum.NullText = "Bitte wählen Sie einen Raum aus"
        Else
            cboRaum.NullText = "Kein Raum erforderlich"
        End If
        dbcRaum.GetParameter("@rgr_id").ValueObject = Raumgruppe
        cboRaum.Fill()
        If cboRaum.Contains(old) Then
            cboRaum.Value = old
        End If
    End Sub

#End Region

#Region "Get-Methods"

    Public Function GetValues() As String
        Return patSerie.GetValues
    End Function
#End Region

#Region "Termin eintragen"

    ''' <summary>
    ''' Any failure in the query or in the cast, for example DBNull when no appointment exists,
    ''' yields Date.MinValue. Callers must treat MinValue as "no date".
    ''' </summary>
    Private Function GetLastTermin(ByVal deleted As Boolean) As Date
        dbcGetSerieLastTermin.GetParameter("@id").ValueObject = IdValue
        dbcGetSerieLastTermin.GetParameter("@deleted").ValueObject = deleted
        Try
            Return CType(dbcGetSerieLastTermin.ExecuteScalar, Date)
        Catch
            Return Date.MinValue
        End Try
    End Function

    ''' <summary>
    ''' Uses the same Date.MinValue fallback as GetLastTermin when the query fails or returns
    ''' nothing convertible.
    ''' </summary>
    Private Function GetNTermin(ByVal anzahl As Integer) As Date
        dbcGetSerieNTermin.GetParameter("@id").ValueObject = IdValue
        dbcGetSerieNTermin.GetParameter("@anzahl").ValueObject = anzahl
        Try
            Return CType(dbcGetSerieNTermin.ExecuteScalar, Date)
        Catch
            Return Date.MinValue
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the chosen path returned a value, which happens only after a
    ''' confirmed booking. Four administrative types go one way; every other type, including
    ''' AUFTRAG, PATIENT and GRUPPE, takes the service path.
    ''' </summary>
    Private Function InsertSerie() As Boolean
        Dim id As Object
        Select Case Typ
            Case TerminTyp.HausbesuchVorher, _
            TerminTyp.HausbesuchNachher, _
            TerminTyp.Besprechung, _
            TerminTyp.Abwesenheit
                id = InsertSerieAdmin()
            Case Else
                id = InsertSerieLeistungen()
        End Select
        Return (id IsNot Nothing)
    End Function

    ''' <summary>
    ''' Returns an array of the series id and SER_PAT_ID after a confirmed booking, and Nothing on
    ''' any failure or cancel.
    ''' </summary>
    Private Function InsertSerieAdmin() As Object

        If Typ = TerminTyp.Besprechung Then
            ' Termin soll für mehrere Personen und evtl. Ressourcen eingetragen werden.
            If dtsBesprechung.Rows IsNot Nothing AndAlso dtsBesprechung.Rows.Count > 0 Then
                ' Numbering starts at 1 for the first participant row. A row's staff member, room
                ' and device share that number, so they stay grouped together.
                Dim index As Integer = 0
                For Each row As DataRow In dtsBesprechung.Rows
                    index += 1
                    Dim mit As Integer = ReadInteger(row("SER_MIT_ID"))
                    Dim rau As Integer = ReadInteger(row("SER_RAU_ID"))
                    Dim ger As Integer = ReadInteger(row("SER_GER_ID"))
                    If mit > 0 Then
                        ' On failure InsertSerieParameter has already deleted the parameter rows,
                        ' so returning at once leaves nothing behind.
                        If Not InsertSerieParameter(index, "@mit_id", mit) Then Return Nothing
                    End If
                    If rau > 0 Then
                        If Not InsertSerieParameter(index, "@rau_id", rau) Then Return Nothing
                    End If
                    If ger > 0 Then
                        If Not InsertSerieParameter(index, "@ger_id", ger) Then Return Nothing
                    End If
                Next
            Else
                MessageBox.Show("Sie haben noch keine Teilnehmer für die Besprechung angegeben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
        Else
            ' Non-meeting appointments write everything under sequence 0. An empty combo yields a
            ' value that InsertSerieParameter skips if it is 0 or less.
            If Not InsertSerieParameter(0, "@mit_id", ReadInteger(cboMitarbeiter.Value)) Then Return Nothing
            If Not InsertSerieParameter(0, "@rau_id", ReadInteger(cboRaum.Value)) Then Return Nothing
            If Not InsertSerieParameter(0, "@ger_id", ReadInteger(cboGeraet.Value)) Then Return Nothing
            ' The calendar's patient is added only when a calendar exists and has a positive
            ' patient id.
            If MainWindow.Calendar IsNot Nothing AndAlso MainWindow.Calendar.Patient > 0 Then
                If Not InsertSerieParameter(0, "@pat_id", MainWindow.Calendar.Patient) Then Return Nothing
            End If
        End If

        dbcInsertSerieDefinition.GetParameter("@farbe").ValueObject = patSerie.Farbe
        ' datum is the pattern's start date at Beginn's time of day, and the later of datum and
        ' Beginn becomes the start. For example, if Beginn is 09:30 two days before the start
        ' date, the series starts on the start date at 09:30.
        Dim datum As Date = patSerie.StartDate.Add(Beginn.TimeOfDay)
        Dim terminBeginn As Date = Me.Beginn
        If terminBeginn < datum Then terminBeginn = datum
        ' This is written back before GetValues so that @muster carries the adjusted start, time
        ' included.
        patSerie.StartDate = terminBeginn

        dbcInsertSerieDefinition.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertSerieDefinition.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertSerieDefinition.GetParameter("@typ").ValueObject = Typ
        dbcInsertSerieDefinition.GetParameter("@muster").Value = patSerie.GetValues()
        dbcInsertSerieDefinition.GetParameter("@beginn").ValueObject = terminBeginn
        If GanztaegigChecked Then
            ' A whole-day appointment is sent as 1440 minutes (24 × 60).
            dbcInsertSerieDefinition.GetParameter("@dauer").ValueObject = 1440
        Else
            dbcInsertSerieDefinition.GetParameter("@dauer").ValueObject = Dauer
        End If
        ' The end is the pattern's end date at Beginn's time of day.
        dbcInsertSerieDefinition.GetParameter("@ende").ValueObject = patSerie.EndDate.Add(Beginn.TimeOfDay)
        dbcInsertSerieDefinition.GetParameter("@status").ValueObject = patSerie.Status
        dbcInsertSerieDefinition.GetParameter("@hausbesuch").ValueObject = HausbesuchChecked
        dbcInsertSerieDefinition.GetParameter("@betreff").Value = dtsSerie.GetString("SER_BETREFF")
        dbcInsertSerieDefinition.GetParameter("@text").Value = dtsSerie.GetString("SER_TEXT")
        dbcInsertSerieDefinition.GetParameter("@force").ValueObject = False

        Dim ds As New Common.DbDataSet("ResultRecord")
        ' The WaitForm executes the definition command while showing its message modally. Its
        ' DataSet is read after ShowDialog, and only then is the form disposed.
        Dim wait As New WaitForm(dbcInsertSerieDefinition, "Serientermine werden erzeugt, bitte haben Sie einen Moment Geduld.")
        wait.TopMost = TopMost
        wait.ShowDialog()
        ds.DataSet = wait.DataSet
        wait.Dispose()

        ' A ResultId above 0 means a series was created. Otherwise only the parameter rows are
        ' removed.
        Dim id As Integer = ds.GetInteger("ResultId")
        If id > 0 Then
            Dim buch As New SerieBuchenDialog
            buch.TopMost = Me.TopMost
            buch.StartPosition = FormStartPosition.Manual
            buch.Location = GetCenter()
            buch.Serie = ds.GetInteger("ResultId")
            buch.Betreff = Me.dtsSerie.GetString("SER_BETREFF") & vbCrLf & Me.dtsSerie.GetString("SER_TEXT")
            buch.ShowDialog()
            ' Parameter rows are deleted after the booking dialog whatever its result, so they
            ' never outlive one insert.
            DeleteSerieParameter()
            If buch.DialogResult = DialogResult.OK Then
                Return New Object() {buch.Serie, dtsSerie.GetValue("SER_PAT_ID")}
            Else
                ' If the series has a GUID, every row sharing it is deleted; with an empty GUID
                ' only the single SER_ID row is removed.
                Dim serieGuid As Guid = ReadGuid(DbCommand.ExecuteScalar("select SER_GUID from ST_SERIE where SER_ID = " & DataConvert.Write(id), True))
                If serieGuid.Equals(Guid.Empty) Then
                    DbCommand.ExecuteNonQuery("delete from ST_SERIE where SER_ID = " & DataConvert.Write(id), True)
                Else
                    DbCommand.ExecuteNonQuery("delete from ST_SERIE where SER_GUID = " & DataConvert.Write(serieGuid), True)
                End If
            End If
        Else
            DeleteSerieParameter()
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Which subject parameters are written depends on Typ. Types not listed write none and go
    ''' straight on to the services.
    ''' </summary>
    Private Function InsertSerieLeistungen() As Object

        Select Case Typ
            Case TerminTyp.AUFTRAG
                If Not InsertSerieParameter(0, "@auf_id", dtsSerie.GetInteger("SER_AUF_ID")) Then Return Nothing
                If Not InsertSerieParameter(0, "@pat_id", dtsSerie.GetInteger("SER_PAT_ID")) Then Return Nothing
            Case TerminTyp.PATIENT
                If Not InsertSerieParameter(0, "@pat_id", dtsSerie.GetInteger("SER_PAT_ID")) Then Return Nothing
            Case TerminTyp.GRUPPE
                If Not InsertSerieParameter(0, "@gru_id", dtsSerie.GetInteger("SER_GRU_ID")) Then Return Nothing
                If Not InsertSerieParameter(0, "@gru_minimum", dtsSerie.GetInteger("SER_GRU_MINIMUM")) Then Return Nothing
                If Not InsertSerieParameter(0, "@gru_maximum", dtsSerie.GetInteger("SER_GRU_MAXIMUM")) Then Return Nothing
                If dtsGruppePatient.Rows IsNot Nothing AndAlso dtsGruppePatient.Rows.Count > 0 Then
                    ' Each group patient gets its own sequence number from 1 upward, with patient,
                    ' order and the @man_id value grouped under it.
                    Dim index As Integer = 0
                    For Each row As DataRow In dtsGruppePatient.Rows
                        index += 1
                        If Not InsertSerieParameter(index, "@pat_id", ReadInteger(row("GRP_PAT_ID"))) Then Return Nothing
                        If Not InsertSerieParameter(index, "@auf_id", ReadInteger(row("TER_AUF_ID"))) Then Return Nothing
                        If Not InsertSerieParameter(index, "@man_id", ReadInteger(row("GRP_MAN_ID"))) Then Return Nothing
                    Next
                End If
        End Select


        ' Services are numbered i + 1, so the first is 1. Group patients use the same numbers and
        ' are told apart only by parameter name.
        For i As Integer = 0 To dtsLeistung.Rows.Count - 1
            Dim row As DataRow = dtsLeistung.Rows(i)
            If Not InsertSerieParameter(i + 1, "@lgr_id", ReadInteger(row("SER_LGR_ID"))) Then Return Nothing
            If Not InsertSerieParameter(i + 1, "@lei_id", ReadInteger(row("LEI_ID"))) Then Return Nothing
            If Not InsertSerieParameter(i + 1, "@dauer", ReadInteger(row("SER_DAUER"))) Then Return Nothing

            ' A staff member is attached only to services that carry a Berufsgruppe.
            If ReadInteger(row("LEI_BER_ID")) > 0 Then
                If Not InsertSerieParameter(i + 1, "@mit_id", ReadInteger(cboMitarbeiter.Value)) Then Return Nothing
            End If
            ' A room is written when the service needs one or a room is selected. With LEI_RGR_ID
            ' 0 and room 7, room 7 is written; with LEI_RGR_ID 3 and no room, the 0 is skipped by
            ' InsertSerieParameter.
            If ReadInteger(row("LEI_RGR_ID")) > 0 Or ReadInteger(cboRaum.Value) > 0 Then
                If Not InsertSerieParameter(i + 1, "@rau_id", ReadInteger(cboRaum.Value)) Then Return Nothing
            End If
            ' Devices follow the same rule as rooms, based on LEI_GGR_ID and the device combo.
            If ReadInteger(row("LEI_GGR_ID")) > 0 Or ReadInteger(cboGeraet.Value) > 0 Then
                If Not InsertSerieParameter(i + 1, "@ger_id", ReadInteger(cboGeraet.Value)) Then Return Nothing
            End If
        Next

        dbcInsertSerieDefinition.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertSerieDefinition.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertSerieDefinition.GetParameter("@typ").ValueObject = Typ

        ' serieSms keeps the series setting and neusms collects the user's answer. When Sms has no
        ' value, the series setting is sent unchanged.
        Dim serieSms As Integer = dtsSerie.GetInteger("SER_SMS")
        Dim neusms As Integer = dtsSerie.GetInteger("SER_SMS")
        If Sms.HasValue Then
            ' Example: the series has SMS 1, the chosen appointment has none, and the user answers
            ' Yes, so 0 is sent.
            If serieSms > 0 AndAlso Not Sms AndAlso MsgBox("Für die Serie wurde eine SMS-Erinnerung eingetragen, aber der gewählte Termin hat keine SMS-Erinnerung. Möchten Sie die SMS-Erinnerung aus der neuen Serie entfernen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                neusms = 0
            End If
            If serieSms = 0 AndAlso Sms AndAlso MsgBox("Für die Serie wurde keine SMS-Erinnerung eingetragen, aber der gewählte Termin hat eine SMS-Erinnerung. Möchten Sie SMS-Erinnerung für die neue Serie einschalten?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                neusms = 1
            End If
        End If
        dbcInsertSerieDefinition.GetParameter("@sms").ValueObject = neusms

        ' Offset minutes are taken off Beginn. With Beginn 10:00 and Offset 15, 09:45 is used for
        ' the start and for the time of day of the end.
        Dim datum As Date = patSerie.StartDate.Add(Beginn.AddMinutes(-Offset).TimeOfDay)
        Dim terminBeginn As Date = Me.Beginn.AddMinutes(-Offset)
        If terminBeginn < datum Then terminBeginn = datum
        dbcInsertSerieDefinition.GetParameter("@beginn").ValueObject = terminBeginn
        ' Only the date part goes back into patSerie, unlike the administrative path, which keeps
        ' the time.
        patSerie.StartDate = terminBeginn.Date
        dbcInsertSerieDefinition.GetParameter("@muster").Value = patSerie.GetValues()
        dbcInsertSerieDefinition.GetParameter("@farbe").ValueObject = patSerie.Farbe
        If GanztaegigChecked Then
            dbcInsertSerieDefinition.GetParameter("@dauer").ValueObject = 1440
        Else
            dbcInsertSerieDefinition.GetParameter("@dauer").ValueObject = Dauer
        End If
        dbcInsertSerieDefinition.GetParameter("@ende").ValueObject = patSerie.EndDate.Add(Beginn.AddMinutes(-Offset).TimeOfDay)
        dbcInsertSerieDefinition.GetParameter("@status").ValueObject = patSerie.Status
        dbcInsertSerieDefinition.GetParameter("@hausbesuch").ValueObject = HausbesuchChecked
        ' This path sends an empty subject; only the text is copied from the series record.
        dbcInsertSerieDefinition.GetParameter("@betreff").Value = ""
        dbcInsertSerieDefinition.GetParameter("@text").Value = dtsSerie.GetString("SER_TEXT")
        dbcInsertSerieDefinition.GetParameter("@force").ValueObject = False

        Dim ds As New Common.DbDataSet("ResultRecord")
        Dim wait As New WaitForm(dbcInsertSerieDefinition, "Serientermine werden erzeugt, bitte haben Sie einen Moment Geduld.")
        wait.TopMost = TopMost
        wait.ShowDialog()
        ds.DataSet = wait.DataSet
        wait.Dispose()

        Dim id As Integer = ds.GetInteger("ResultId")
        ' Booking and rollback work as in InsertSerieAdmin, except that no subject text is passed
        ' to the booking dialog.
        If id > 0 Then
            Dim buch As New SerieBuchenDialog
            buch.TopMost = Me.TopMost
            buch.StartPosition = FormStartPosition.Manual
            buch.Location = GetCenter()
            buch.Serie = ds.GetInteger("ResultId")
            buch.ShowDialog()
            DeleteSerieParameter()
            If buch.DialogResult = DialogResult.OK Then
                Return New Object() {buch.Serie, dtsSerie.GetValue("SER_PAT_ID")}
            Else
                Dim serieGuid As Guid = ReadGuid(DbCommand.ExecuteScalar("select SER_GUID from ST_SERIE where SER_ID = " & DataConvert.Write(id), True))
                If serieGuid.Equals(Guid.Empty) Then
                    DbCommand.ExecuteNonQuery("delete from ST_SERIE where SER_ID = " & DataConvert.Write(id), True)
                Else
                    DbCommand.ExecuteNonQuery("delete from ST_SERIE where SER_GUID = " & DataConvert.Write(serieGuid), True)
                End If
            End If
        Else
            DeleteSerieParameter()
        End If
        Return Nothing
    End Function

#Region "Parameter für Serientermine"
    ''' <summary>
    ''' Writes one named value under area PRC_INSERT_SERIE with sequence folge. Values of 0 or less
    ''' are not written and count as success. On an error, all parameter rows are deleted and False
    ''' is returned, so callers only need to return Nothing.
    ''' </summary>
    Private Function InsertSerieParameter(ByVal folge As Integer, ByVal name As String, ByVal wert As Integer) As Boolean
        dbcInsertParameter.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertParameter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertParameter.GetParameter("@bereich").Value = "PRC_INSERT_SERIE"
        dbcInsertParameter.GetParameter("@folge").ValueObject = folge
        dbcInsertParameter.GetParameter("@name").Value = name
        ' Only positive ids reach Execute; the other parameters are set beforehand but then left
        ' unused.
        If wert > 0 Then
            dbcInsertParameter.GetParameter("@wert").Value = wert.ToString
        Else
            Return True
        End If
        dbcInsertParameter.Execute()
        If dbcInsertParameter.HasErrors Then
            DeleteSerieParameter()
            Return False
        End If
        Return True
    End Function
#End Region

#End Region

#Region "Layout"

    ''' <summary>
    ''' Loads the saved layout stored under this form's Name.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function

#End Region

End Class
