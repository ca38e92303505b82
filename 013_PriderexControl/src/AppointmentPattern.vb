Imports System.ComponentModel
Imports System.Globalization
Imports Priderex.Common

''' <summary>
''' Eingabe einer Terminserie: Uhrzeit und Dauer, Serienmuster und Seriendauer.
''' GetValues liefert das Muster, das in ST_SERIE.SER_MUSTER steht und von UDF_PARSE_SERIE,
''' UDF_PARSE_SERIE_INFO und UDF_PARSE_SERIE_MUSTER gelesen wird. Drei Abschnitte, getrennt
''' durch ";", Felder durch ",":
'''   Zeit:   HHmm,Minuten,Status,Ganztägig   Beginn und Länge des ganzen Blocks (also Beginn
'''                                           minus Offset, Dauer plus Offset und Post), 0/1
'''   Muster: Art,Intervall,Detail,Startdatum Art T (täglich), W (wöchentlich), M (monatlich);
'''                                           Detail bei W die Wochentage Mo..So als 0/1
'''                                           ("1010000"), bei M der Tag im Monat, bei T 0;
'''                                           Startdatum yyyyMMdd
'''   Dauer:  Modus,Anzahl,Enddatum           Modus 1 ohne Ende, 2 nach Anzahl Terminen
'''                                           (DAUER_TYP INTERVALL), 3 bis Enddatum yyyyMMdd
''' Beispiel: "0845,60,TERMINIERT,0;W,1,1010000,20050704;2,10,20050704"
''' </summary>
Public Class AppointmentPattern
    Inherits System.Windows.Forms.UserControl
    Implements IValidate, IComparable

    ''' <summary>
    ''' m_Loading is still True from its initializer here, so the handlers fired by
    ''' InitializeComponent and ShowValues change no state. It is cleared only once all values are
    ''' in place.
    ''' </summary>
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Monday to Sunday, the same order as the weekday flags in the pattern and as
        ' WeekDayIndex.
        m_WeekDays = New CheckBox() {chkMontag, chkDienstag, chkMittwoch, chkDonnerstag, chkFreitag, chkSamstag, chkSonntag}
        m_StartDate = Today
        ' A new control starts today at 08:00 with the default 30 minutes.
        m_Beginn = Today.AddHours(8)
        ShowValues()
        m_Loading = False
        ' Shows the controls for the weekly default and enables the duration controls to match the
        ' options.
        CheckControls()
    End Sub

#Region "Membervariables"
    ''' <summary>
    ''' Holds both date and time of day; the time pickers change only the time and keep the date.
    ''' </summary>
    Private m_Beginn As Date
    ''' <summary>
    ''' Minutes. The Dauer setter keeps them between 0 and 1440, but SetValues and
    ''' DauerChangedHandler write the field directly.
    ''' </summary>
    Private m_Dauer As Integer = 30
    ''' <summary>
    ''' Stays Date.MinValue until set, and WriteDate turns that into an empty end date.
    ''' </summary>
    Private m_EndDate As Date
    Private m_Farbe As Integer
    Private m_Hidden As Boolean
    ''' <summary>True while values are set by code, so the handlers raise no events.</summary>
    Private m_Loading As Boolean = True
    Private m_MinimumDate As Date = Date.MinValue
    ''' <summary>
    ''' Offset and Post change only the written pattern and how SetValues reads it; the pickers show
    ''' the appointment without them.
    ''' </summary>
    Private m_Offset As Integer
    Private m_Post As Integer
    Private m_Required As Boolean
    Private m_StartDate As Date
    ''' <summary>
    ''' Kept while the status list is not filled, so a status set before OnLoad is applied once the
    ''' list is there.
    ''' </summary>
    Private m_Status As Object = DBNull.Value
    ''' <summary>
    ''' True only after the status list was filled without errors; until then Status reads and
    ''' writes m_Status alone.
    ''' </summary>
    Private m_StatusFilled As Boolean
    Private m_ValidateName As String
    Private m_WeekDays() As CheckBox
#End Region

#Region "Events"
    ''' <summary>Der Benutzer hat die Beginnzeit geändert.</summary>
    Public Event StartTimeChanged(ByVal value As DateTime)
    ''' <summary>Die Auswahl Hausbesuch wurde geändert.</summary>
    Public Event HausbesuchChanged(ByVal value As Boolean)
#End Region

#Region "IValidate"
    <DefaultValue(GetType(Boolean), "False")> _
    Public Overridable Property Hidden() As Boolean Implements IValidate.Hidden
        Get
            Return m_Hidden
        End Get
        Set(ByVal Value As Boolean)
            m_Hidden = Value
        End Set
    End Property

    <DefaultValue(GetType(Boolean), "False")> _
    Public Overridable Property Required() As Boolean Implements IValidate.Required
        Get
            Return m_Required
        End Get
        Set(ByVal Value As Boolean)
            m_Required = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Overridable ReadOnly Property Index() As Integer Implements IValidate.Index
        Get
            ' TabIndex, so CompareTo sorts controls in tab order.
            Return TabIndex
        End Get
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Overridable Property ValidateName() As String Implements IValidate.Name
        Get
            ' VB compares Nothing as "", so an unset name falls through to the control name. A
            ' control name of only lowercase letters gives "".
            If m_ValidateName > "" Then Return m_ValidateName

            ' Without an explicit name, the leading lowercase prefix of the control name is
            ' dropped, so "patSerie" becomes "Serie".
            Dim strName As String = MyBase.Name
            Dim i As Integer = 0
            Do While i < strName.Length AndAlso Char.IsLower(strName(i))
                i += 1
            Loop
            Return strName.Substring(i)
        End Get
        Set(ByVal Value As String)
            m_ValidateName = Value
        End Set
    End Property

    Public Overridable Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj IsNot Nothing AndAlso TypeOf obj Is IValidate Then
            ' The difference of the tab indexes; for example, 3 against 5 gives -2.
            Return Index - CType(obj, IValidate).Index
        End If
        ' Comparing with anything but an IValidate is an error, not an order.
        Throw New ArgumentException("Typ " & If(obj Is Nothing, "Nothing", obj.GetType.FullName) & _
            " kann nicht mit " & MyBase.GetType.FullName & " verglichen werden.")
    End Function

    ''' <summary>
    ''' A required pattern needs a duration, at least one weekday in the weekly pattern, a
    ''' positive count for mode 2 and an end date not before the start for mode 3.
    ''' </summary>
    Public Overridable Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean Implements IValidate.Validate
        ' A hidden or optional pattern is always valid.
        If Hidden OrElse Not Required Then Return True

        Dim message As String = ""
        Dim focus As System.Windows.Forms.Control = Nothing
        ' Only the first failing check is reported. A whole-day appointment needs no duration.
        If Not chkGanztaegig.Checked AndAlso Dauer <= 0 Then
            message = "Bitte geben Sie eine Dauer im Feld """ & ValidateName & """ ein."
            focus = numDauer
        ElseIf radWoechentlich.Checked AndAlso GetWeekDays() = "0000000" Then
            message = "Bitte wählen Sie mindestens einen Wochentag im Feld """ & ValidateName & """ aus."
            focus = chkMontag
        ElseIf radEndCount.Checked AndAlso EndCount <= 0 Then
            message = "Bitte geben Sie die Anzahl der Termine im Feld """ & ValidateName & """ ein."
            focus = numEndCount
        ElseIf radEndDate.Checked AndAlso EndDate < StartDate Then
            ' An end date equal to the start date is allowed.
            message = "Bitte geben Sie ein Enddatum nach dem " & StartDate.ToShortDateString & " im Feld """ & ValidateName & """ ein."
            focus = dtpEndDate
        End If

        If message > "" Then
            If showMessage Then
                ' The caption is the form's title, or empty when the control sits on no form.
                MessageBox.Show(message, If(FindForm() Is Nothing, "", FindForm.Text), MessageBoxButtons.OK, MessageBoxIcon.Information)
                focus.Focus()
            End If
            Return False
        End If
        Return True
    End Function
#End Region

#Region "Properties"
    ''' <summary>Beginn des Termins (Datum und Uhrzeit), ohne Vorbereitungszeit.</summary>
    <Browsable(False)> _
    Public Property Beginn() As Date
        Get
            Return m_Beginn
        End Get
        Set(ByVal value As Date)
            ' ShowValues refreshes the pickers under m_Loading, so setting Beginn from code raises
            ' no StartTimeChanged.
            m_Beginn = value
            ShowValues()
        End Set
    End Property

    ''' <summary>Dauer in Minuten von Beginn bis Ende.</summary>
    <DefaultValue(30)> _
    Public Property Dauer() As Integer
        Get
            Return m_Dauer
        End Get
        Set(ByVal value As Integer)
            ' For example, 2000 becomes 1440 and -5 becomes 0.
            m_Dauer = Math.Max(0, Math.Min(1440, value))
            ShowValues()
        End Set
    End Property

    ''' <summary>Ende des Termins, Beginn plus Dauer. Setzen ändert die Dauer.</summary>
    <Browsable(False)> _
    Public Property Ende() As Date
        Get
            Return m_Beginn.AddMinutes(m_Dauer)
        End Get
        Set(ByVal value As Date)
            ' Only the time of day counts, so an end given on another day still sets the length
            ' of the appointment on the start day.
            Dim minutes As Integer = CInt(value.TimeOfDay.TotalMinutes - m_Beginn.TimeOfDay.TotalMinutes)
            ' Handles an end past midnight. For example, Beginn 23:00 and end 00:30 give 30 - 1380
            ' = -1350, plus 1440 = 90 minutes.
            If minutes < 0 Then minutes += 1440
            ' Goes through the Dauer setter, so the value is clamped and the pickers are
            ' refreshed.
            Dauer = minutes
        End Set
    End Property

    ''' <summary>Anzahl der Termine (Modus 2).</summary>
    <DefaultValue(0)> _
    Public Property EndCount() As Integer
        Get
            Return CInt(numEndCount.Value)
        End Get
        Set(ByVal value As Integer)
            ' Clamped to the NumericUpDown's range, since setting Value outside it throws.
            numEndCount.Value = Math.Max(numEndCount.Minimum, Math.Min(numEndCount.Maximum, value))
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property EndCountEnabled() As Boolean
        Get
            Return radEndCount.Enabled
        End Get
        Set(ByVal value As Boolean)
            radEndCount.Enabled = value
            numEndCount.Enabled = value
            ' Disabling the count mode while it is selected switches to the end date mode, so mode
            ' 2 is never left active while disabled.
            If Not value AndAlso radEndCount.Checked Then radEndDate.Checked = True
        End Set
    End Property

    ''' <summary>Letzter Tag der Serie (Modus 3).</summary>
    Public Property EndDate() As Date
        Get
            Return m_EndDate
        End Get
        Set(ByVal value As Date)
            ' The time of day is dropped, so comparisons with StartDate count whole days.
            m_EndDate = value.Date
            SetPicker(dtpEndDate, m_EndDate)
        End Set
    End Property

    ''' <summary>Farbe der Serientermine als ARGB-Wert.</summary>
    Public Property Farbe() As Integer
        Get
            Return m_Farbe
        End Get
        Set(ByVal value As Integer)
            ' m_Farbe keeps the value as given; only the button colour is forced opaque.
            m_Farbe = value
            ' Stored values may carry no alpha part (16777215 is white), so the button shows the
            ' colour opaque.
            btnFarbe.BackColor = Color.FromArgb(255, Color.FromArgb(value))
        End Set
    End Property

    Public Property GanztaegigChecked() As Boolean
        Get
            Return chkGanztaegig.Checked
        End Get
        Set(ByVal value As Boolean)
            ' Fires OptionChangedHandler, which updates the time controls unless loading.
            chkGanztaegig.Checked = value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property GanztaegigVisible() As Boolean
        Get
            Return chkGanztaegig.Visible
        End Get
        Set(ByVal value As Boolean)
            chkGanztaegig.Visible = value
        End Set
    End Property

    Public Property HausbesuchChecked() As Boolean
        Get
            Return chkHausbesuch.Checked
        End Get
        Set(ByVal value As Boolean)
            ' The handler raises HausbesuchChanged even when the value is set from code.
            chkHausbesuch.Checked = value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property HausbesuchVisible() As Boolean
        Get
            Return chkHausbesuch.Visible
        End Get
        Set(ByVal value As Boolean)
            chkHausbesuch.Visible = value
        End Set
    End Property

    ''' <summary>Beschreibung der Serie in Worten.</summary>
    <Browsable(False)> _
    Public ReadOnly Property Info() As String
        Get
            Dim text As String
            Dim intervall As Integer = CInt(numIntervall.Value)
            If radTaeglich.Checked Then
                ' For example, "Täglich" or "Alle 3 Tage".
                text = If(intervall = 1, "Täglich", "Alle " & intervall & " Tage")
            ElseIf radMonatlich.Checked Then
                text = "Am " & numTag.Value & ". " & If(intervall = 1, "jeden Monats", "jedes " & intervall & ". Monats")
            Else
                Dim days As New List(Of String)
                For i As Integer = 0 To 6
                    ' Maps the box index to DayOfWeek: i = 0 (Monday) gives 1 and i = 6 (Sunday)
                    ' gives 0. The names come from the current culture.
                    If m_WeekDays(i).Checked Then days.Add(CultureInfo.CurrentCulture.DateTimeFormat.GetDayName(CType((i + 1) Mod 7, DayOfWeek)))
                Next
                ' For example, interval 2 with Monday and Wednesday gives "Jede 2. Woche am
                ' Montag, Mittwoch" in a German culture.
                text = If(intervall = 1, "Jeden ", "Jede " & intervall & ". Woche am ") & String.Join(", ", days.ToArray)
            End If
            If chkGanztaegig.Checked Then
                text &= ", ganztägig"
            Else
                ' Shows the appointment itself without Offset and Post, unlike GetTimeValues.
                text &= " von " & Beginn.ToString("HH:mm") & " bis " & Ende.ToString("HH:mm")
            End If
            text &= ", ab " & StartDate.ToShortDateString
            Select Case GetDurationMode()
                Case 2
                    text &= ", " & EndCount & " Termine"
                Case 3
                    text &= " bis " & EndDate.ToShortDateString
            End Select
            Return text
        End Get
    End Property

    ''' <summary>Frühestes Datum für Beginn und Ende der Serie.</summary>
    Public Property MinimumDate() As Date
        Get
            Return m_MinimumDate
        End Get
        Set(ByVal value As Date)
            m_MinimumDate = value
            ' A DateTimePicker's MinDate cannot go below MinimumDateTime, so smaller values such
            ' as Date.MinValue are raised to it, while m_MinimumDate keeps them.
            Dim minimum As Date = If(value < DateTimePicker.MinimumDateTime, DateTimePicker.MinimumDateTime, value)
            dtpStart.MinDate = minimum
            dtpEndDate.MinDate = minimum
        End Set
    End Property

    ''' <summary>Minuten Vorbereitung vor dem Beginn; im Muster steht der Blockbeginn.</summary>
    <DefaultValue(0)> _
    Public Property Offset() As Integer
        Get
            Return m_Offset
        End Get
        Set(ByVal value As Integer)
            m_Offset = value
        End Set
    End Property

    ''' <summary>Minuten Nachbereitung nach dem Ende; sie zählen im Muster zur Länge.</summary>
    <DefaultValue(0)> _
    Public Property Post() As Integer
        Get
            Return m_Post
        End Get
        Set(ByVal value As Integer)
            m_Post = value
        End Set
    End Property

    ''' <summary>Erster Tag der Serie.</summary>
    Public Property StartDate() As Date
        Get
            Return m_StartDate
        End Get
        Set(ByVal value As Date)
            m_StartDate = value.Date
            SetPicker(dtpStart, m_StartDate)
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property StartEnabled() As Boolean
        Get
            Return dtpStart.Enabled
        End Get
        Set(ByVal value As Boolean)
            dtpStart.Enabled = value
        End Set
    End Property

    ''' <summary>Terminstatus (Wert aus StatusValueMember).</summary>
    <Browsable(False)> _
    Public Property Status() As Object
        Get
            ' The list's selection wins once the list is filled and has a selection; otherwise the
            ' stored value is returned.
            If m_StatusFilled AndAlso cboStatus.SelectedIndex >= 0 Then
                Return cboStatus.SelectedValue
            End If
            Return m_Status
        End Get
        Set(ByVal value As Object)
            m_Status = value
            ' Nothing or DBNull leaves the list's selection as it is; only m_Status takes the
            ' value.
            If m_StatusFilled AndAlso value IsNot Nothing AndAlso value IsNot DBNull.Value Then
                cboStatus.SelectedValue = value
            End If
        End Set
    End Property

    ''' <summary>Abfrage, die die Statusliste liefert.</summary>
    <Browsable(False)> _
    Public Property StatusCommand() As DbCommand
        Get
            Return cboStatus.Command
        End Get
        Set(ByVal value As DbCommand)
            cboStatus.Command = value
        End Set
    End Property

    Public Property StatusDisplayMember() As String
        Get
            Return cboStatus.DisplayMember
        End Get
        Set(ByVal value As String)
            cboStatus.DisplayMember = value
        End Set
    End Property

    Public Property StatusMember() As String
        Get
            Return cboStatus.DataMember
        End Get
        Set(ByVal value As String)
            cboStatus.DataMember = value
        End Set
    End Property

    Public Property StatusValueMember() As String
        Get
            Return cboStatus.ValueMember
        End Get
        Set(ByVal value As String)
            cboStatus.ValueMember = value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Sets up a new series from the start date: weekly on its weekday, monthly on its day, and
    ''' ending after EndCount appointments, else on EndDate, else never.
    ''' </summary>
    Public Sub Create()
        ' Suppresses the option handlers so CheckControls runs once, after all options are set.
        m_Loading = True
        Try
            radWoechentlich.Checked = True
            numIntervall.Value = 1
            For i As Integer = 0 To 6
                ' Checks only the start date's weekday; for example, a Wednesday gives index 2,
                ' which is chkMittwoch.
                m_WeekDays(i).Checked = (i = WeekDayIndex(StartDate))
            Next
            numTag.Value = StartDate.Day
            ' A positive count wins if the count mode is enabled, then an end date strictly after
            ' the start. An end date of Date.MinValue or equal to the start means no end.
            If EndCount > 0 AndAlso EndCountEnabled Then
                radEndCount.Checked = True
            ElseIf EndDate > StartDate Then
                radEndDate.Checked = True
            Else
                radKeinEnde.Checked = True
            End If
        Finally
            ' Restored in Finally so a failure does not leave the handlers suppressed.
            m_Loading = False
        End Try
        CheckControls()
    End Sub

    ''' <summary>1 ohne Ende, 2 nach EndCount Terminen, 3 bis EndDate.</summary>
    Public Function GetDurationMode() As Integer
        If radEndCount.Checked Then Return 2
        If radEndDate.Checked Then Return 3
        ' No end is also the answer when no end option is checked.
        Return 1
    End Function

    Public Function GetDurationValues() As String
        ' For example, mode 2 with 10 appointments gives "2,10," followed by the end date, or by
        ' nothing when EndDate is unset.
        Return GetDurationMode().ToString & "," & EndCount.ToString & "," & WriteDate(EndDate)
    End Function

    Public Function GetPatternValues() As String
        Dim art As String
        Dim detail As String
        If radTaeglich.Checked Then
            art = "T"
            detail = "0"
        ElseIf radMonatlich.Checked Then
            art = "M"
            detail = CInt(numTag.Value).ToString
        Else
            art = "W"
            detail = GetWeekDays()
        End If
        ' For example, weekly every week on Monday and Wednesday gives "W,1,1010000," followed by
        ' the start date as yyyyMMdd.
        Return art & "," & CInt(numIntervall.Value).ToString & "," & detail & "," & WriteDate(StartDate)
    End Function

    Public Function GetTimeValues() As String
        Dim blockBeginn As Date
        Dim laenge As Integer
        ' A whole day writes midnight and 1440 minutes, as in "0000,1440,<status>,1".
        If chkGanztaegig.Checked Then
            blockBeginn = Beginn.Date
            laenge = 1440
        Else
            ' The block covers preparation and follow-up. For example, Beginn 09:00, Offset 15,
            ' Dauer 60 and Post 10 give block start 08:45 and length 85, written "0845,85,".
            blockBeginn = Beginn.AddMinutes(-Offset)
            laenge = Dauer + Offset + Post
        End If
        Dim status As String = ""
        ' Nothing and DBNull give an empty status field.
        If Me.Status IsNot Nothing AndAlso Me.Status IsNot DBNull.Value Then status = Me.Status.ToString
        Return blockBeginn.ToString("HHmm") & "," & laenge.ToString & "," & status & "," & If(chkGanztaegig.Checked, "1", "0")
    End Function

    Public Function GetValues() As String
        Return GetTimeValues() & ";" & GetPatternValues() & ";" & GetDurationValues()
    End Function

    ''' <summary>
    ''' Reads a pattern written by GetValues. offset and post are the preparation and follow-up
    ''' minutes, so Beginn and Dauer show the appointment without them. An empty or unreadable
    ''' pattern leaves the control as it is.
    ''' </summary>
    Public Sub SetValues(ByVal values As String, Optional ByVal offset As Integer = 0, Optional ByVal post As Integer = 0)
        ' Offset and post are stored even when the pattern turns out empty or unreadable, so a
        ' later GetValues uses them.
        m_Offset = offset
        m_Post = post
        If values Is Nothing OrElse values.Trim = "" Then Return

        Dim teile() As String = values.Split(";"c)
        ' Fewer than three sections, or too few fields in one, leave the control unchanged.
        If teile.Length < 3 Then Return
        Dim zeit() As String = teile(0).Split(","c)
        Dim muster() As String = teile(1).Split(","c)
        Dim dauer() As String = teile(2).Split(","c)
        If zeit.Length < 4 OrElse muster.Length < 4 OrElse dauer.Length < 3 Then Return

        ' Keeps the handlers from overwriting m_Beginn, m_Dauer and the dates while the controls
        ' are set one by one.
        m_Loading = True
        Try
            ' Read first because Beginn is built on the start date; an unreadable date keeps the
            ' current one.
            StartDate = ReadDate(muster(3), StartDate)

            Dim uhrzeit As Integer = ReadInt(zeit(0))
            Dim laenge As Integer = ReadInt(zeit(1))
            chkGanztaegig.Checked = (zeit(3) = "1")
            If chkGanztaegig.Checked Then
                m_Beginn = StartDate
                m_Dauer = 1440
            Else
                ' Reverses GetTimeValues. "0845" with offset 15 gives 8 hours and 45 + 15 = 60
                ' minutes, so 09:00; length 85 minus offset 15 and post 10 gives Dauer 60.
                m_Beginn = StartDate.AddHours(uhrzeit \ 100).AddMinutes((uhrzeit Mod 100) + offset)
                m_Dauer = Math.Max(0, laenge - offset - post)
            End If
            ' An empty status field becomes DBNull, which the Status setter does not select in the
            ' list.
            Status = If(zeit(2) = "", CObj(DBNull.Value), zeit(2))

            Select Case muster(0)
                Case "T"
                    radTaeglich.Checked = True
                Case "M"
                    radMonatlich.Checked = True
                    numTag.Value = Math.Max(1, Math.Min(31, ReadInt(muster(2))))
                ' Any art other than T or M is read as weekly.
                Case Else
                    radWoechentlich.Checked = True
                    ' A short day string is padded with zeros, so "101" becomes "1010000";
                    ' characters past the seventh are ignored.
                    Dim tage As String = muster(2).PadRight(7, "0"c)
                    For i As Integer = 0 To 6
                        m_WeekDays(i).Checked = (tage(i) = "1"c)
                    Next
            End Select
            ' An unreadable interval gives 0 from ReadInt, which becomes 1.
            numIntervall.Value = Math.Max(1, Math.Min(99, ReadInt(muster(1))))

            EndCount = ReadInt(dauer(1))
            ' An empty or unreadable end date becomes Date.MinValue, which SetPicker shows as the
            ' picker minimum.
            EndDate = ReadDate(dauer(2), Date.MinValue)
            ' Any mode other than 2 or 3 becomes no end.
            Select Case ReadInt(dauer(0))
                Case 2
                    radEndCount.Checked = True
                Case 3
                    radEndDate.Checked = True
                Case Else
                    radKeinEnde.Checked = True
            End Select
            ' m_Beginn and m_Dauer were set directly, so the pickers are refreshed here.
            ShowValues()
        Finally
            m_Loading = False
        End Try
        ' Runs after m_Loading is cleared, once, for the final options.
        CheckControls()
    End Sub
#End Region

#Region "Private Methods"
    Private Sub CheckControls()
        Dim woechentlich As Boolean = radWoechentlich.Checked
        For Each box As CheckBox In m_WeekDays
            box.Visible = woechentlich
        Next
        lblTag.Visible = radMonatlich.Checked
        numTag.Visible = radMonatlich.Checked
        If radTaeglich.Checked Then
            lblIntervall.Text = "Tag(e)"
        ElseIf radMonatlich.Checked Then
            lblIntervall.Text = "Monat(e)"
        Else
            lblIntervall.Text = "Woche(n) am:"
        End If
        ' The count field stays disabled whenever its option is disabled, even if that option is
        ' checked.
        numEndCount.Enabled = radEndCount.Checked AndAlso radEndCount.Enabled
        dtpEndDate.Enabled = radEndDate.Checked
        ' Whole-day appointments have no editable time or duration.
        dtpBeginn.Enabled = Not chkGanztaegig.Checked
        dtpEnde.Enabled = Not chkGanztaegig.Checked
        numDauer.Enabled = Not chkGanztaegig.Checked
    End Sub

    Private Function GetWeekDays() As String
        Dim tage As String = ""
        For Each box As CheckBox In m_WeekDays
            tage &= If(box.Checked, "1", "0")
        Next
        ' For example, Monday and Wednesday checked give "1010000".
        Return tage
    End Function

    Private Shared Function ReadDate(ByVal value As String, ByVal defaultValue As Date) As Date
        Dim result As Date
        ' Only exactly eight digits in yyyyMMdd order parse; anything else, including "", gives
        ' defaultValue.
        If Date.TryParseExact(value, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then
            Return result
        End If
        Return defaultValue
    End Function

    Private Shared Function ReadInt(ByVal value As String) As Integer
        Dim result As Integer
        ' A failed parse leaves result at 0.
        Integer.TryParse(value, result)
        Return result
    End Function

    ''' <summary>
    ''' A DateTimePicker cannot hold dates before 1753 (the designer sets EndDate to Date.MinValue),
    ''' so it shows its minimum while the property keeps the value.
    ''' </summary>
    Private Sub SetPicker(ByVal picker As DateTimePicker, ByVal value As Date)
        ' m_Loading is restored rather than cleared, so a call inside SetValues does not end its
        ' loading block early.
        Dim wasLoading As Boolean = m_Loading
        m_Loading = True
        ' An out-of-range value shows the picker's limit, while the property keeps the real value.
        If value < picker.MinDate Then
            picker.Value = picker.MinDate
        ElseIf value > picker.MaxDate Then
            picker.Value = picker.MaxDate
        Else
            picker.Value = value
        End If
        m_Loading = wasLoading
    End Sub

    Private Sub ShowValues()
        Dim wasLoading As Boolean = m_Loading
        m_Loading = True
        ' The time pickers carry a fixed date, so only the time of day counts; an end past
        ' midnight shows just its time.
        dtpBeginn.Value = New Date(2000, 1, 1).Add(m_Beginn.TimeOfDay)
        dtpEnde.Value = New Date(2000, 1, 1).Add(Ende.TimeOfDay)
        numDauer.Value = m_Dauer
        m_Loading = wasLoading
    End Sub

    ''' <summary>Montag 0 bis Sonntag 6, wie die Wochentage im Muster.</summary>
    Private Shared Function WeekDayIndex(ByVal datum As Date) As Integer
        ' Moves Sunday from 0 to the end: Sunday 0 gives 6 and Monday 1 gives 0.
        Return (CInt(datum.DayOfWeek) + 6) Mod 7
    End Function

    Private Shared Function WriteDate(ByVal datum As Date) As String
        ' Date.MinValue marks an unset date and writes an empty field, which ReadDate reads back
        ' as Date.MinValue.
        If datum = Date.MinValue Then Return ""
        Return datum.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
    End Function
#End Region

#Region "Handler"
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' The status list needs the database, which the designer does not have.
        If Not DesignMode AndAlso cboStatus.Command IsNot Nothing AndAlso Not m_StatusFilled Then
            cboStatus.Fill()
            ' Status uses the list only when filling it reported no errors.
            m_StatusFilled = Not cboStatus.Command.HasErrors
            ' Applies a status that was set before the list was filled.
            If m_StatusFilled AndAlso m_Status IsNot Nothing AndAlso m_Status IsNot DBNull.Value Then
                cboStatus.SelectedValue = m_Status
            End If
        End If
        CheckControls()
    End Sub

    Private Sub BeginnChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles dtpBeginn.ValueChanged
        If m_Loading Then Return
        ' Keeps the date of m_Beginn and takes only the time of day from the picker.
        m_Beginn = m_Beginn.Date.Add(dtpBeginn.Value.TimeOfDay)
        ' Refreshes the end picker, which moves with the start while the duration stays the same.
        ShowValues()
        RaiseEvent StartTimeChanged(m_Beginn)
    End Sub

    Private Sub EndeChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles dtpEnde.ValueChanged
        If m_Loading Then Return
        ' Goes through the Ende setter, so the duration is recalculated from the new end.
        Ende = dtpEnde.Value
    End Sub

    Private Sub DauerChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles numDauer.ValueChanged
        If m_Loading Then Return
        ' Taken as is; ShowValues then moves the end picker to Beginn plus the new duration.
        m_Dauer = CInt(numDauer.Value)
        ShowValues()
    End Sub

    Private Sub StartDateChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles dtpStart.ValueChanged
        If m_Loading Then Return
        ' No refresh is needed, since the pickers refreshed by ShowValues show only times.
        m_StartDate = dtpStart.Value.Date
    End Sub

    Private Sub EndDateChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles dtpEndDate.ValueChanged
        If m_Loading Then Return
        m_EndDate = dtpEndDate.Value.Date
    End Sub

    Private Sub StatusChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboStatus.SelectedIndexChanged
        ' Keeps m_Status in step with the user's choice.
        If m_StatusFilled AndAlso cboStatus.SelectedIndex >= 0 Then m_Status = cboStatus.SelectedValue
    End Sub

    Private Sub OptionChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles radTaeglich.CheckedChanged, radWoechentlich.CheckedChanged, radMonatlich.CheckedChanged, radKeinEnde.CheckedChanged, radEndCount.CheckedChanged, radEndDate.CheckedChanged, chkGanztaegig.CheckedChanged
        If Not m_Loading Then CheckControls()
    End Sub

    Private Sub HausbesuchCheckedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles chkHausbesuch.CheckedChanged
        ' Not guarded by m_Loading, so it also fires when the value is set from code.
        RaiseEvent HausbesuchChanged(chkHausbesuch.Checked)
    End Sub

    Private Sub FarbeClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnFarbe.Click
        Dim dlg As New ColorDialog
        ' The dialog opens with the current colour.
        dlg.SelectedColor = btnFarbe.BackColor
        dlg.StartPosition = FormStartPosition.Manual
        dlg.Location = btnFarbe.PointToScreen(New Point(0, btnFarbe.Height))
        If dlg.ShowDialog = DialogResult.OK Then
            ' Goes through Farbe, so the stored value and the button colour stay in step.
            Farbe = dlg.SelectedColor.ToArgb
        End If
        dlg.Dispose()
    End Sub
#End Region

End Class
