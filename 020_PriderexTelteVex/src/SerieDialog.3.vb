' Backs a dialog for editing an appointment series. Most of its properties pass values straight
' through to the pattern control patSerie. The group properties refill the employee, room or
' device lists only when the value's text changes. The Add methods put patients, orders and
' participants into in-memory datasets, rebind the matching grid and set m_HasChanges. The check
' methods recompute tabs, duration and preparation/follow-up offsets, and the delete methods end
' the series at a cutoff date through dbcDelete.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Partial Public Class SerieDialog
    Inherits Control.FormBase

    ''' <summary>
    ''' Equality is tested on the ToString text, so assigning an equal value does not refill the
    ''' employee list. The field must already hold an object before the first assignment;
    ''' CheckLeistungen passes DBNull.Value when no group id is found.
    ''' </summary>
    Public Property Berufsgruppe() As Object
        Get
            Return m_Berufsgruppe
        End Get
        Set(ByVal value As Object)
            If (value.ToString <> m_Berufsgruppe.ToString) Then
                m_Berufsgruppe = value
                FillMitarbeiter()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same text-based change test as Berufsgruppe, but a change refills the device list through
    ''' FillGeraet.
    ''' </summary>
    Public Property Geraetegruppe() As Object
        Get
            Return m_Geraetegruppe
        End Get
        Set(ByVal value As Object)
            If (value.ToString <> m_Geraetegruppe.ToString) Then
                m_Geraetegruppe = value
                FillGeraet()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Shares FillMitarbeiter with Berufsgruppe, because both values narrow the same employee list.
    ''' </summary>
    Public Property Qualifikation() As Object
        Get
            Return m_Qualifikation
        End Get
        Set(ByVal value As Object)
            If (value.ToString <> m_Qualifikation.ToString) Then
                m_Qualifikation = value
                FillMitarbeiter()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same text-based change test; a change refills the room list through FillRaum.
    ''' </summary>
    Public Property Raumgruppe() As Object
        Get
            Return m_Raumgruppe
        End Get
        Set(ByVal value As Object)
            If (value.ToString <> m_Raumgruppe.ToString) Then
                m_Raumgruppe = value
                FillRaum()
            End If
        End Set
    End Property

    Public Property Sms() As Boolean?
        Get
            Return _Sms
        End Get
        Set(value As Boolean?)
            _Sms = value
        End Set
    End Property


    ' Terminserie
    Public Property StartDate() As Date
        Get
            Return patSerie.StartDate
        End Get
        Set(ByVal value As Date)
            patSerie.StartDate = value
        End Set
    End Property

    Public Property StartEnabled() As Boolean
        Get
            Return patSerie.StartEnabled
        End Get
        Set(ByVal value As Boolean)
            patSerie.StartEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Besides forwarding to patSerie, the setter keeps a copy in m_SaveBeginn.
    ''' </summary>
    Public Property Beginn() As Date
        Get
            Return patSerie.Beginn
        End Get
        Set(ByVal value As Date)
            ' Property Beginn
            patSerie.Beginn = value
            m_SaveBeginn = value
        End Set
    End Property


    ''' <summary>
    ''' The getter reads the local field rather than patSerie, so the value returned is the one last
    ''' assigned here. CheckLeistungen recomputes it.
    ''' </summary>
    Public Property Offset() As Integer
        Get
            Return m_Offset
        End Get
        Set(ByVal value As Integer)
            m_Offset = value
            patSerie.Offset = value
        End Set
    End Property

    ''' <summary>
    ''' Stored locally and pushed to patSerie like Offset; it holds the follow-up minutes summed in
    ''' CheckLeistungen.
    ''' </summary>
    Public Property Post() As Integer
        Get
            Return m_Post
        End Get
        Set(ByVal value As Integer)
            m_Post = value
            patSerie.Post = value
        End Set
    End Property

    Public Property Ende() As Date
        Get
            Return patSerie.Ende
        End Get
        Set(ByVal value As Date)
            patSerie.Ende = value
        End Set
    End Property

    Public Property EndDate() As Date
        Get
            Return patSerie.EndDate
        End Get
        Set(ByVal value As Date)
            patSerie.EndDate = value
        End Set
    End Property

    Public Property Status() As Object
        Get
            Return patSerie.Status
        End Get
        Set(ByVal value As Object)
            patSerie.Status = value
        End Set
    End Property

    Public Property EndCountEnabled() As Boolean
        Get
            Return patSerie.EndCountEnabled
        End Get
        Set(ByVal value As Boolean)
            patSerie.EndCountEnabled = value
        End Set
    End Property

    Public Property Dauer() As Integer
        Get
            Return patSerie.Dauer
        End Get
        Set(ByVal value As Integer)
            patSerie.Dauer = value
        End Set
    End Property

    Public Property GanztaegigVisible() As Boolean
        Get
            Return patSerie.GanztaegigVisible
        End Get
        Set(ByVal value As Boolean)
            patSerie.GanztaegigVisible = value
        End Set
    End Property

    Public Property HausbesuchVisible() As Boolean
        Get
            Return patSerie.HausbesuchVisible
        End Get
        Set(ByVal value As Boolean)
            patSerie.HausbesuchVisible = value
        End Set
    End Property

    Public Property GanztaegigChecked() As Boolean
        Get
            Return patSerie.GanztaegigChecked
        End Get
        Set(ByVal value As Boolean)
            patSerie.GanztaegigChecked = value
        End Set
    End Property

    Public Property HausbesuchChecked() As Boolean
        Get
            Return patSerie.HausbesuchChecked
        End Get
        Set(ByVal value As Boolean)
            patSerie.HausbesuchChecked = value
        End Set
    End Property

    Public Property EndCount() As Integer
        Get
            Return patSerie.EndCount
        End Get
        Set(ByVal value As Integer)
            patSerie.EndCount = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the text box directly, not patSerie.
    ''' </summary>
    Public Property Serientext() As String
        Get
            Return txtSerie.Text
        End Get
        Set(ByVal value As String)
            txtSerie.Text = value
        End Set
    End Property

    Public ReadOnly Property Info() As String
        Get
            Return patSerie.Info
        End Get
    End Property

    Public Property Farbe() As Integer
        Get
            Return patSerie.Farbe
        End Get
        Set(ByVal value As Integer)
            patSerie.Farbe = value
        End Set
    End Property

    Public Property Typ() As TerminTyp
        Get
            Return m_Typ
        End Get
        Set(ByVal value As TerminTyp)
            m_Typ = value
        End Set
    End Property

    Public Property Auftrag() As Integer
        Get
            Return m_Auftrag
        End Get
        Set(ByVal value As Integer)
            m_Auftrag = value
        End Set
    End Property

    ''' <summary>
    ''' The Add methods set this to True when they change a dataset; nothing in this file resets it.
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return m_HasChanges
        End Get
    End Property

    Public Property InsertMode() As Boolean
        Get
            Return m_InsertMode
        End Get
        Set(ByVal value As Boolean)
            m_InsertMode = value
        End Set
    End Property


    ''' <summary>
    ''' Opens the order picker centred on this dialog and loads the chosen order. It checks that
    ''' order against every service row and then attaches it to the matching group patient, or adds
    ''' that patient as a new row.
    ''' </summary>
    Private Sub AddAuftrag()
        Dim dlg As New AuftragTask
        dlg.Caller = Me
        dlg.StartPosition = FormStartPosition.Manual
        dlg.Location = GetCenter()

        If dlg.ShowDialog = DialogResult.OK Then
            dtsAuftrag.Clear()
            dbcAuftrag.GetParameter("@id").ValueObject = dlg.IndexValue
            ' dtsAuftrag is cleared first so the Get calls below read only the single chosen
            ' order.
            dbcAuftrag.Fill(dtsAuftrag.DataSet)

            If Not dbcAuftrag.HasErrors Then
                dbcCheckAuftragGruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcCheckAuftragGruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcCheckAuftragGruppe.GetParameter("@auf_id").ValueObject = dlg.IndexValue

                ' Each service row is checked against the chosen order in turn. The first check
                ' that reports errors ends the method, leaving the patient list untouched.
                For Each leistung As DataRow In dtsLeistung.Rows
                    dbcCheckAuftragGruppe.GetParameter("@lei_id").ValueObject = DataConvert.ReadInteger(leistung("LEI_ID"))
                    dbcCheckAuftragGruppe.Execute()
                    If dbcCheckAuftragGruppe.HasErrors Then
                        Return
                    End If
                Next

                ' If the order's patient is already in the group, only that row's order columns
                ' are updated. m_HasChanges is set only when the order id actually differs, and
                ' the method returns either way, so no duplicate row is added.
                For Each patient As DataRow In dtsGruppePatient.Rows
                    If dtsAuftrag.GetInteger("AUF_PAT_ID") = DataConvert.ReadInteger(patient("GRP_PAT_ID")) Then
                        If DataConvert.ReadInteger(patient("TER_AUF_ID")) <> DataConvert.ReadInteger(dtsAuftrag.GetInteger("AUF_ID")) Then
                            patient("TER_AUF_ID") = dtsAuftrag.GetInteger("AUF_ID")
                            patient("TER_AUF_NUMMER") = dtsAuftrag.GetString("AUF_NUMMER")
                            patient("AUF_DATUM") = dtsAuftrag.GetDateTime("AUF_DATUM")
                            m_HasChanges = True
                        End If
                        Return
                    End If
                Next

                ' The patient is not yet in the group, so a new row is built from the order's
                ' patient columns, with the order linked.
                Dim row As DataRow = dtsGruppePatient.NewRow
                row("GRP_PAT_ID") = dtsAuftrag.GetValue("AUF_PAT_ID")
                row("IndexMember") = dtsAuftrag.GetValue("PAT_NUMMER")
                row("GRP_PAT_NACHNAME") = dtsAuftrag.GetValue("AUF_PAT_NACHNAME")
                row("GRP_PAT_VORNAME") = dtsAuftrag.GetValue("AUF_PAT_VORNAME")
                row("GRP_PAT_GEBURTSDATUM") = dtsAuftrag.GetValue("AUF_PAT_GEBURTSDATUM")
                row("GRP_PAT_GESCHLECHT") = dtsAuftrag.GetValue("AUF_PAT_GESCHLECHT")
                row("TER_AUF_ID") = dtsAuftrag.GetValue("AUF_ID")
                row("TER_AUF_NUMMER") = dtsAuftrag.GetValue("AUF_NUMMER")
                row("AUF_DATUM") = dtsAuftrag.GetValue("AUF_DATUM")
                dtsGruppePatient.Add(row)

                grdPatient.DataSource = dtsGruppePatient.DataSet
                ' Selects the new row by patient id.
                grdPatient.SelectedIndex = row("GRP_PAT_ID")
                m_HasChanges = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the patient picker and adds the chosen patient to the group. Choosing a patient who is
    ''' already listed does nothing and does not set m_HasChanges.
    ''' </summary>
    Private Sub AddPatient()
        Dim dlg As New PatientGrid
        dlg.Caller = Me
        dlg.StartPosition = FormStartPosition.Manual
        dlg.Location = GetCenter()

        If dlg.ShowDialog = DialogResult.OK Then
            dtsPatient.Clear()
            dbcPatient.GetParameter("@id").ValueObject = dlg.IdValue
            ' The picker's IndexValue is treated as an object array; its second element supplies
            ' the @ik parameter beside the id.
            dbcPatient.GetParameter("@ik").ValueObject = CType(dlg.IndexValue, Object())(1)
            dbcPatient.Fill(dtsPatient.DataSet)

            If Not dbcPatient.HasErrors Then
                For Each patient As DataRow In dtsGruppePatient.Rows
                    If dtsPatient.GetInteger("PAT_ID") = DataConvert.ReadInteger(patient("GRP_PAT_ID")) Then
                        Return
                    End If
                Next

                Dim row As DataRow = dtsGruppePatient.NewRow
                row("GRP_MAN_ID") = dtsPatient.GetValue("MAN_ID")
                row("GRP_PAT_ID") = dtsPatient.GetValue("PAT_ID")
                row("IndexMember") = dtsPatient.GetValue("PAT_NUMMER")
                row("GRP_PAT_NACHNAME") = dtsPatient.GetValue("PAT_NACHNAME")
                row("GRP_PAT_VORNAME") = dtsPatient.GetValue("PAT_VORNAME")
                row("GRP_PAT_GEBURTSDATUM") = dtsPatient.GetValue("PAT_GEBURTSDATUM")
                row("GRP_PAT_GESCHLECHT") = dtsPatient.GetValue("PAT_GESCHLECHT")
                dtsGruppePatient.Add(row)

                grdPatient.DataSource = dtsGruppePatient.DataSet
                grdPatient.SelectedIndex = row("GRP_PAT_ID")
                m_HasChanges = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one participant chosen in TerminRessourceDialog. The new SER_ID is one above the
    ''' current maximum; for example, with ids 1, 2 and 3 the new row gets 4.
    ''' </summary>
    Private Sub AddTeilnehmer()
        Dim dlg As New TerminRessourceDialog
        dlg.TopMost = TopMost
        dlg.StartPosition = FormStartPosition.Manual
        dlg.Location = GetCenter()

        If dlg.ShowDialog = DialogResult.OK Then
            Dim row As DataRow = dtsBesprechung.NewRow
            row("SER_ID") = CInt(dtsBesprechung.GetMaxValue("SER_ID")) + 1
            row("SER_SORT") = 1
            row("SER_KURZ") = dlg.Kurzname
            row("SER_NAME") = dlg.Langname
            row("SER_ART") = dlg.Art
            row("SER_MIT_ID") = dlg.Mitarbeiter
            row("SER_RAU_ID") = dlg.Raum
            row("SER_GER_ID") = dlg.Geraet
            ' The unique constraint that FillBesprechung puts on SER_SORT plus SER_KURZ makes a
            ' second entry with the same short name throw, and the row is then silently dropped.
            ' The grid rebind and m_HasChanges below run either way.
            Try
                dtsBesprechung.Add(row)
            Catch ex As ConstraintException
            End Try

            grdBesprechung.DataSource = dtsBesprechung.DataSet
            grdBesprechung.SelectedIndex = row("SER_ID")
            m_HasChanges = True
        End If
    End Sub

    ''' <summary>
    ''' Adds every employee whose MIT_STATUS is 'A' as a participant. It only runs while the
    ''' employee combo box is enabled.
    ''' </summary>
    Private Sub AddTeilnehmerAlle()
        Dim mitarbeiter As DbDataSet

        If cboMitarbeiter.Enabled Then
            mitarbeiter = New DbDataSet
            DbCommand.Fill(mitarbeiter.DataSet, "select * from ST_MITARBEITER where MIT_STATUS = 'A'", True)
            If mitarbeiter.Rows IsNot Nothing Then
                For Each mit As DataRow In mitarbeiter.Rows
                    ' Rows with MIT_ID of zero or less are skipped.
                    If DataConvert.ReadInteger(mit("MIT_ID")) > 0 Then
                        Dim row As DataRow = dtsBesprechung.NewRow
                        ' The maximum is read again on each pass, so added rows get consecutive
                        ' ids. A row rejected by the constraint does not raise the maximum, so the
                        ' next row reuses its id.
                        row("SER_ID") = CInt(dtsBesprechung.GetMaxValue("SER_ID")) + 1
                        row("SER_SORT") = 1
                        row("SER_KURZ") = DataConvert.ReadString(mit("MIT_KURZ"))
                        row("SER_NAME") = DataConvert.ReadString(mit("MIT_NAME"))
                        row("SER_ART") = "Mitarbeiter"
                        row("SER_MIT_ID") = DataConvert.ReadInteger(mit("MIT_ID"))
                        Try
                            dtsBesprechung.Add(row)
                        Catch ex As ConstraintException
                        End Try
                        m_HasChanges = True
                    End If
                Next
                grdBesprechung.DataSource = dtsBesprechung.DataSet
                grdBesprechung.SelectFirst()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the all-day or house-visit option depending on the appointment type; this method only
    ''' ever sets one of them visible, never hidden. It then rebuilds the bottom tabs for that type
    ''' while keeping the user's tab where possible.
    ''' </summary>
    Private Sub CheckButtons()
        If Typ = TerminTyp.Besprechung OrElse Typ = TerminTyp.Abwesenheit OrElse Typ = TerminTyp.Urlaub OrElse Typ = TerminTyp.Privat Then
            GanztaegigVisible = True
        Else
            HausbesuchVisible = True
        End If

        ' The selection is remembered before Clear. A tab the new type does not show is then
        ' replaced by the nearest one that is shown; for example, tabPatienten under the default
        ' type becomes tabLeistungen.
        Dim selected As TabPage = tabBottom.SelectedTab
        tabBottom.TabPages.Clear()

        Select Case Typ
            Case TerminTyp.Besprechung
                tabBottom.TabPages.Add(tabBesprechung)
                If selected Is tabRessourcen Then
                    selected = tabBesprechung
                End If
                If selected Is tabLeistungen OrElse selected Is tabPatienten Then
                    selected = tabBesprechung
                End If
            Case TerminTyp.Gruppe
                tabBottom.TabPages.Add(tabPatienten)
                tabBottom.TabPages.Add(tabLeistungen)
                tabBottom.TabPages.Add(tabRessourcen)
            Case TerminTyp.Abwesenheit, TerminTyp.Urlaub, TerminTyp.Privat
                tabBottom.TabPages.Add(tabRessourcen)
                If selected Is tabBesprechung Then
                    selected = tabRessourcen
                End If
                If selected Is tabLeistungen OrElse selected Is tabPatienten Then
                    selected = tabRessourcen
                End If
            Case Else
                tabBottom.TabPages.Add(tabLeistungen)
                tabBottom.TabPages.Add(tabRessourcen)
                If selected Is tabPatienten Then
                    selected = tabLeistungen
                End If
        End Select

        ' tabText is added last for every type, so it is always present.
        tabBottom.TabPages.Add(tabText)
        tabBottom.SelectedTab = selected
    End Sub

    ''' <summary>
    ''' Returns True only when the time and pattern values are unchanged, the duration settings
    ''' differ, and the new end is no later than the latest date GetLastTermin reports. In that case
    ''' only the end of the series has moved earlier.
    ''' </summary>
    Private Function CheckDurationOnlyChange() As Boolean
        Dim result As Boolean = False
        Dim oldPattern As New AppointmentPattern
        ' The old pattern is rebuilt from the saved values with the current Offset and Post, so
        ' that the comparison sees only the stored pattern differences.
        oldPattern.SetValues(m_SaveValues, Offset, Post)

        If oldPattern.GetTimeValues <> patSerie.GetTimeValues OrElse oldPattern.GetPatternValues <> patSerie.GetPatternValues OrElse oldPattern.GetDurationValues = patSerie.GetDurationValues Then
            result = False
        Else
            Dim oldMode As Integer = oldPattern.GetDurationMode
            ' Duration modes as used here: 2 ends after patSerie.EndCount appointments (the end
            ' date comes from GetNTermin), 3 ends on patSerie.EndDate. A new mode 1 always gives
            ' False.
            Select Case oldMode
                Case 1
                    Select Case patSerie.GetDurationMode
                        Case 2
                            If GetLastTermin(False) >= GetNTermin(patSerie.EndCount) Then
                                result = True
                            Else
                                result = False
                            End If
                        Case 3
                            If GetLastTermin(True) >= patSerie.EndDate Then
                                result = True
                            Else
                                result = False
                            End If
                        Case Else
                            result = False
                    End Select
                Case 2
                    ' Example: old count 10, new count 8. This passes when 10 >= 8, 8 > 0 and
                    ' GetLastTermin(False) is on or after GetNTermin(8).
                    If patSerie.GetDurationMode = 2 AndAlso oldPattern.EndCount >= patSerie.EndCount AndAlso patSerie.EndCount > 0 AndAlso GetLastTermin(False) >= GetNTermin(patSerie.EndCount) Then
                        result = True
                    ElseIf patSerie.GetDurationMode = 3 AndAlso GetNTermin(oldPattern.EndCount) >= patSerie.EndDate AndAlso GetLastTermin(True) >= patSerie.EndDate Then
                        result = True
                    Else
                        result = False
                    End If
                Case 3
                    If patSerie.GetDurationMode = 3 AndAlso GetLastTermin(True) >= patSerie.EndDate Then
                        result = True
                    Else
                        ' For a switch from a date to a count, a GetNTermin result of
                        ' Date.MinValue is treated as no usable date and gives False.
                        Dim nTermin As Date = GetNTermin(patSerie.EndCount)
                        If patSerie.GetDurationMode = 2 AndAlso nTermin > Date.MinValue AndAlso GetLastTermin(False) >= nTermin Then
                            result = True
                        Else
                            result = False
                        End If
                    End If
                Case Else
                    result = False
            End Select
        End If

        Return result
    End Function

    ''' <summary>
    ''' Adjusts the duration for the house-visit travel time. The time is the order's AUF_WEGEZEIT
    ''' when an order is set and that value is non-zero; otherwise the setWegezeit setting is used.
    ''' </summary>
    Private Sub CheckHausbesuch()
        Dim wegezeit As Integer = 0
        Dim cmd As New DbCommand

        If m_Auftrag > 0 Then
            cmd.CommandText = "SELECT AUF_WEGEZEIT FROM ST_AUFTRAG where AUF_ID = " & m_Auftrag.ToString
            wegezeit = DataConvert.ReadInteger(cmd.Execute())
        End If
        If wegezeit = 0 Then
            wegezeit = setWegezeit.GetInteger()
        End If

        ' The saved house-visit state decides the change. For example, with Dauer 45 and travel
        ' time 20, ticking the box gives 65, and unticking it after a save with the box ticked
        ' gives 45. The subtraction is skipped when Dauer is not above the travel time, so the
        ' duration never drops to zero or below.
        If HausbesuchChecked Then
            If Not m_SaveHausbesuch Then
                patSerie.Dauer += wegezeit
            End If
        ElseIf m_SaveHausbesuch AndAlso patSerie.Dauer > wegezeit Then
            patSerie.Dauer -= wegezeit
        End If
    End Sub

    ''' <summary>
    ''' Recomputes Offset and Post from the service rows and derives the group ids that narrow the
    ''' resource lists.
    ''' </summary>
    Private Sub CheckLeistungen()
        Dim berufsgruppeId As Object = DBNull.Value
        Dim qualifikationId As Object = DBNull.Value
        Dim raumgruppeId As Object = DBNull.Value
        Dim geraetegruppeId As Object = DBNull.Value
        Dim berId, quaId, rgrId, ggrId As Integer
        Dim amAnfang As Boolean = True

        ' Both are reset through the properties, so patSerie is also reset before summing.
        Offset = 0
        Post = 0

        For i As Integer = 0 To dtsLeistung.Rows.Count - 1
            Dim row As DataRow = dtsLeistung.Rows(i)

            ' Only preparation rows before the first non-preparation row count toward Offset.
            ' Follow-up rows count toward Post wherever they appear. Example rows: preparation 10,
            ' main 30, preparation 5, follow-up 15 give Offset 10 and Post 15.
            If DataConvert.ReadBoolean(row("LEI_VORBEREITUNG")) OrElse DataConvert.ReadBoolean(row("LEI_VORBEREITUNG")) Then
                If amAnfang Then
                    Offset = Offset + DataConvert.ReadInteger(row("SER_DAUER"))
                End If
            Else
                amAnfang = False
            End If
            If DataConvert.ReadBoolean(row("LEI_NACHBEREITUNG")) Then
                Post = Post + DataConvert.ReadInteger(row("SER_DAUER"))
            End If

            berId = DataConvert.ReadInteger(row("LEI_BER_ID"))
            quaId = DataConvert.ReadInteger(row("LEI_QUA_ID"))
            ' With house visit ticked, the LEI_H_ room and device group columns are used instead
            ' of the normal ones.
            If HausbesuchChecked Then
                rgrId = DataConvert.ReadInteger(row("LEI_H_RGR_ID"))
                ggrId = DataConvert.ReadInteger(row("LEI_H_GGR_ID"))
            Else
                rgrId = DataConvert.ReadInteger(row("LEI_RGR_ID"))
                ggrId = DataConvert.ReadInteger(row("LEI_GGR_ID"))
            End If

            ' Only positive ids count, and a later row overrides an earlier one, so the last
            ' service with a group wins. If no row has one, the value stays DBNull.Value.
            If berId > 0 Then
                berufsgruppeId = berId
            End If
            If quaId > 0 Then
                qualifikationId = quaId
            End If
            If rgrId > 0 Then
                raumgruppeId = rgrId
            End If
            If ggrId > 0 Then
                geraetegruppeId = ggrId
            End If
        Next

        ' Assigning through the properties triggers a list refill only when the value's text
        ' changed.
        Berufsgruppe = berufsgruppeId
        Qualifikation = qualifikationId
        Raumgruppe = raumgruppeId
        Geraetegruppe = geraetegruppeId
    End Sub

    Public Sub Create()
        patSerie.Create()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, with No as the default button. A series that was never saved (insert
    ''' mode) only needs confirming. A saved series is deleted from tomorrow on, so today's and past
    ''' appointments remain.
    ''' </summary>
    Public Function Delete() As Boolean
        Dim result As Boolean
        Dim message As String = "Wollen Sie die Terminserie entfernen?"

        If Not InsertMode Then
            message &= vbCrLf & "Achtung: Es werden alle zukünftigen Termine dieser Serie gelöscht."
        End If

        If MessageBox.Show(message, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If Not InsertMode Then
                result = DeleteSerie(Today.AddDays(1))
            Else
                result = True
            End If
        Else
            result = False
        End If

        Return result
    End Function

    ''' <summary>
    ''' Runs dbcDelete for this series from the given date, recording the current user and login
    ''' time. On success, when AzureFlag is 1 and SMS is active, the matching SMS cleanup is started
    ''' and not awaited.
    ''' </summary>
    Private Function DeleteSerie(ByVal datum As Date) As Boolean
        dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = IdValue
        dbcDelete.GetParameter("@abgesetzt").ValueObject = datum
        dbcDelete.GetParameter("@terminprotokoll").ValueObject = Database.Database.TerminprotokollActive
        dbcDelete.Execute()

        Dim result As Boolean
        If Not dbcDelete.HasErrors Then
            If Database.Database.AzureFlag = 1 AndAlso DbSms.IsActive Then
                DbSms.DeleteSerieAsync(CInt(IdValue), datum)
            End If
            result = True
        Else
            result = False
        End If

        Return result
    End Function

    ''' <summary>
    ''' Deletes the parameters stored under the area PRC_INSERT_SERIE for the current user and login
    ''' time.
    ''' </summary>
    Private Sub DeleteSerieParameter()

        dbcDeleteParameter.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDeleteParameter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        dbcDeleteParameter.GetParameter("@bereich").Value = "PRC_INSERT_SERIE"
        dbcDeleteParameter.Execute()

    End Sub

    ''' <summary>
    ''' Ends a saved series early. The end is the date of the EndCount-th appointment in mode 2,
    ''' otherwise EndDate. After confirmation, appointments from the following day are deleted; an
    ''' end of 31 March deletes from 1 April on.
    ''' </summary>
    Private Function DurationChange() As Boolean
        Dim result As Boolean
        Dim endeDatum As Date

        If patSerie.GetDurationMode = 2 Then
            endeDatum = GetNTermin(patSerie.EndCount)
        Else
            endeDatum = patSerie.EndDate
        End If

        If MessageBox.Show("Wollen Sie die Serie wirklich zum " & endeDatum.ToShortDateString & " beenden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            result = DeleteSerie(endeDatum.AddDays(1))
        Else
            result = False
        End If

        Return result
    End Function

    ''' <summary>
    ''' Reloads the participants of the current series into a fresh dataset, discarding any unsaved
    ''' in-memory rows.
    ''' </summary>
    Private Sub FillBesprechung()
        dtsBesprechung = New DbDataSet
        dbcBesprechung.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcBesprechung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcBesprechung.GetParameter("@ser_id").ValueObject = IndexValue
        dbcBesprechung.Fill(dtsBesprechung.DataSet)

        If Not dbcBesprechung.HasErrors Then
            ' The composite unique key on SER_SORT and SER_KURZ is added after loading.
            ' AddTeilnehmer and AddTeilnehmerAlle rely on it to reject duplicate short names by
            ' catching ConstraintException.
            Dim keys(1) As DataColumn
            keys(0) = dtsBesprechung.DataTable.Columns("SER_SORT")
            keys(1) = dtsBesprechung.DataTable.Columns("SER_KURZ")
            dtsBesprechung.DataTable.Constraints.Add(New UniqueConstraint(keys))

            grdBesprechung.DataSource = dtsBesprechung.DataSet
            grdBesprechung.SelectFirst()
        End If
    End Sub

End Class
