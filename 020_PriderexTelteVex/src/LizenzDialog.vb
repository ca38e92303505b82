' Edits a license record in a dialog. LoadDialog fills the form from the database row for
' LicenseKey, and Update writes the form back with the current user and login time. Typing a code
' refreshes the month, employee and user fields through CheckLizenzcode. Validate compares the
' code with the codes License generates from the form and sets the read-only, express and
' interface flags in Config. The online button fetches a code asynchronously; in debug mode a
' hidden Alt key sequence followed by Escape fills in a generated code.
Imports Priderex.Control
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Priderex.TelteVex.Config

Public Class LizenzDialog

  ''' <summary>
  ''' Progress of the Alt key sequence read by ProcessDialogChar; ProcessDialogKey acts on Escape
  ''' only when this holds the complete sequence.
  ''' </summary>
  Private m_Magic As String

  ''' <summary>
  ''' When set before LoadDialog, the online request starts at once and a successful save closes the
  ''' dialog; btnOnline_Click clears it after one attempt.
  ''' </summary>
  Private m_GetOnline As Boolean
  ''' <summary>
  ''' Shown once after an online attempt that leaves the dialog open, then cleared.
  ''' </summary>
  Private m_WarningMessage As String

  Public Sub New()
    MyBase.New()

    'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
    InitializeComponent()

    'FÅgen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    btnDelete.Visible = False
  End Sub

  Public Property GetOnline As Boolean
    Get
      Return m_GetOnline
    End Get
    Set(ByVal value As Boolean)
      m_GetOnline = value
    End Set
  End Property

  Public Property WarningMessage As String
    Get
      Return m_WarningMessage
    End Get
    Set(ByVal value As String)
      m_WarningMessage = value
    End Set
  End Property

' Check, ob LIzenzcode ein Mond-Lizenzcode ist

  Private Sub CheckLizenzcode()
    ' Makes every field editable first, so a code that no longer matches leaves nothing locked
    ' from an earlier code.
    lblMonatJahr.Text = "Monat, Jahr"
    calMonatJahr.Visible = True
    calMonatJahr.Enabled = True
    numMitarbeiter.Enabled = True
    numBenutzer.Enabled = True
    ' Only codes of exactly eight characters are inspected; other lengths leave the fields
    ' editable.
    If txtLizenzcode.Text.Length = 8 Then
      If License.Info(txtLizenzcode.Text, License.Monat) Then
        ' A month above zero pins the picker to that month of its current year, e.g. 3 gives the
        ' first of March; zero hides the picker and shows the express label.
        If License.Monat > 0 Then
          calMonatJahr.Value = New Date(calMonatJahr.Value.Year, License.Monat, 1)
          calMonatJahr.Enabled = False
        Else
          lblMonatJahr.Text = "Express"
          calMonatJahr.Visible = False
        End If
      End If
      If License.Info(txtLizenzcode.Text, License.Ressourcen, License.Benutzer) Then
        If License.Ressourcen > 0 Then
          numMitarbeiter.Value = License.Ressourcen
        Else
          ' Zero employees is shown as an empty box; MitarbeiterChangedHandler keeps the value at
          ' zero while the text is empty.
          numMitarbeiter.Value = 0
          numMitarbeiter.Text = ""
        End If
        numBenutzer.Value = License.Benutzer
        numMitarbeiter.Enabled = False
        numBenutzer.Enabled = False
      End If
    End If
  End Sub

  Private Sub DoMagic()
    ' Only in debug mode. Writing the generated code into the code box raises TextChanged, so
    ' CheckLizenzcode then locks the fields it describes.
    If Database.Database.DebugFlag Then
      License.Kurz = txtKurz.Text
      License.Produktcode = txtProduktcode2.Text
      License.Jahr = calMonatJahr.Value.Year
      License.Monat = calMonatJahr.Value.Month
      License.Ressourcen = numMitarbeiter.Value
      License.Benutzer = numBenutzer.Value
      txtLizenzcode.Text = License.Generate
    End If
  End Sub

  Public Overrides Sub LoadDialog()
    dtsLizenz.Clear()
    ' Repeats until a row for LicenseKey loads without errors; each missing, empty or failed read
    ' creates a new key for ProductCode and tries again, so a read that never succeeds keeps
    ' looping.
    Do
      If LicenseKey IsNot Nothing Then
        dbcLoad.GetParameter("@id").ValueObject = LicenseKey
        dbcLoad.Fill(dtsLizenz.DataSet)
        If dbcLoad.HasErrors = False AndAlso dtsLizenz.Rows.Count > 0 Then
          Exit Do
        End If
      End If

      License.Produktcode = ProductCode
      LicenseKey = License.Create
    Loop
    txtKurz.Text = dtsLizenz.GetString("LIZ_KURZ")
    txtProduktcode.Text = ProductCode
    txtProduktcode2.Text = ProductCode
    calMonatJahr.Value = New Date(dtsLizenz.GetInteger("LIZ_JAHR"), dtsLizenz.GetInteger("LIZ_MONAT"), 1)
    numMitarbeiter.Value = dtsLizenz.GetInteger("LIZ_RESSOURCEN")
    numBenutzer.Value = dtsLizenz.GetInteger("LIZ_BENUTZER")
    txtLizenzcode.Text = dtsLizenz.GetString("LIZ_LIZENZCODE")

    ' Example: an expiry in May gives the first of May minus one second, the last day of April, as
    ' the shown date; MinValue and MaxValue show no text.
    If DateTime.Compare(License.Ablaufdatum, Date.MinValue) > 0 AndAlso DateTime.Compare(License.Ablaufdatum, Date.MaxValue) < 0 Then
      lblAblauftext.Text = "Das Programm ist bis zum " & New DateTime(License.Ablaufdatum.Year, License.Ablaufdatum.Month, 1).AddSeconds(-1).ToShortDateString() & " freigeschaltet."
    End If

    If Database.Database.DebugFlag Then
      txtProduktcode.Visible = False
      txtProduktcode2.Visible = True
    End If
    ' An empty short name clears the code shown, even when the row held one.
    If txtKurz.Text <= "" Then
      txtLizenzcode.Text = ""
    End If
    ' Runs the online request directly, as if the button had been clicked.
    If GetOnline Then
      btnOnline_Click(Me.btnOnline, New EventArgs())
    End If

  End Sub

  Protected Overrides Function LoadLayout() As String
    Return DbLayout.LoadLayout(Name)
  End Function

  Protected Overrides Sub SaveLayout(ByVal xml As String)
    DbLayout.SaveLayout(Name, xml)
  End Sub

  ''' <summary>
  ''' Writes the form values under LicenseKey with the current user and login time; returns True
  ''' when the command reports no errors.
  ''' </summary>
  Public Overrides Function Update() As Boolean
    dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    dbcUpdate.GetParameter("@id").ValueObject = LicenseKey
    dbcUpdate.GetParameter("@kurz").Value = txtKurz.Text
    dbcUpdate.GetParameter("@lizenzcode").Value = txtLizenzcode.Text
    dbcUpdate.GetParameter("@jahr").ValueObject = calMonatJahr.Value.Year
    dbcUpdate.GetParameter("@monat").ValueObject = calMonatJahr.Value.Month
    dbcUpdate.GetParameter("@ressourcen").ValueObject = numMitarbeiter.Value
    dbcUpdate.GetParameter("@benutzer").ValueObject = numBenutzer.Value
    dbcUpdate.Execute()
    Return dbcUpdate.HasErrors = False
  End Function

  Public Overrides Function Validate(Optional showMessage As Boolean = True) As Boolean
    If MyBase.Validate(showMessage) = False Then
      Return False
    End If

' Flagge für Lesemodus zurücksetzen

    Config.Config.IsReadOnly = False
    Config.Config.Express = False
    Config.Config.Schnittstelle = False
    ' The form values feed each Generate variant; the code is compared with the full code first,
    ' then read-only, express interface and express.
    License.Kurz = txtKurz.Text
    License.Jahr = calMonatJahr.Value.Year
    License.Monat = calMonatJahr.Value.Month
    License.Ressourcen = numMitarbeiter.Value
    License.Benutzer = numBenutzer.Value
    ' A match with the full code needs no flags.
    If txtLizenzcode.Text = License.Generate Then
    ElseIf txtLizenzcode.Text = License.GenerateReadOnly Then

' Lesemodus

      License.Ablaufdatum = Date.MaxValue
      Config.Config.IsReadOnly = True
    ElseIf txtLizenzcode.Text = License.GenerateExpressInterface Then
      Config.Config.Express = True
      Config.Config.Schnittstelle = True
    Else
      ' Year and month are cleared before the express comparison, so the express code does not
      ' depend on the date; they stay cleared when the code is rejected.
      License.Jahr = 0
      License.Monat = 0
      If txtLizenzcode.Text = License.GenerateExpress Then
        License.Ablaufdatum = Date.MaxValue
        Config.Config.Express = True
      Else
        If showMessage Then
          MessageBox.Show("Der eingegebene Lizenzcode ist ungültig.", "Lizenzcode", MessageBoxButtons.OK, MessageBoxIcon.Information)
          txtLizenzcode.Focus()
        End If
        Return False
      End If
    End If
    ' Reached for any of the four matching variants.
    If showMessage Then
      MessageBox.Show("Der Lizenzcode ist OK.", "Lizenzcode", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If

    Return True
  End Function

  Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
    ' Alt plus m starts the sequence, or resets it once begun; each later letter must extend the
    ' exact prefix, a wrong one resets it, and other characters leave it unchanged.
    If ModifierKeys = Keys.Alt Then
      Select Case charCode
        Case "m"c
          If m_Magic = "" Then
            m_Magic = "m"
          Else
            m_Magic = ""
          End If
        Case "a"c
          If m_Magic = "m" Then
            m_Magic &= "a"
          Else
            m_Magic = ""
          End If
        Case "g"c
          If m_Magic = "ma" Then
            m_Magic &= "g"
          Else
            m_Magic = ""
          End If
        Case "i"c
          If m_Magic = "mag" Then
            m_Magic &= "i"
          Else
            m_Magic = ""
          End If
        Case "e"c
          If m_Magic = "magi" Then
            m_Magic &= "e"
          Else
            m_Magic = ""
          End If
      End Select
    End If

    Return MyBase.ProcessDialogChar(charCode)
  End Function

  Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
    ' Escape after the full sequence runs DoMagic and is consumed instead of reaching the base
    ' handling.
    If keyData = Keys.Escape AndAlso m_Magic = "magie" Then
      m_Magic = ""
      DoMagic()
      Return True
    End If
    Return MyBase.ProcessDialogKey(keyData)
  End Function

  Private Sub MitarbeiterChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles numMitarbeiter.TextChanged
    ' An emptied box sets the value to zero.
    If numMitarbeiter.Text <= "" Then
      numMitarbeiter.Value = 0
    End If
  End Sub

  Private Sub LizenzcodeChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles txtLizenzcode.TextChanged
    CheckLizenzcode()
  End Sub

  Private Async Sub btnOnline_Click(sender As Object, e As EventArgs) Handles btnOnline.Click
    Dim licenseCode As String

    Try
      ' On success the form takes the values that License holds after the request.
      licenseCode = Await License.GetOnline(txtKurz.Text, txtProduktcode.Text, calMonatJahr.Value.Month, numMitarbeiter.Value, numBenutzer.Value)

      If licenseCode > "" Then
        txtLizenzcode.Text = licenseCode
        txtKurz.Text = License.Debitor
        calMonatJahr.Value = New Date(License.Jahr, License.Monat, 1)
        numMitarbeiter.Value = License.Ressourcen
        numBenutzer.Value = License.Benutzer
        ' For a request started through GetOnline, a successful save closes the dialog with OK;
        ' otherwise the dialog stays open.
        If GetOnline Then
          If Update() Then
            Dirty = False
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
            Return
          End If
        End If
      End If
    Catch ex As Exception
      ' Failures show a message only for manual clicks; requests started through GetOnline fail
      ' silently.
      If Not GetOnline Then
        MessageBox.Show("Der Lizenzcode konnte nicht ermittelt werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
    End Try

    ' Cleared after one attempt, so later clicks act as manual ones.
    GetOnline = False

    If WarningMessage > "" Then
      MessageBox.Show(WarningMessage, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
      WarningMessage = ""
    End If
  End Sub

End Class
