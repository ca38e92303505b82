' Loads a CalendarPrinterSettings object into the controls when the form opens. The user then
' edits the hour range, columns, rows, display flags, two texts and three fonts, and the values
' are written back to Settings only when OK passes validation. The fonts are held in private
' fields while the dialog is open, so cancelling leaves Settings unchanged. Page setup works on
' PrintSettings directly and restores the earlier printer and page state when the page dialog is
' cancelled. Settings must be assigned before the form is shown, because OnLoad reads it.
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.CalendarCombo
Imports Priderex.Common
Public Class CalendarPrinterDialog

#Region " Felder "
    ''' <summary>
    ''' Working copies of the three fonts. The font buttons replace them, and btnOK_Click copies
    ''' them to Settings.
    ''' </summary>
    Private m_HeaderFont, m_LabelFont, m_ItemFont As Font
#End Region

    Public ReadOnly Property PageSettings() As System.Drawing.Printing.PageSettings
        Get
            ' Returns the default page settings of the same PrinterSettings object that the
            ' PrinterSettings property exposes.
            Return PrintSettings.PrinterSettings.DefaultPageSettings
        End Get
    End Property

    Public ReadOnly Property PrinterSettings() As System.Drawing.Printing.PrinterSettings
        Get
            Return PrintSettings.PrinterSettings
        End Get
    End Property

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

#Region " Eigenschaften "
    ''' <summary>
    ''' Starts with a new instance, so the dialog works even if the caller never assigns Settings.
    ''' </summary>
    Private _Settings As New CalendarPrinterSettings

    Public Property Settings() As CalendarPrinterSettings
        Get
            Return _Settings
        End Get
        Set(ByVal Value As CalendarPrinterSettings)
            _Settings = Value
        End Set
    End Property
#End Region

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' Optionen aus den aktuellen Einstellungen setzen.
        numBeginn.Value = Settings.StartHour
        ' EndHour is the last printed hour, inclusive, but the field shows the hour at which
        ' printing ends. EndHour 17 therefore shows as 18, meaning printing until 18:00.
        ' btnOK_Click subtracts the 1 again.
        numEnde.Value = Settings.EndHour + 1
        numSpalten.Value = Settings.MaxColumns

        numStunden.Value = Settings.Rows
        chkLegende.Checked = Settings.PrintList
        chkName.Checked = Settings.ShowName
        chkDatum.Checked = Settings.ShowDate

        chkNachname.Checked = Settings.ShowLastName
        chkVorname.Checked = Settings.ShowFirstName
        chkUhrzeit.Checked = Settings.ShowTime
        chkLeistung.Checked = Settings.ShowActivity
        chkRessourcen.Checked = Settings.ShowResources
        chkFarbe.Checked = Settings.ShowColors
        chkText.Checked = Settings.ShowText
        txtHausbesuch.Text = Settings.Home
        txtVorbereitung.Text = Settings.Preparation

        ' Schriftarten einlesen.
        m_HeaderFont = Settings.HeaderFont
        txtHeaderFont.Text = CalendarPrinterSettings.WriteFont(m_HeaderFont)
        m_LabelFont = Settings.LabelFont
        txtLabelFont.Text = CalendarPrinterSettings.WriteFont(m_LabelFont)
        m_ItemFont = Settings.ItemFont
        txtItemFont.Text = CalendarPrinterSettings.WriteFont(m_ItemFont)
    End Sub

    ''' <summary>
    ''' Together with the next handler, this keeps the rule that the first name is shown only with
    ''' the last name. Clearing the last name clears the first name. The handler it triggers then
    ''' sees an unchecked box and does nothing, so the two handlers do not loop.
    ''' </summary>
    Private Sub chkNachname_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNachname.CheckedChanged
        If Me.chkNachname.Checked = False Then
            Me.chkVorname.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Ticking the first name also ticks the last name.
    ''' </summary>
    Private Sub chkVorname_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVorname.CheckedChanged
        If Me.chkVorname.Checked = True Then
            Me.chkNachname.Checked = True
        End If
    End Sub
    Private Sub btnHeaderFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderFont.Click
        ' The dialog opens with the current working font. Only OK replaces it, so Cancel keeps the
        ' previous choice.
        Dim fdFontDialog As New FontDialog

        ' Schriftart festlegen
        fdFontDialog.Font = m_HeaderFont

        ' Zeige die FontDialog. Wenn OK geklickt wurde, übernehme die Änderungen.
        If fdFontDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_HeaderFont = fdFontDialog.Font
            txtHeaderFont.Text = CalendarPrinterSettings.WriteFont(m_HeaderFont)
        End If
    End Sub

    Private Sub btnLabelFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabelFont.Click
        Dim fdFontDialog As New FontDialog

        ' Schriftart festlegen
        fdFontDialog.Font = m_LabelFont

        ' Zeige die FontDialog. Wenn OK geklickt wurde, übernehme die Änderungen.
        If fdFontDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_LabelFont = fdFontDialog.Font
            txtLabelFont.Text = CalendarPrinterSettings.WriteFont(m_LabelFont)
        End If
    End Sub

    Private Sub btnItemFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemFont.Click
        Dim fdFontDialog As New FontDialog

        ' Schriftart festlegen
        fdFontDialog.Font = m_ItemFont

        ' Zeige die FontDialog. Wenn OK geklickt wurde, übernehme die Änderungen.
        If fdFontDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_ItemFont = fdFontDialog.Font
            txtItemFont.Text = CalendarPrinterSettings.WriteFont(m_ItemFont)
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim beginn, ende As Integer

        ' Beginn verarbeiten.
        Try
            ' A start hour above 23 shows a message, puts focus back on the field and exits. The
            ' dialog stays open, so the user can correct the value.
            beginn = CInt(Me.numBeginn.Value)
            If beginn > 23 Then
                MessageBox.Show("Bitte geben Sie im Feld ""Drucken von"" eine Stunde bis 23:00 ein.", _
                                "Uhrzeit prüfen", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                numBeginn.Focus()
                Exit Sub
            End If
        Catch
            MessageBox.Show("Bitte geben Sie im Feld ""Drucken von"" eine volle Stunde ein.", _
                            "Uhrzeit prüfen", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            numBeginn.Focus()
            Exit Sub
        End Try

        ' Ende verarbeiten.
        Try
            ende = CInt(numEnde.Value)
            ' The end is exclusive, so 24 is allowed and means printing through the 23:00 hour.
            If ende > 24 Then
                MessageBox.Show("Bitte geben Sie im Feld ""Drucken bis"" eine Stunde bis 24:00 ein.", _
                                "Uhrzeit prüfen", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                numEnde.Focus()
                Exit Sub
            End If
        Catch
            MessageBox.Show("Bitte geben Sie im Feld ""Drucken bis"" eine volle Stunde ein.", _
                            "Uhrzeit prüfen", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            numEnde.Focus()
            Exit Sub
        End Try

        ' Uhrzeiten überprüfen.
        If ende <= beginn Then
            ' Equal hours would print no hour at all. For example, 8 to 8 is rejected here, while
            ' 8 to 9 prints only the 8:00 hour.
            MessageBox.Show("Die Zeit ""Drucken bis"" muss größer als die Zeit ""Drucken von"" sein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            numEnde.Focus()
            Exit Sub
        End If

        ' Einstellungen übertragen.
        Settings.StartHour = beginn
        ' Converts back to the inclusive last hour. An end of 18 stores EndHour 17.
        Settings.EndHour = ende - 1
        Settings.MaxColumns = numSpalten.Value

        Settings.Rows = numStunden.Value
        ' Caps the row count at the number of printed hours. With StartHour 8 and EndHour 17 there
        ' are 10 hours, so a row value of 12 becomes 10.
        If Settings.Rows > Settings.EndHour - Settings.StartHour + 1 Then
            Settings.Rows = Settings.EndHour - Settings.StartHour + 1
        End If

        Settings.PrintList = chkLegende.Checked
        Settings.ShowName = chkName.Checked
        Settings.ShowDate = chkDatum.Checked

        Settings.ShowLastName = chkNachname.Checked
        Settings.ShowFirstName = chkVorname.Checked
        Settings.ShowTime = chkUhrzeit.Checked
        Settings.ShowActivity = chkLeistung.Checked
        Settings.ShowResources = chkRessourcen.Checked
        Settings.ShowColors = chkFarbe.Checked
        Settings.ShowText = chkText.Checked
        Settings.HeaderFont = m_HeaderFont
        Settings.LabelFont = m_LabelFont
        Settings.ItemFont = m_ItemFont

        Settings.Home = txtHausbesuch.Text
        Settings.Preparation = txtVorbereitung.Text


        ' Only this path sets OK. Every validation failure above exits earlier and leaves the
        ' dialog open.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnPageSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSettings.Click
        ' Saves the printer and page state as strings before the setup dialog changes anything, so
        ' it can be parsed back if the user cancels.
        Dim sPrinter As String = PrinterSettings.ToString
        Dim sPage As String = PageSettings.ToString
        Dim page As System.Drawing.Printing.PageSettings = PageSettings

        ' In metric regions, the margins are converted from display units (hundredths of an inch)
        ' to tenths of a millimetre before the dialog is shown. A margin of 100, one inch, becomes
        ' 254.
        If System.Globalization.RegionInfo.CurrentRegion.IsMetric Then
            page.Margins = System.Drawing.Printing.PrinterUnitConvert.Convert(page.Margins, System.Drawing.Printing.PrinterUnit.Display, System.Drawing.Printing.PrinterUnit.TenthsOfAMillimeter)
        End If

        ' Seiteneinstellungen anzeigen.
        Dim psdSetup As New System.Windows.Forms.PageSetupDialog
        psdSetup.PrinterSettings = PrinterSettings
        psdSetup.PageSettings = page
        If psdSetup.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            ' On cancel, the saved strings are parsed back into PrintSettings, which discards any
            ' edits made in the setup dialog.
            PrintSettings.ParsePrinterSettings(sPrinter, False, True)
            PrintSettings.ParsePageSettings(sPage)
        Else
            ' On OK, the edited page settings are written into PrintSettings through their string
            ' form.
            PrintSettings.ParsePageSettings(page.ToString)
        End If
    End Sub
End Class
