' Sends the selected patient's next scheduled appointment by e-mail and opens the patient record,
' as part of the partial PatientTerminSearchDialog class. The send handler reads the patient from
' cboPatient and finds that patient's earliest future appointment with status TERMINIERT. It looks
' up the recipient for that appointment and fills a Mail object from DbMailSetting, with a body
' rendered by HtmlTemplateParser. After a successful send it marks the appointment as mailed,
' writes a history entry and refreshes the main calendar. The nested TaskList and TaskListEntry
' types hold labelled task or task-group entries and render them as comma- or pipe-separated
' strings.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Partial Public Class PatientTerminSearchDialog
    Inherits Priderex.Control.DialogBase

#Region " Eigene Methoden "

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        ' cboPatient holds DBNull.Value when no patient is chosen; any other value is read as the
        ' patient id.
        If cboPatient.Value IsNot DBNull.Value Then
            ' Termin nehmen
            Dim patientId As Integer = DataConvert.ReadInteger(cboPatient.Value)
            ' TOP 1 with ORDER BY TER_BEGINN picks the earliest appointment after the current
            ' server time that is still TERMINIERT; later ones are ignored.
            Dim patientSql As String = "SELECT TOP 1 TER_ID, TER_KAT_ID FROM ST_TERMIN INNER JOIN ST_PATIENT ON TER_PAT_ID = PAT_ID WHERE PAT_ID = " & patientId.ToString & " AND TER_BEGINN > GETDATE() And TER_STATUS = 'TERMINIERT' ORDER BY TER_BEGINN"
            Dim ds As New Priderex.Common.DbDataSet
            Priderex.Common.DbCommand.Fill(ds.DataSet, patientSql, True)

            ' With no such appointment the user is asked to find appointments first, and nothing
            ' is sent.
            If ds.Rows.Count = 0 Then
                MessageBox.Show("Der ausgewählte Patient hat keine Termine in der Zukunft." & ControlChars.NewLine & "Suchen Sie zuerst Termine für den Patienten heraus und klicken danach auf Termin eintragen.", "E-Mail senden", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The id and category of that appointment feed the address lookup, the template parser
            ' and the history entry.
            Dim TerminId As Integer = ds.GetInteger("TER_ID")
            Dim CategoryId As Integer = ds.GetInteger("TER_KAT_ID")

            ' Any exception from the lookup, the template parsing or the sending lands in the
            ' Catch below, which shows its message instead of letting it leave the handler.
            Try
                Dim address As String = DbMailSetting.GetPatientMailFromAppointment(TerminId)

                ' The ">" string comparison is true for any non-empty address; an empty or Nothing
                ' address compares as empty and leads to the no-address message.
                If address > "" Then
                    Dim parser As New HtmlTemplateParser(TerminId)

                    Dim mail As New Priderex.Control.Mail
                    mail.Mode = Control.Mail.MailMode.Email
                    mail.Subject = DbMailSetting.Subject
                    mail.Bcc = DbMailSetting.Bcc
                    mail.Cc = DbMailSetting.Cc
                    mail.To = address
                    mail.Port = DbMailSetting.Port
                    mail.SSL = DbMailSetting.SSL
                    mail.Benutzer = DbMailSetting.Benutzer
                    mail.Passwort = DbMailSetting.Passwort
                    ' The body is built from DbMailSetting.Template and Stencil, filled with the
                    ' data of TerminId.
                    mail.Message = parser.ParseTemplate(DbMailSetting.Template, DbMailSetting.Stencil)

                    ' An empty body is reported as "no future TERMINIERT appointments" and stops
                    ' before server and sender are set, so nothing is sent.
                    If mail.Message = "" Then
                        MessageBox.Show("Für " & Config.Config.Patient.A4 & " " & Config.Config.Patient.S4 & " konnten keine zukünftigen Termine mit dem Status 'Terminiert' gefunden werden.", "E-Mail senden", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    mail.Server = DbMailSetting.Server
                    mail.From = DbMailSetting.From

                    ' The bookkeeping below runs only when SendMail returns True; a False result
                    ' leaves the appointment unmarked and shows no message.
                    If mail.SendMail Then
                        DbTermin.UpdateTerminMailed(TerminId, True)
                        ' The success message depends on this call's result; the history entry
                        ' below is written either way.
                        Dim res As Boolean = DbTermin.UpdateTerminMailed(TerminId, True)
                        If res Then
                            MessageBox.Show("Die Nachricht wurde erfolgreich gesendet.", "E-Mail senden", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        DbTermin.InsertHistory(TerminId, CategoryId, "Mail gesendet")
                        ' A failure while refreshing MainWindow.Calendar is swallowed, so it
                        ' cannot turn an already sent mail into the error message of the outer
                        ' Catch.
                        Try
                            MainWindow.Calendar.Refresh()
                        Catch
                        End Try
                    End If
                    mail = Nothing
                Else
                    ' Reached when the appointment yields an empty address; no mail object is
                    ' filled.
                    MessageBox.Show("Es wurde keine Nachricht gesendet, da keine E-Mail-Adresse angegeben ist.", "E-Mail senden", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show("Es wurde keine Nachricht gesendet. Bitte überprüfen Sie die Einstellungen." & ControlChars.NewLine & ControlChars.NewLine & "Fehler: " & ex.Message, "E-Mail senden", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End Try

        Else
            MessageBox.Show("Bitte wählen Sie einen Patienten aus.", "E-Mail-Terminzettel senden", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected patient in a modal PatientDialog, only when CheckRights("P", True)
    ''' passes.
    ''' </summary>
    Private Sub OpenPatientDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenPatient.Click
        If Me.CheckRights("P", True) Then
            ' With no patient chosen, CInt on DBNull.Value throws and the empty Catch absorbs it,
            ' so no dialog opens; ids of zero or less are skipped as well.
            Try
                If CInt(cboPatient.Value) > 0 Then
                    With New PatientDialog
                        .TopMost = Me.TopMost
                        .StartPosition = FormStartPosition.Manual
                        ' Manual start position with GetCenter places the new dialog relative to
                        ' this one, and TopMost is copied so it does not end up behind it.
                        .Location = Me.GetCenter()
                        .IdValue = CInt(cboPatient.Value)
                        .ShowDialog()
                    End With
                End If
            Catch
            End Try
        End If
    End Sub

#Region " Custom Class TaskList "

    ''' <summary>
    ''' ToString and GetGuids cast each element to TaskListEntry, so only such entries may be
    ''' stored, normally through the typed Add below.
    ''' </summary>
    Private Class TaskList
        Inherits ArrayList

        Public Sub Add(ByVal taskListEntry As TaskListEntry)
            MyBase.Add(taskListEntry)
        End Sub

        ''' <summary>
        ''' Joins each entry's Text with ", ": entries "A" and "B" give "A, B"; an empty list gives
        ''' an empty string.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sList As String = String.Empty

            For Each item As TaskListEntry In Me
                ' The test is true once anything has been appended, so the separator goes only
                ' between items, never in front of the first.
                If sList > String.Empty Then
                    sList &= ", "
                End If
                sList &= item.Text
            Next

            Return sList
        End Function

        ''' <summary>
        ''' Joins each entry's Guid with "|", so two entries give "g1|g2" without a trailing
        ''' separator.
        ''' </summary>
        Public Function GetGuids() As String
            Dim sList As String = String.Empty

            For Each item As TaskListEntry In Me
                sList &= item.Guid.ToString & "|"
            Next
            ' Strips the trailing "|" left by the loop; for an empty list LastIndexOf returns -1
            ' and nothing is removed.
            If sList.LastIndexOf("|") > -1 Then
                sList = sList.Remove(sList.Length - 1, 1)
            End If
            Return sList
        End Function

#Region " Custom Class TaskListEntry "

        ''' <summary>
        ''' One task or task group with numeric id, Guid, display text and kind; the field defaults
        ''' are all overwritten by the only constructor.
        ''' </summary>
        Public Class TaskListEntry

            Private m_Id As Integer = -1
            Private m_Guid As Guid = Guid.Empty
            Private m_TaskType As Type = Type.Unknown
            Private m_Text As String = String.Empty

            ''' <summary>
            ''' Inside this class the name Type means this enum, not System.Type, so the field and
            ''' property typed as Type hold these values.
            ''' </summary>
            Public Enum Type
                Unknown
                Task
                TaskGroup
            End Enum

            Public Sub New(ByVal id As Integer, ByVal guid As Guid, ByVal text As String, ByVal taskType As Type)
                m_Id = id
                m_TaskType = taskType
                m_Text = text
                m_Guid = guid
            End Sub

            Public Property Id() As Integer
                Get
                    Return m_Id
                End Get
                Set(ByVal Value As Integer)
                    m_Id = Value
                End Set
            End Property

            Public Property Guid() As Guid
                Get
                    Return m_Guid
                End Get
                Set(ByVal value As Guid)
                    m_Guid = value
                End Set
            End Property

            Public Property TaskType() As Type
                Get
                    Return m_TaskType
                End Get
                Set(ByVal Value As Type)
                    m_TaskType = Value
                End Set
            End Property

            Public Property Text() As String
                Get
                    Return m_Text
                End Get
                Set(ByVal Value As String)
                    m_Text = Value
                End Set
            End Property

        End Class

#End Region

    End Class

#End Region

#End Region

End Class
