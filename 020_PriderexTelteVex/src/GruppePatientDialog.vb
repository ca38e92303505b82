' Asks how a patient joins a group's appointments: either all future ones, or within a date range
' and/or up to a count. The constructor seeds both checkboxes from stored settings. Activate hides
' the first heading when the group in IndexValue has no undeleted appointment starting after
' today's midnight. OK closes with DialogResult.OK only once Validate passes, and callers then
' read Anzahl, Beginn and Ende.
Imports Priderex.TelteVex.Database

Public Class GruppePatientDialog
  Inherits Priderex.Control.FormBase

#Region "Fenster-Layout"

  ''' <summary>
  ''' Konstruktor. Initialisiert das Formular.
  ''' </summary>
  Public Sub New()

    MyBase.New()

    InitializeComponent()

    lblHead2.Text = "Bitte wählen Sie aus, ob " & Priderex.TelteVex.Config.Config.Patient.A1 & " " & Priderex.TelteVex.Config.Config.Patient.S1 & " in alle zukünftigen Termine eingetragen"

    chkAlleTermine.Checked = setGruppeAlleTermine.GetBoolean()
    chkAnzahlUnbegrenzt.Checked = setGruppeAnzahlUnbegrenzt.GetBoolean()

    ' Matches the count field to the restored "unlimited" state; the CheckedChanged handler below
    ' keeps it in step afterwards.
    numAnzahl.Enabled = Not chkAnzahlUnbegrenzt.Checked

    StartControl = chkAlleTermine

  End Sub

#End Region

#Region "Externe Methoden"
  Public ReadOnly Property Anzahl() As Integer
    Get
      ' A result of 0 means no count limit. Example: all appointments off, unlimited off, field at
      ' 5 gives 5; if either box is checked, it gives 0.
      If Not chkAlleTermine.Checked AndAlso Not chkAnzahlUnbegrenzt.Checked Then
        Return numAnzahl.Value
      Else
        Return 0
      End If
    End Get
  End Property

  Public ReadOnly Property Beginn() As Date
    Get
      If Not chkAlleTermine.Checked Then
        Return calBeginn.Value
      Else
        ' Nothing for a Date is Date.MinValue, which callers receive when all future appointments
        ' are chosen.
        Return Nothing
      End If
    End Get
  End Property

  Public ReadOnly Property Ende() As Date
    Get
      If Not chkAlleTermine.Checked Then
        Return calEnde.Value
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Property Gruppe() As Object

#End Region

#Region "Überschriebene Events"
  Public Overrides Sub Activate()

    If Priderex.Common.DataConvert.ReadInteger(New Priderex.Common.DbCommand("SELECT COUNT(*) FROM ST_TERMIN WHERE TER_GRU_ID = " & Priderex.Common.DataConvert.Write(IndexValue) & " AND TER_DELETED = 0 AND TER_BEGINN > CONVERT(DATETIME, DATEDIFF(DAY, 0, GETDATE()))").ExecuteScalar()) = 0 Then
      lblHead1.Visible = False
    End If

  End Sub

  Protected Overrides Function LoadLayout() As String
    ' The layout is stored and loaded under the form's Name.
    Return DbLayout.LoadLayout(Name)
  End Function

  Protected Overrides Sub SaveLayout(ByVal xml As String)
    DbLayout.SaveLayout(Name, xml)
  End Sub

  ''' <summary>
  ''' Diese Methode validiert und kontrolliert die Eingaben der Kontrollelemente gegen die Datenbank.
  ''' </summary>
  ''' <returns>Liefert den Wert true, wenn die Validierung erfolgreich war. Andernfalls wird false zurückgegeben.</returns>
  Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean

    If MyBase.Validate(showMessage) Then

      If chkAlleTermine.Checked = False Then
        ' Both dates empty (MinValue) means the count is the only limit, so it must be a positive
        ' number and not "unlimited".
        If calBeginn.Value = Nothing AndAlso calEnde.Value = Nothing Then
          If chkAnzahlUnbegrenzt.Checked = True OrElse numAnzahl.Value <= 0 Then
            MessageBox.Show("Bitte geben Sie ein Datum oder eine Anzahl ein oder klicken Sie " & Chr(34) & "in alle Termine in der Zukunft eintragen" & Chr(34) & " an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
          End If
        End If

        ' The order check runs only when an end date is set. Equal dates pass.
        If calEnde.Value > Nothing AndAlso calBeginn.Value > calEnde.Value Then
          MessageBox.Show("Das Bis-Datum muss größer als das Von-Datum sein.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
          Return False
        End If
      End If

      Return True

    Else
      Return False
    End If

  End Function

  Private Sub OKButtonClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

    If Validate() Then
      DialogResult = Windows.Forms.DialogResult.OK
      Close()
    End If

  End Sub

#End Region

#Region "Private Hilfsfunktionen"

  Private Sub chkAlleTermine_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAlleTermine.CheckedChanged

    ' Turns panTop off while all future appointments is chosen, since the getters then ignore the
    ' date values.
    panTop.Enabled = Not chkAlleTermine.Checked

  End Sub

  Private Sub chkAnzahlUnbegrenzt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAnzahlUnbegrenzt.CheckedChanged

    numAnzahl.Enabled = Not chkAnzahlUnbegrenzt.Checked

  End Sub

#End Region

End Class
