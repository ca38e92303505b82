' Adds public holidays to the database through a dialog with three modes, chosen by setting
' FeiertageDialogMode before LoadDialog runs: computing a year's German holidays for a chosen
' federal state, entering one holiday by date and name, or importing holidays from an XML file.
' LoadDialog shows the panel pair for the mode, and Update branches on the same mode. All three
' paths insert through SaveHoliday, which stamps each row with the logged-in user and login time.
' Update then always runs a vacation check command.
Imports Priderex.Common
Imports Priderex.TelteVex.Database

Public Class FeiertageDialog
    Inherits Priderex.Control.DialogBase

    Private m_Id As Integer
    Private m_Mode As DIALOGMODE
    Private m_Region As BUNDESLAND
    ''' <summary>
    ''' Maps the state names shown in cboBundesland to BUNDESLAND values. The selected combo text is
    ''' the lookup key that CalculateHolidays uses to find the state again.
    ''' </summary>
    Private m_Regionhash As Hashtable

    Public Property FeiertageDialogMode() As DIALOGMODE
        Get
            Return m_Mode
        End Get
        Set(ByVal Value As DIALOGMODE)
            m_Mode = Value
        End Set
    End Property

    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
        End Set
    End Property

    Public Property Land() As BUNDESLAND
        Get
            Return m_Region
        End Get
        Set(ByVal Value As BUNDESLAND)
            m_Region = Value
        End Set
    End Property

    ''' <summary>
    ''' NoShow has no branch of its own, so LoadDialog's Case Else closes the dialog with Abort, and
    ''' Update saves nothing but still runs the vacation check.
    ''' </summary>
    Public Enum DIALOGMODE
        NoShow
        AutomatischeBerechnung
        NeuerFeiertag
        XMLImport
    End Enum

    ''' <summary>
    ''' Numbered 1 to 16 because CalculateHolidays converts the stored Hashtable value back with
    ''' CInt.
    ''' </summary>
    Public Enum BUNDESLAND
        SchleswigHolstein = 1
        Hamburg = 2
        Niedersachsen = 3
        Bremen = 4
        NordrheinWestfalen = 5
        Hessen = 6
        RheinlandPfalz = 7
        BadenWuerttemberg = 8
        Bayern = 9
        Saarland = 10
        Berlin = 11
        Brandenburg = 12
        MecklenburgVorpommern = 13
        Sachsen = 14
        SachsenAnhalt = 15
        Thueringen = 16
    End Enum

    Public Sub New()
        MyBase.New()
        m_Regionhash = New Hashtable()
        ' Ansicht für die Einstellung Feiertag initialisieren 
        '-------------------------------------------------------
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Collects name-to-date pairs for numJahr's year in a Hashtable, then saves each pair. It
    ''' returns False if any insert reports errors but still tries the rest. If no state is
    ''' selected, nothing is saved and True is returned.
    ''' </summary>
    Public Function CalculateHolidays() As Boolean
        Dim dictFeiertage As New Hashtable()
        Dim Jahr As Integer = numJahr.Value
        Dim result As Boolean = True

        If Not IsNothing(cboBundesland.SelectedItem) AndAlso CStr(cboBundesland.SelectedItem) > "" Then
            Try
                Dim land As BUNDESLAND
                land = CInt(m_Regionhash.Item(cboBundesland.SelectedItem))

                ' Every state gets these five fixed-date holidays. The later additions depend on
                ' the state, and every key is distinct, so Hashtable.Add never meets a duplicate
                ' name.
                dictFeiertage.Add("Neujahr", New Date(Jahr, 1, 1))
                dictFeiertage.Add("Maifeiertag", New Date(Jahr, 5, 1))
                dictFeiertage.Add("Tag der deutschen Einheit", New Date(Jahr, 10, 3))
                dictFeiertage.Add("1. Weihnachtstag", New Date(Jahr, 12, 25))
                dictFeiertage.Add("2. Weihnachtstag", New Date(Jahr, 12, 26))

                If land = BUNDESLAND.BadenWuerttemberg OrElse land = BUNDESLAND.Bayern OrElse land = BUNDESLAND.SachsenAnhalt Then
                    dictFeiertage.Add("Heilige Drei Könige", New Date(Jahr, 1, 6))
                End If

                If land = BUNDESLAND.Bayern OrElse land = BUNDESLAND.Saarland Then
                    dictFeiertage.Add("Mariä Himmelfahrt", New Date(Jahr, 8, 15))
                End If

                Select Case land
                    Case BUNDESLAND.Brandenburg, BUNDESLAND.Bremen, BUNDESLAND.Hamburg, BUNDESLAND.Niedersachsen, _
                            BUNDESLAND.MecklenburgVorpommern, BUNDESLAND.Sachsen, BUNDESLAND.SachsenAnhalt, _
                            BUNDESLAND.Thueringen, BUNDESLAND.SchleswigHolstein
                        dictFeiertage.Add("Reformationstag", New Date(Jahr, 10, 31))
                End Select

                Select Case land
                    Case BUNDESLAND.NordrheinWestfalen, BUNDESLAND.RheinlandPfalz, _
                         BUNDESLAND.BadenWuerttemberg, BUNDESLAND.Bayern, BUNDESLAND.Saarland
                        dictFeiertage.Add("Allerheiligen", New Date(Jahr, 11, 1))
                End Select

                ' Computes Easter Sunday. For 2024: jahrViertel 506, jahrRest19 10, epakte
                ' (204-110) Mod 30 = 4, wochentagKorrektur (2024+506+4-13) Mod 7 = 1, sondertag
                ' 28+4-1 = 31, giving March 31.
                Dim jahrViertel As Integer = Jahr \ 4
                Dim jahrRest19 As Integer = Jahr Mod 19
                Dim epakte As Integer = (204 - 11 * jahrRest19) Mod 30
                If epakte > 27 Then epakte -= 1
                Dim wochentagKorrektur As Integer = (Jahr + jahrViertel + epakte - 13) Mod 7
                Dim sondertag As Integer = 28 + epakte - wochentagKorrektur
                Dim ostern As Date
                ' A sondertag above 31 rolls into April. For example, 35 becomes April 4.
                If sondertag > 31 Then ostern = New Date(Jahr, 4, sondertag - 31) Else ostern = New Date(Jahr, 3, sondertag)

                ' The movable feasts are offsets from Easter Sunday. With Easter on March 31, 2024
                ' they fall on March 29, April 1, May 9 and May 20, and Fronleichnam below falls
                ' on May 30.
                dictFeiertage.Add("Karfreitag", ostern.AddDays(-2))
                dictFeiertage.Add("Ostermontag", ostern.AddDays(1))
                dictFeiertage.Add("Christi Himmelfahrt", ostern.AddDays(39))
                dictFeiertage.Add("Pfingstmontag", ostern.AddDays(50))

                Select Case land
                    Case BUNDESLAND.NordrheinWestfalen, BUNDESLAND.Hessen, BUNDESLAND.RheinlandPfalz, _
                         BUNDESLAND.BadenWuerttemberg, BUNDESLAND.Bayern, BUNDESLAND.Saarland
                        dictFeiertage.Add("Fronleichnam", ostern.AddDays(60))
                End Select

                ' Finds the last Sunday on or before December 24 by stepping back at most six
                ' days. A Sunday always lies within that range, so the loop ends before tag
                ' reaches 1.
                If land = BUNDESLAND.Sachsen Then
                    Dim buss As Date
                    Dim tag As Integer = 24
                    Do
                        buss = New Date(Jahr, 12, tag)
                        If buss.DayOfWeek = DayOfWeek.Sunday Then Exit Do
                        tag -= 1
                    Loop While tag >= 1
                    ' Together the two steps go back 32 days to the Wednesday before. In 2024,
                    ' Sunday December 22 minus 32 days gives Wednesday November 20.
                    buss = buss.AddDays(-21)
                    buss = buss.AddDays(-11)
                    dictFeiertage.Add("Buß- und Bettag", buss)
                End If

                If land = BUNDESLAND.Berlin Then
                    dictFeiertage.Add("Weltfrauentag", New Date(Jahr, 3, 8))
                End If

                If land = BUNDESLAND.Thueringen Then
                    dictFeiertage.Add("Weltkindertag", New Date(Jahr, 9, 20))
                End If

                ' Hashtable key order is unspecified, so the holidays are inserted in no set
                ' order.
                Dim enumhol As IEnumerator
                Dim s As String
                enumhol = dictFeiertage.Keys.GetEnumerator
                While enumhol.MoveNext
                    s = CType(enumhol.Current, String)
                    If Not SaveHoliday(CType(dictFeiertage(s), Date), s) Then result = False
                End While

            Catch ex As Exception
                ' Rethrows without handling. Holidays saved before the failure stay in the
                ' database.
                Throw
            End Try
        End If
        Return result
    End Function

    Public Overrides Sub Create()
        LoadDialog()
    End Sub

    ''' <summary>
    ''' Returns True only when the delete command reports no errors after running with the user,
    ''' login time and id parameters.
    ''' </summary>
    Public Function DeleteHoliday(ByVal id As Integer) As Boolean
        dbcDeleteFeiertag.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDeleteFeiertag.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDeleteFeiertag.GetParameter("@id").ValueObject = id
        dbcDeleteFeiertag.Execute()

        If dbcDeleteFeiertag.HasErrors Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub FillBundeslaender()
        ' Ansicht für die Einstellung Feiertag initialisieren 
        '-------------------------------------------------------
        m_Regionhash.Add("Schleswig-Holstein", BUNDESLAND.SchleswigHolstein)
        m_Regionhash.Add("Hamburg", BUNDESLAND.Hamburg)
        m_Regionhash.Add("Niedersachsen", BUNDESLAND.Niedersachsen)
        m_Regionhash.Add("Bremen", BUNDESLAND.Bremen)
        m_Regionhash.Add("Nordrhein-Westfalen", BUNDESLAND.NordrheinWestfalen)
        m_Regionhash.Add("Hessen", BUNDESLAND.Hessen)
        m_Regionhash.Add("Rheinland-Pfalz", BUNDESLAND.RheinlandPfalz)
        m_Regionhash.Add("Baden-Württemberg", BUNDESLAND.BadenWuerttemberg)
        m_Regionhash.Add("Bayern", BUNDESLAND.Bayern)
        m_Regionhash.Add("Saarland", BUNDESLAND.Saarland)
        m_Regionhash.Add("Berlin", BUNDESLAND.Berlin)
        m_Regionhash.Add("Brandenburg", BUNDESLAND.Brandenburg)
        m_Regionhash.Add("Mecklenburg-Vorpommern", BUNDESLAND.MecklenburgVorpommern)
        m_Regionhash.Add("Sachsen", BUNDESLAND.Sachsen)
        m_Regionhash.Add("Sachsen-Anhalt", BUNDESLAND.SachsenAnhalt)
        m_Regionhash.Add("Thüringen", BUNDESLAND.Thueringen)

        Dim key As String
        Dim enumkeys As System.Collections.IEnumerator
        ' Fills the combo box with the table's keys. Setting Sorted afterwards puts them in
        ' alphabetical order, whatever order the Hashtable returned them in.
        enumkeys = m_Regionhash.Keys.GetEnumerator

        While enumkeys.MoveNext
            key = CType(enumkeys.Current, String)
            cboBundesland.Items.Add(key)
        End While

        cboBundesland.Sorted = True
    End Sub

    Public Overrides Function Insert() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Removes all six mode panels first, so only the pair for the current mode remains, whichever
    ''' panels were present before.
    ''' </summary>
    Public Overrides Sub LoadDialog()
        panFeiertageLeft.Controls.Remove(panFeiertageDatenLeft)
        panFeiertageRight.Controls.Remove(Me.panFeiertageDatenRight)
        panFeiertageLeft.Controls.Remove(panFeiertageRegionLeft)
        panFeiertageRight.Controls.Remove(panFeiertageRegionRight)
        panFeiertageLeft.Controls.Remove(panFeiertageXMLLeft)
        panFeiertageRight.Controls.Remove(Me.panFeiertageXMLRight)

        Select Case FeiertageDialogMode
            Case DIALOGMODE.AutomatischeBerechnung
                Me.InsertMode = False
                panFeiertageLeft.Controls.Add(panFeiertageRegionLeft)
                panFeiertageRight.Controls.Add(panFeiertageRegionRight)
                FillBundeslaender()
                numJahr.Value = Today.Year
            Case DIALOGMODE.NeuerFeiertag
                Me.InsertMode = False
                calDatum.Value = Today
                panFeiertageLeft.Controls.Add(panFeiertageDatenLeft)
                panFeiertageRight.Controls.Add(panFeiertageDatenRight)
            Case DIALOGMODE.XMLImport
                Me.InsertMode = False
                panFeiertageLeft.Controls.Add(panFeiertageXMLLeft)
                panFeiertageRight.Controls.Add(Me.panFeiertageXMLRight)
            ' Any other mode, NoShow included, ends the dialog at once with DialogResult.Abort.
            Case Else
                Me.InsertMode = False
                Me.DialogResult = DialogResult.Abort
                Me.Close()
        End Select
    End Sub

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function

    ''' <summary>
    ''' Inserts one holiday row and returns False when the insert command reports errors.
    ''' </summary>
    Private Function SaveHoliday(ByVal day As Date, ByVal text As String) As Boolean
        ' Text that is empty or made only of spaces falls back to the name "Feiertag". This also
        ' covers an XML element that has no Name attribute.
        If LTrim(text) <= "" Then
            text = "Feiertag"
        End If

        dbcInsertFeiertag.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertFeiertag.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertFeiertag.GetParameter("@datum").ValueObject = day
        dbcInsertFeiertag.GetParameter("@text").Value = text

        dbcInsertFeiertag.Execute()

        If dbcInsertFeiertag.HasErrors Then
            Return False
        Else
            Return True
        End If
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub

    Public Overrides Function Update() As Boolean
        Dim result As Boolean = True

        ' Runs the same mode branch as LoadDialog, so each mode reads only the controls its panels
        ' showed.
        Select Case FeiertageDialogMode
            Case DIALOGMODE.AutomatischeBerechnung
                result = CalculateHolidays()
            Case DIALOGMODE.NeuerFeiertag
                result = SaveHoliday(calDatum.Value, txtBezeichnung.Text)
            Case DIALOGMODE.XMLImport
                result = XMLImport(txtImportdatei.Text)
        End Select
        ' Runs after every mode, so vacation entries are checked against the changed holidays.
        dbcCheckUrlaubFeiertag.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
        dbcCheckUrlaubFeiertag.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheckUrlaubFeiertag.Execute()
        Return result
    End Function

    ''' <summary>
    ''' Returns False when the file does not exist. Otherwise it returns True unless an insert
    ''' fails, and it keeps saving the remaining elements after a failure.
    ''' </summary>
    Private Function XMLImport(ByVal filepath As String) As Boolean
        Dim tempxml As Xml.XmlTextReader
        Dim datum As DateTime
        Dim Text As String
        Dim result As Boolean = False

        If IO.File.Exists(filepath) Then
            result = True
            tempxml = New Xml.XmlTextReader(IO.File.OpenRead(filepath))
            Try
            ' Clearing the resolver stops the reader from fetching external DTDs or entities that
            ' the import file refers to.
            tempxml.XmlResolver = Nothing

            While tempxml.Read
                ' Only elements named Feiertag are used, and only their Datum and Name attributes
                ' are read. Any other nodes are skipped.
                If tempxml.NodeType = Xml.XmlNodeType.Element AndAlso tempxml.Name = "Feiertag" Then
                    datum = DataConvert.ReadDateTime(tempxml.GetAttribute("Datum"))
                    Text = tempxml.GetAttribute("Name")

                    If Not SaveHoliday(datum, Text) Then result = False
                End If
            End While
            Finally
                ' Closing the reader in Finally releases the file opened by File.OpenRead, even
                ' when parsing or saving throws.
                tempxml.Close()
            End Try
        End If
        Return result
    End Function

    ''' <summary>
    ''' Only copies the chosen path into txtImportdatei. The import itself runs later, in Update.
    ''' </summary>
    Private Sub btnBrowseFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImportdatei.Click
        Dim fd As New OpenFileDialog

        fd.Multiselect = False
        fd.Filter = "XML-Datei|*.xml"
        If fd.ShowDialog = DialogResult.OK Then
            txtImportdatei.Text = fd.FileName
        End If
    End Sub
End Class
