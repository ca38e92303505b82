Imports Priderex.TelteVex.Database
Imports Priderex.Common
Imports Priderex.Control

''' <summary>
''' Lets the user book or edit one vacation period between two date pickers, showing the vacation
''' days it needs and the remaining allowance. Create prepares a new booking, while LoadDialog loads
''' the stored period for TerminId. Insert, Update and Delete write through m_Dbu. Recalc is the
''' shared step: the picker handlers, Create, LoadDialog, Insert and Update all call it, and Insert
''' and Update refuse to save while it leaves m_RecalcFailed set. m_CalEvents keeps the picker
''' handlers from re-entering Recalc while Recalc moves the pickers itself, and after a successful
''' save CheckTermine warns about other appointments in the period.
''' </summary>
Public Class UrlaubsterminDialog
    Inherits DialogBase

    Private m_Bis           As Date                 'Datum
    Private m_Beschreibung  As String               'VarChar
    ''' <summary>
    ''' While False, BisChanged and VonChanged skip Recalc; Recalc clears it during its own picker
    ''' changes and sets it again at the end.
    ''' </summary>
    Private m_CalEvents     As Boolean = True       'Boolean
    Private m_Dbu           As New DbUrlaub         'Urlaub
    Private m_OldVon        As Date                 'Datum
    Private m_OldBis        As Date                 'Datum
    ''' <summary>
    ''' Days already booked for the period being edited; Recalc adds them back to the remaining
    ''' allowance so they are not subtracted twice. It stays 0 for new bookings.
    ''' </summary>
    Private m_OldUrlaubstage As Integer = 0         'Integer
    ''' <summary>
    ''' Set by Recalc when the span exceeds 365 days; Insert and Update stop before writing while it
    ''' is True.
    ''' </summary>
    Private m_RecalcFailed  As Boolean = False      'Boolean
    Private m_TerId         As Integer              'Integer
    Private m_Von           As Date                 'Datum

    Public Property Beschreibung() As String
        Get
            Return m_Beschreibung
        End Get
        Set(ByVal Value As String)
            m_Beschreibung = Value
        End Set
    End Property

    Public Property Bis() As Date
        Get
            Return m_Bis
        End Get
        Set(ByVal Value As Date)
            m_Bis = Value
        End Set
    End Property

    Public Property Von() As Date
        Get
            Return m_Von
        End Get
        Set(ByVal Value As Date)
            m_Von = Value
        End Set
    End Property

    Public Property TerminId() As Integer
        Get
            Return m_TerId
        End Get
        Set(ByVal Value As Integer)
            m_TerId = Value
        End Set
    End Property

    Public Overrides Sub Create()
        ' With no preselected start, the range defaults to today through tomorrow; otherwise it
        ' covers the start and the following day.
        If Von = Date.MinValue Then
            calVon.Value = Today
            calBis.Value = Today.AddDays(1)
        Else
            calVon.Value = Von
            calBis.Value = Von.AddDays(1)
        End If

        txtBeschreibung.Text = "Urlaub"
        ' The same IdValue is used by CheckTermine as the appointment owner.
        m_Dbu.Id = DataConvert.ReadInteger(IdValue)
        Me.Text = "Urlaub buchen - " & m_Dbu.Name
        Recalc()
    End Sub

    Public Overrides Function Delete() As Boolean
        Dim _ReturnValue As Boolean = False
        ' Only an existing booking can be deleted; for TerminId 0 it returns False without asking,
        ' and the question defaults to No.
        If TerminId > 0 Then
            Dim _Message As String = "Wollen Sie den Urlaub vom " & m_OldVon

            If m_OldBis <> Date.MinValue Then _Message &= " bis " & m_OldBis
            _Message &= " löschen?"
            If MessageBox.Show(_Message, "Urlaub löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                m_Dbu.DeleteUrlaub(TerminId)
                ' HasErrors is read only after both the deletion and the allowance recalculation.
                m_Dbu.RecalcResturlaub()
                If Not m_Dbu.HasErrors Then _ReturnValue = True
            End If
        End If
        Return _ReturnValue
    End Function

    Public Overrides Function Insert()

        ' Commits any half-typed picker value so Recalc reads what the user sees.
        calVon.EndEdit()
        calBis.EndEdit()


        Recalc()
        If m_RecalcFailed Then
            MessageBox.Show("Es kann maximal ein Jahr zusammenhängender Urlaub eingetragen werden.", "Urlaub buchen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End If
        ' A period needing zero days, or one whose count does not parse as a number greater than
        ' zero, books nothing but still falls through to CheckTermine and returns True.
        If DataConvert.ReadInteger(txtUrlaubstage.Text) > 0 Then

            If calVon.Value > Date.MinValue AndAlso calBis.Value > Date.MinValue Then
                ' The booking year comes from the start date, also for periods crossing a year
                ' end.
                m_Dbu.Jahr = calVon.Value.Year
                m_Dbu.Text = Beschreibung
                m_Dbu.Insert(calVon.Value, calBis.Value)
                If m_Dbu.HasErrors Then
                    MessageBox.Show(m_Dbu.LastErrorMessage, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return Nothing
                End If
            Else
                MessageBox.Show("Die eingegebenen Daten sind ungültig, es hat keine Buchung stattgefunden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
        Else
            MessageBox.Show("Da für diesen Zeitraum kein Urlaubstag benötigt wird, wurde kein Urlaub gebucht.", "Keine Buchung erfolgt", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        CheckTermine()
        Return True
    End Function

    Public Overrides Sub LoadDialog()
        Dim _Days As Integer
        Dim _NewDays As Integer
        Dim _Von As Date
        Dim _Bis As Date

        btnDelete.Enabled = True
        btnDelete.Visible = True

        m_Dbu.Id = DataConvert.ReadInteger(IdValue)
        Me.Text = "Urlaub bearbeiten - " & m_Dbu.Name
        txtBeschreibung.Text = Beschreibung
        _Von = Von
        _Bis = Bis
        ' _Von and _Bis are prefilled with the current values and read back afterwards, so
        ' whatever GetUrlaubszeitraum leaves in them becomes the period shown.
        m_Dbu.GetUrlaubszeitraum(Von, _Von, _Bis)
        Bis = _Bis
        Von = _Von
        ' Changing a picker here fires its handler, so Recalc may already run with
        ' m_OldUrlaubstage still 0.
        calVon.Value = Von
        calBis.Value = Bis

        m_OldVon = Von
        m_OldBis = Bis

        ' Captures the count the earlier Recalc left; the next Recalc compares against it to
        ' detect a changed day count.
        _Days = txtUrlaubstage.Text
        m_OldUrlaubstage = _Days

        Recalc()
        _NewDays = txtUrlaubstage.Text
        If _Days <> _NewDays Then
            MessageBox.Show("Der Urlaub wurde neu berechnet, da entweder die Arbeitszeiten verändert oder Feiertage hinzugefügt wurden. " + _
                            "Wenn Sie jetzt speichern, wird der neu berechnete Urlaub automatisch eingetragen.", "Neuberechnung erforderlich", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The allowance text is not recomputed here, so it reflects the new value only after
            ' the next Recalc.
            m_OldUrlaubstage = _NewDays
        End If

    End Sub

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Private Sub Recalc()

        Dim _count As Double

        m_CalEvents = False

        If calVon.Value <> Date.MinValue AndAlso calBis.Value <> Date.MinValue Then
            ' A start after the end keeps the previous span, taken from Von and Bis, which still
            ' hold the old dates because the handlers assign them after Recalc. With Von on the
            ' 1st and Bis on the 5th (4 days), moving the start to the 10th pushes the end to the
            ' 14th; if the end moved instead, the start is pulled back 4 days before it.
            If calVon.Value > calBis.Value Then
                _count = Bis.Subtract(Von).TotalDays
                If calVon.Value <> Von Then
                    calBis.Value = calVon.Value.AddDays(_count)
                Else
                    calVon.Value = calBis.Value.AddDays(-_count)
                End If
            End If

            ' Too long a span replaces the count with a text and leaves the remaining allowance
            ' unchanged.
            If calBis.Value.Subtract(calVon.Value).TotalDays > 365 Then
                m_RecalcFailed = True
                txtUrlaubstage.Text = "Urlaub zu lang"
            Else

                m_RecalcFailed = False
                m_Dbu.Jahr = calVon.Value.Year
                txtUrlaubstage.Text = m_Dbu.GetAnzahlTage(calVon.Value, calBis.Value).ToString()

                ' With Rest 10, a new count of 6 and 5 old days, the remaining allowance shows 10
                ' - 6 + 5 = 9.
                Dim _Rest As Integer = m_Dbu.Rest - DataConvert.ReadInteger(txtUrlaubstage.Text) + m_OldUrlaubstage

                txtResturlaub.Text = DataConvert.ReadString(_Rest)
            End If

        End If

        m_CalEvents = True
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    Public Overrides Function Update() As Boolean

        Dim _ReturnValue As Boolean = False
        calVon.EndEdit()
        calBis.EndEdit()

        Recalc()
        If m_RecalcFailed Then
            MessageBox.Show("Es kann maximal ein Jahr zusammenhängender Urlaub eingetragen werden.", "Urlaub buchen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' Without an existing TerminId nothing is written and False is returned without a message.
        If TerminId > 0 Then
            If calVon.Value > Date.MinValue AndAlso calBis.Value > Date.MinValue Then
                m_Dbu.Jahr = calVon.Value.Year
                m_Dbu.Text = Beschreibung
                m_Dbu.UpdateUrlaub(TerminId, calVon.Value, calBis.Value)
                If m_Dbu.HasErrors Then
                    _ReturnValue = False
                    MessageBox.Show(m_Dbu.LastErrorMessage, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    _ReturnValue = True
                End If
            Else
                _ReturnValue = False
                MessageBox.Show("Die eingegebenen Daten sind ungültig, es hat keine Buchung stattgefunden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If


        If _ReturnValue Then
            CheckTermine()
        End If

        Return _ReturnValue
    End Function

    Private Sub CheckTermine()
        Dim _Anz As Integer
        ' Counts the employee's undeleted appointments of type below 6 starting from the start
        ' date through the day after the end, so appointments on the last day count too.
        _Anz = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT COUNT(*) FROM ST_TERMIN WHERE TER_MIT_ID = " & DataConvert.ReadInteger(IdValue).ToString() & " AND TER_DELETED = 0 AND TER_TYP < 6 AND TER_BEGINN BETWEEN " & DataConvert.WriteDateTime(calVon.Value) & " AND " & DataConvert.WriteDateTime(calBis.Value.AddDays(1)), False))
        If _Anz > 0 Then
            MessageBox.Show("Der Mitarbeiter hat im Urlaubszeitraum noch Termine.", "Urlaub von " & calVon.Value.ToString("dd.MM.yyyy") & " bis " & calBis.Value.ToString("dd.MM.yyyy"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BeschreibungChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtBeschreibung.TextChanged
        Beschreibung = txtBeschreibung.Text
    End Sub

    Private Sub BisChanged(ByVal sender As Object, ByVal e As EventArgs) Handles calBis.ValueChanged
        If m_CalEvents Then Recalc()
        ' Bis is assigned only after Recalc so that Recalc still sees the previous end for its
        ' span logic.
        Bis = calBis.Value
    End Sub

    Private Sub VonChanged(ByVal sender As Object, ByVal e As EventArgs) Handles calVon.ValueChanged
        If m_CalEvents Then Recalc()
        Von = calVon.Value
    End Sub

End Class
