' Reads a health-insurance card through the external CardRead.exe, and keeps the main window's
' embedded calendars, task lists, category icons and group grids in step with data and settings.
' ReadCard writes a request INI built from the connection file's card settings, starts
' CardRead.exe on it, waits, then reads the same file back for patient fields and inserts them
' through DbPatient.InsertCard. The calendar helpers each apply one action to Heute,
' Patientenkalender and every form in m_Kalender. ShowBerufsgruppe and ShowGruppe cache one grid
' per key and share m_LastForm with the other Show methods to decide whether a grid must be
' rebuilt.
Imports Microsoft.VisualBasic.CompilerServices
Imports System
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Windows.Forms


Partial Public Class MainForm
    Inherits FormBase

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Runs the whole card round trip on the calling thread, so the UI is blocked until
    ''' CardRead.exe exits; the request file is deleted on the no-reader path and after a successful
    ''' read.
    ''' </summary>
    Private Sub ReadCard()
        Dim _path As String = ""
        ' Home folder from HOMEDRIVE plus HOMEPATH, trailing backslash trimmed so the later "\"
        ' join yields exactly one separator.
        _path = Environment.GetEnvironmentVariable("HOMEDRIVE")
        Dim _homePath As String = Environment.GetEnvironmentVariable("HOMEPATH")
        _path = _path & _homePath
        _path = _path.TrimEnd("\")

        ' Unless AzureFlag is 1, the request file goes to AppData\Priderex\<ProductPath>, or to the
        ' startup folder plus ProductPath when AppData\Priderex does not exist. With AzureFlag 1 it
        ' goes to the home folder.
        If Not Database.Database.AzureFlag = 1 Then
            Dim _fullPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
            _fullPath = _fullPath.TrimEnd("\"c) & "\Priderex"
            ' When AppData\Priderex is missing the startup folder is used as the base instead, so
            ' ProductPath is then created beside the executable.
            If Not Directory.Exists(_fullPath) Then _fullPath = Application.StartupPath
            _fullPath = _fullPath.TrimEnd("\"c) & "\" & Database.Database.ProductPath
            ' Creating the folder here keeps the StreamWriter from failing on a missing directory.
            If Not Directory.Exists(_fullPath) Then Directory.CreateDirectory(_fullPath)
            _path = _fullPath
        End If

        ' A fresh GUID name per call keeps concurrent or leftover reads apart; the same file is
        ' the request for CardRead.exe and its answer.
        Dim _fileName As String = _path & "\" & Guid.NewGuid.ToString & ".ini"
        Dim _synchronize As Boolean = False
        Dim _iniFile As IniReader = Nothing
        Dim _hasLib As Boolean

        ' At most two passes: the first copies settings from the connection file; if no CT-API key
        ' was found, the second runs only after copying the reader settings from the XML interface
        ' INI into the connection file, and _synchronize stops any third pass.
        Do
            _hasLib = False
            ' Overwrites any earlier pass's content and writes with the system ANSI code page,
            ' matching what the Win32 INI functions expect.
            Dim _writer As New StreamWriter(_fileName, False, System.Text.Encoding.Default)
            _writer.WriteLine("[Versichertenkarte]")
            _writer.WriteLine("Lesegerät=CT-API-EGK")
            Dim _filename2 As String = Database.Database.GetConnectionFile
            _iniFile = New IniReader(_filename2)
            ' Only the CT-API, Modus and Schnittstelle keys of section versichertenkarte are
            ' copied, compared case-insensitively; _hasLib turns True when a ct-api key exists,
            ' even with an empty value.
            Do While _iniFile.Read
                If Not _iniFile.Section Is Nothing Then
                    Select Case _iniFile.Section.ToLower
                        Case "versichertenkarte"
                            Select Case _iniFile.Name.ToLower
                                Case "ct-api"
                                    _hasLib = True
                                    _writer.WriteLine("CT-API=" & _iniFile.Value)
                                Case "modus"
                                    _writer.WriteLine("Modus=" & _iniFile.Value)
                                Case "schnittstelle"
                                    _writer.WriteLine("Schnittstelle=" & _iniFile.Value)
                            End Select
                    End Select
                End If
            Loop
            _iniFile.Close()

            _writer.Close()

            ' A found library ends the loop; otherwise each following check leaves it with _hasLib
            ' still False, which leads to the message below.
            If _hasLib Then Exit Do
            If _synchronize Then Exit Do
            If Not XmlInterface.Active("default") Then Exit Do
            If Not File.Exists(XmlInterface.IniFileName) Then Exit Do

            'CT-API-EGK nach 3.1.1/8 hinzugefügt
            Dim _iniValue As New StringBuilder(260)
            ' GetPrivateProfileString copies at most the given size including the terminator, so
            ' Lesegerät is read up to 99 characters while the StringBuilder holds 260.
            GetPrivateProfileString("Versichertenkarte", "Lesegerät", "", _iniValue, 100, XmlInterface.IniFileName)
            If Not _iniValue.ToString = "CT-API-EGK" Then Exit Do
            ' Writing into the connection file is what lets the second pass find the CT-API key.
            WritePrivateProfileString("Versichertenkarte", "Lesegerät", "CT-API-EGK", _filename2)
            ' The shared StringBuilder is overwritten by each read; CT-API gets the full 260 so a
            ' long library path fits.
            GetPrivateProfileString("Versichertenkarte", "CT-API", "", _iniValue, 260, XmlInterface.IniFileName)
            WritePrivateProfileString("Versichertenkarte", "CT-API", _iniValue.ToString, _filename2)

            ' Modus and Schnittstelle are read with size 10, so values of ten or more characters
            ' are cut to nine.
            GetPrivateProfileString("Versichertenkarte", "Modus", "", _iniValue, 10, XmlInterface.IniFileName)
            WritePrivateProfileString("Versichertenkarte", "Modus", _iniValue.ToString, _filename2)
            GetPrivateProfileString("Versichertenkarte", "Schnittstelle", "", _iniValue, 10, XmlInterface.IniFileName)
            WritePrivateProfileString("Versichertenkarte", "Schnittstelle", _iniValue.ToString, _filename2)

            _synchronize = True
        Loop

        ' Without a configured library the user is told to set the CT-API library in the settings,
        ' and the request file is removed before leaving.
        If Not _hasLib Then
            MessageBox.Show("Das Lesegerät für die Versichertenkarte ist noch nicht konfiguriert." + vbNewLine + "Bitte geben Sie in den Einstellungen die CT-API-Bibliothek an.", "Karte lesen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            File.Delete(_fileName)
            Return
        End If

        ' CardRead.exe is expected in the startup folder; the request path is quoted because it
        ' may contain spaces.
        Dim _exe As String = Path.Combine(Application.StartupPath, "CardRead.exe")
        Dim _updateProcess As New Process()
        With _updateProcess.StartInfo
            .FileName = _exe
            .Arguments = """" & _fileName & """"
        End With
        _updateProcess.Start()
        ' The answer is only read after the process ends, so the file is complete when parsed.
        _updateProcess.WaitForExit()

        ' Nothing for a Date is Date.MinValue, which stays when gebdatum is missing or unparsable.
        Dim _geburtsdatum As Date = Nothing
        Dim _geschlecht As String = ""
        Dim _ik As String = ""
        Dim _kasse As String = ""
        Dim _land As String = ""
        Dim _nachname As String = ""
        Dim _name As String = ""
        Dim _namenszusatz As String = ""
        Dim _ort As String = ""
        Dim _plz As String = ""
        Dim _strasse As String = ""
        Dim _titel As String = ""
        Dim _versichertenartenzusatz As String = ""
        Dim _vorname As String = ""

        _iniFile = New IniReader(_fileName)
        Do While _iniFile.Read
            If Not _iniFile.Section Is Nothing Then
                Select Case _iniFile.Section.ToLower
                    Case "versichertenkarte"
                        Select Case _iniFile.Name.ToLower
                            Case "code"
                                Dim _code As String = _iniFile.Value
                            Case "fehler"
                                Dim _fehler As String = _iniFile.Value
                            Case "gebdatum"
                                Try
                                    ' Date.Parse uses the current culture; a failed parse keeps
                                    ' the previous value instead of aborting the read.
                                    _geburtsdatum = Date.Parse(_iniFile.Value)
                                Catch
                                    'Nothing to do
                                End Try
                            Case "geschlecht"
                                _geschlecht = _iniFile.Value
                            Case "ik"
                                _ik = _iniFile.Value
                            Case "kasse"
                                _kasse = _iniFile.Value
                            Case "land"
                                _land = _iniFile.Value
                            Case "nachname"
                                _nachname = _iniFile.Value
                            Case "name"
                                'Nur aus Namen/Namenszusatz/Vorname gebildeter Name
                                'möglicherweise abgeschnittener und daher inkompletter Name
                                'Daher die Einzelteile aus der Karte verwenden
                                _name = _iniFile.Value
                            Case "namenszusatz"
                                _namenszusatz = _iniFile.Value
                            Case "ort"
                                _ort = _iniFile.Value
                            Case "plz"
                                _plz = _iniFile.Value
                            Case "strasse"
                                _strasse = _iniFile.Value
                            Case "titel"
                                _titel = _iniFile.Value
                            Case "versnummer"
                                _versichertenartenzusatz = _iniFile.Value
                            Case "vorname"
                                _vorname = _iniFile.Value
                        End Select
                End Select
            End If
        Loop
        _iniFile.Close()

        ' Any non-empty surname compares greater than "", so a card answer without a surname
        ' inserts nothing and skips the refresh.
        If _nachname > "" Then
            Dim _result As Integer = DbPatient.InsertCard(_nachname, _vorname, _geburtsdatum, _geschlecht, _titel, _namenszusatz, _versichertenartenzusatz, _ik, _kasse, _strasse, _land, _plz, _ort)
            ' A result above zero is handed to ExportHL7 as the record id; zero or less skips the
            ' export.
            If _result > 0 AndAlso XmlPatient.HL7Active Then
                XmlPatient.ExportHL7(_result)
            End If
            ' Open patient lists are refreshed so the new record shows up.
            RefreshPatientTask()
        End If

        File.Delete(_fileName)

    End Sub

    ''' <summary>
    ''' Rebuilds the calendar menu first, then calls Fill on each calendar form that is currently
    ''' open.
    ''' </summary>
    Public Sub RefillKalender()
        FillKalenderMenu()
        If Not Heute Is Nothing Then Heute.Fill()
        If Not Patientenkalender Is Nothing Then Patientenkalender.Fill()
        For Each _form As CalendarForm In m_Kalender.Values
            _form.Fill()
        Next
    End Sub
    ''' <summary>
    ''' Refreshes every open form of type AuftragTask returned by GetForms; the following
    ''' Refresh...Task methods do the same for their own type.
    ''' </summary>
    Public Sub RefreshAuftragTask()
        For Each _form As FormBase In GetForms()
            If TypeOf (_form) Is AuftragTask Then
                _form.Refresh()
            End If
        Next
    End Sub

    Public Sub RefreshGruppeTask()
        For Each _form As FormBase In GetForms()
            If TypeOf (_form) Is GruppeTask Then
                _form.Refresh()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same set of calendars as RefillKalender, but Refresh instead of Fill and without rebuilding
    ''' the menu.
    ''' </summary>
    Public Sub RefreshKalender()
        If Not Heute Is Nothing Then Heute.Refresh()
        If Not Patientenkalender Is Nothing Then Patientenkalender.Refresh()
        For Each _form As CalendarForm In m_Kalender.Values
            _form.Refresh()
        Next
    End Sub
    Public Sub RefreshPatientTask()
        For Each _form As FormBase In GetForms()
            If TypeOf (_form) Is PatientTask Then
                _form.Refresh()
            End If
        Next
    End Sub
    Public Sub RefreshTerminTask()
        For Each _form As FormBase In GetForms()
            If TypeOf (_form) Is TerminTask Then
                _form.Refresh()
            End If
        Next
    End Sub
    ''' <summary>
    ''' The folder tree is refilled before the node is looked up, so a node for newly added data can
    ''' be selected.
    ''' </summary>
    Public Sub RefreshTreeview(ByVal key As String, ByVal tag As Object, Optional ByVal selectNode As Boolean = True)
        Me.FolderForm.Fill()
        If selectNode Then Me.FolderForm.SelectNode(key, tag)
    End Sub

    ''' <summary>
    ''' Calls ReloadPlan on every open calendar: Heute, Patientenkalender and each form in
    ''' m_Kalender.
    ''' </summary>
    Public Sub ReloadKalender()
        If Not Heute Is Nothing Then Heute.ReloadPlan()
        If Not Patientenkalender Is Nothing Then Patientenkalender.ReloadPlan()
        For Each _form As CalendarForm In m_Kalender.Values
            _form.ReloadPlan()
        Next
    End Sub

    Public Sub RemoveChildForm(ByVal form As FormBase)
        ChildForms.Remove(form)
    End Sub

    ''' <summary>
    ''' HomeColor is shared on CalendarBase, so one read updates the colour for all calendars.
    ''' </summary>
    Public Sub SetHomeColor()
        setHausbesuchColor.Read()
        CalendarBase.HomeColor = setHausbesuchColor.GetColor
    End Sub

    Public Sub SetIcons()
        If Not Heute Is Nothing Then Heute.SetIcons()
        If Not Patientenkalender Is Nothing Then Patientenkalender.SetIcons()
        For Each _form As CalendarForm In m_Kalender.Values
            _form.SetIcons()
        Next
    End Sub

    Public Sub SetPatientKatgorieVisible()
        ' The category column is shown only when at least one category has status 'A'; with none
        ' it is hidden.
        Dim _visible As Boolean = CInt(DbCommand.ExecuteScalar("select count(KAT_ID) from ST_KATEGORIE where KAT_STATUS = 'A'", True)) > 0
        Me.PatientTask.grdPatient.RootTable.Columns("PAT_KAT_NAME").Visible = _visible
    End Sub

    ''' <summary>
    ''' Clearing the cache and calling GetCategoryIcons forces the icons to be rebuilt from the
    ''' database at once.
    ''' </summary>
    Public Sub RefreshCategoryIcons()
        m_CategoryIcons = Nothing
        [GetCategoryIcons]()
    End Sub

    ''' <summary>
    ''' Lazily builds and caches one 14x14 icon per category row; later calls return the cached
    ''' collection until RefreshCategoryIcons clears it.
    ''' </summary>
    Public Function [GetCategoryIcons]() As CalendarIconCollection
        If m_CategoryIcons Is Nothing Then
            m_CategoryIcons = New CalendarIconCollection
            Dim _ds As New DataSet
            DbCommand.Fill(_ds, "select KAT_ID, KAT_ICON from ST_KATEGORIE", True)
            For Each _row As DataRow In _ds.Tables(0).Rows
                ' A row whose icon can't be converted or drawn is skipped silently, so the
                ' collection may hold fewer icons than there are rows; indexed pixel formats make
                ' Graphics.FromImage throw and end up here too.
                Try
                    Dim _icon As New CalendarIcon
                    _icon.Value = DataConvert.ReadInteger(_row.Item("KAT_ID"))
                    Using _image As Image = DataConvert.StringToImage(DataConvert.ReadString(_row.Item("KAT_ICON")))
                    ' The small bitmap keeps the source pixel format; DrawImage copies the pixels,
                    ' so disposing the source afterwards is fine.
                    Dim _smallImage As New Bitmap(14, 14, _image.PixelFormat)
                    Using _graphics As Graphics = Graphics.FromImage(_smallImage)
                    _graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                    _graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    _graphics.InterpolationMode = Drawing2D.InterpolationMode.Bicubic
                    _graphics.Clear(Color.Transparent)
                    Dim _stretchDest As New Rectangle(0, 0, 14, 14)
                    ' Drawing into the full 14x14 rectangle stretches the image without keeping
                    ' its aspect ratio.
                    _graphics.DrawImage(_image, _stretchDest)
                    End Using
                    _icon.Icon = _smallImage
                    End Using
                    m_CategoryIcons.Add(_icon)
                Catch
                    'Error reading Icon
                End Try
            Next
        End If
        Return m_CategoryIcons
    End Function

    Private Sub SearchTermin()
        ' Needs right "T"; the "Migros" search mode opens the plain appointment search, any other
        ' value the patient-based one.
        If CheckRights("T", True) Then
            If setTerminsucheModus.GetString() = "Migros" Then
                Dim _dialog As New TerminSearchDialog
                _dialog.Datum = Now.Date
                ' Starts at the next full hour: at 14:37 Beginn is today 15:00; at 23:10
                ' AddHours(24) gives midnight of the next day.
                _dialog.Beginn = Now.Date.AddHours(Now.Hour + 1)
                _dialog.Patient = System.DBNull.Value
                _dialog.ShowDialog()
            Else
                Dim _dialog As New PatientTerminSearchDialog
                _dialog.Patient = System.DBNull.Value
                _dialog.Auftrag = System.DBNull.Value
                _dialog.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the column count to every open calendar so they stay aligned.
    ''' </summary>
    Public Sub SetTimeColumns(ByVal timeColumns As Integer)
        If Not Heute Is Nothing Then Heute.TimeColumns = timeColumns
        If Not Patientenkalender Is Nothing Then Patientenkalender.TimeColumns = timeColumns
        For Each _form As CalendarForm In m_Kalender.Values
            _form.TimeColumns = timeColumns
        Next
    End Sub

    ''' <summary>
    ''' Calls SetToolTip on every open calendar: Heute, Patientenkalender and each form in
    ''' m_Kalender.
    ''' </summary>
    Public Sub SetToolTip()
        If Not Heute Is Nothing Then Heute.SetToolTip()
        If Not Patientenkalender Is Nothing Then Patientenkalender.SetToolTip()
        For Each _form As CalendarForm In m_Kalender.Values
            _form.SetToolTip()
        Next
    End Sub

    ''' <summary>
    ''' Replaces the period in front of the last " - " in the navigation label and keeps the tail:
    ''' "A - B - C" becomes "&lt;period&gt; - C"; without a separator the whole old text becomes the
    ''' tail.
    ''' </summary>
    Private Sub SetZeitraum(ByVal form As CalendarForm)
        Dim _tag As String = lblNavigation.Text
        Dim _index As Integer = _tag.LastIndexOf(" - ")
        If _index > 0 Then _tag = _tag.Substring(_index + 3)
        Dim _zeitraum As String = form.GetZeitraumText()
        ' Forms without their own period text fall back to their date.
        If _zeitraum = "" Then
            _zeitraum = form.Datum.ToShortDateString()
        End If
        lblNavigation.Text = _zeitraum & " - " & _tag
    End Sub

    ''' <summary>
    ''' Embeds one QualifikationGrid per Berufsgruppe in the work area; choosing the same group
    ''' again only reshows the cached grid without rebuilding the toolbar wiring.
    ''' </summary>
    Public Sub ShowBerufsgruppe(ByVal value As Object)
        Dim _form As QualifikationGrid
        If m_LastForm = "Berufsgruppen" AndAlso Not m_LastBerufsgruppe Is Nothing AndAlso m_LastBerufsgruppe.ToString = value.ToString Then
            If m_Berufsgruppen.ContainsKey(m_LastBerufsgruppe) Then
                _form = m_Berufsgruppen.Item(m_LastBerufsgruppe)
                _form.Show(True)
                lblNavigation.Text = _form.Text
            End If
        Else
            ' ClearForm runs before the grid is attached, so the previous work-area content is
            ' handled first.
            ClearForm("Berufsgruppen", value)
            If m_Berufsgruppen.ContainsKey(value) Then
                _form = m_Berufsgruppen.Item(value)
            Else
                _form = New QualifikationGrid
                _form.Berufsgruppe = value
                m_Berufsgruppen.Add(value, _form)
            End If
            lblNavigation.Text = _form.Text
            ' A non-top-level, borderless, fill-docked form acts as a child control of
            ' panArbeitsbereich.
            _form.TopLevel = False
            _form.Parent = panArbeitsbereich
            _form.FormBorderStyle = FormBorderStyle.None
            _form.Dock = DockStyle.Fill
            panArbeitsbereich.Controls.Add(_form)
            _form.Show(True)
            Me.ToolBarForm.HelpIndex = _form.HelpIndex
            Me.ToolBarForm.InsertEnabled = True
            Me.ToolBarForm.ChangeEnabled = True
            Me.ToolBarForm.DeleteEnabled = True
            Me.ToolBarForm.PrintEnabled = True
            ' The toolbar actions go to the grid, with SearchTermin passed as the extra handler.
            Me.ToolBarForm.SetHandlers(_form, New ToolBarForm.HandlerFunc(AddressOf SearchTermin))
            Me.ToolBarForm.LocatorVisible = True
            _form.LocatorControl = Me.ToolBarForm.LocatorControl
            AddHandler Me.ToolBarForm.LocatorChanged, AddressOf _form.Locate
            _form.AutoRefresh = True
            Me.FolderForm.FocusControl = _form.GridControl
            ' These two fields drive the reshow shortcut at the top of the method.
            m_LastForm = "Berufsgruppen"
            m_LastBerufsgruppe = value
        End If
    End Sub

    ''' <summary>
    ''' Works like ShowBerufsgruppe, but caches a PatientGrid per group in m_Gruppen and tracks it
    ''' with m_LastGruppe.
    ''' </summary>
    Public Sub ShowGruppe(ByVal value As Object)
        Dim _form As PatientGrid
        If m_LastForm = "Gruppen" AndAlso Not m_LastGruppe Is Nothing AndAlso m_LastGruppe.ToString = value.ToString Then
            If m_Gruppen.ContainsKey(m_LastGruppe) Then
                _form = m_Gruppen.Item(m_LastGruppe)
                _form.Show(True)
                lblNavigation.Text = _form.Text
            End If
        Else
            ClearForm("Gruppen", value)
            If m_Gruppen.ContainsKey(value) Then
                _form = m_Gruppen.Item(value)
            Else
                _form = New PatientGrid
                _form.Gruppe = value
                m_Gruppen.Add(value, _form)
            End If
            lblNavigation.Text = _form.Text
            _form.TopLevel = False
            _form.Parent = panArbeitsbereich
            _form.FormBorderStyle = FormBorderStyle.None
            _form.Dock = DockStyle.Fill
            panArbeitsbereich.Controls.Add(_form)
            _form.Show(True)
            Me.ToolBarForm.HelpIndex = _form.HelpIndex
            Me.ToolBarForm.InsertEnabled = True
            Me.ToolBarForm.ChangeEnabled = True
            Me.ToolBarForm.DeleteEnabled = True
            Me.ToolBarForm.PrintEnabled = True
            Me.ToolBarForm.SetHandlers(_form, New ToolBarForm.HandlerFunc(AddressOf SearchTermin))
            Me.ToolBarForm.LocatorVisible = True
            _form.LocatorControl = Me.ToolBarForm.LocatorControl
            AddHandler Me.ToolBarForm.LocatorChanged, AddressOf _form.Locate
            _form.AutoRefresh = True
            Me.FolderForm.FocusControl = _form.GridControl
            m_LastForm = "Gruppen"
            m_LastGruppe = value
        End If
    End Sub

    ''' <summary>
    ''' Without right "A" nothing opens and Cancel is returned; holidays are reloaded after the
    ''' dialog whatever its result, and timeTab starts the dialog on the dteBeginn control.
    ''' </summary>
    Public Function ShowEinstellungen(ByVal timeTab As Boolean) As System.Windows.Forms.DialogResult
        If Not CheckRights("A", True) Then Return DialogResult.Cancel
        Dim _dialog As New EinstellungenDialog
        _dialog.IndexValue = FormBase.LicenseKey
        If timeTab Then _dialog.StartControl = _dialog.dteBeginn
        Dim _result As DialogResult = _dialog.ShowDialog()
        MainWindow.GetHolidays()
        Return _result
    End Function
End Class
