' Shows a patient's upcoming appointments in a dialog and prints them as an appointment slip by
' redrawing the form's own controls onto the page. Setting Termin loads one appointment and hands
' its patient id to Patient. Patient then refills dtsTermin with that patient's appointments,
' passing tomorrow's date as @beginn, drops overlapping rows and sets the header and overflow
' labels. OnLoad turns at most 12 of those rows into stacked day, date and time labels, and closes
' the dialog at once if there are none. The print button reads printer settings from the
' connection file, and PrintPage draws every control through the recursive PrintControl, using
' m_Ratio and m_Margin, which it sets for each page.
Imports System.ComponentModel
Imports System.Text
Imports Priderex.TelteVex.Database
Imports Priderex.Control
Imports Priderex.Common

Public Class TerminPrint2Dialog
  Inherits FormBase

    ''' <summary>
    ''' Reads one key of an INI-style file into lpReturnedString and returns the number of
    ''' characters copied. Auto lets the platform choose the character set.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" _
    (ByVal lpAppName As String,
    ByVal lpKeyName As String,
    ByVal lpDefault As String,
    ByVal lpReturnedString As StringBuilder,
    ByVal nSize As Int32,
    ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' Writes one key of an INI-style file, bound explicitly to the ANSI entry point.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" _
    (ByVal lpApplicationName As String,
    ByVal lpKeyName As String,
    ByVal lpString As String,
    ByVal lpFileName As String) _
    As Integer

  #Region " Private Members "

  Private m_Beginn As DateTime
  ''' <summary>
  ''' Set per page in PrintPage; its Left and Top are subtracted from every scaled position in
  ''' PrintControl.
  ''' </summary>
  Private m_Margin As PrinterBounds
  Private m_Patient As Object
  ''' <summary>
  ''' Printed units per form pixel, set per page in PrintPage before any control is drawn.
  ''' </summary>
  Private m_Ratio As Double
  Private m_Termin As Object

  #End Region ' Private Members 

  #Region " Constructor "

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
  End Sub

  #End Region ' Constructor 

  #Region " Public Properties "

  Public Property Patient() As Object
    Get
      Return m_Patient
    End Get
    Set(ByVal value As Object)
      m_Patient = value

      ' The name is cleared first, so a null, DBNull or unknown id leaves the label empty.
      lblPatient.Text = ""

      If Not m_Patient Is Nothing AndAlso m_Patient IsNot DBNull.Value Then
        dtsPatient.Clear()
        dbcPatient.GetParameter("@id").ValueObject = m_Patient
        dbcPatient.Fill(dtsPatient.DataSet)

        If Not dbcPatient.HasErrors AndAlso dtsPatient.Rows.Count > 0 Then
          lblPatient.Text = dtsPatient.GetString("PAT_NAME")

          dtsTermin.Clear()
          dbcPatientTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
          dbcPatientTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
          dbcPatientTermin.GetParameter("@pat_id").ValueObject = m_Patient
          ' The query receives tomorrow's date as its start parameter, together with the session's
          ' user name and login time.
          dbcPatientTermin.GetParameter("@beginn").ValueObject = Today.Date.AddDays(1)
          dbcPatientTermin.Fill(dtsTermin.DataSet)

          If Not dbcPatientTermin.HasErrors Then
            If dtsTermin.Rows.Count = 0 Then
              MessageBox.Show("Für diesen Patienten konnten keine zukünftigen Termine mit dem Status ""Terminiert"" gefunden werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
              Return
            End If

            ' Matching rows are only collected here and removed after the loop, because removing
            ' rows from the collection being enumerated would end the For Each with an error.
            Dim toDelete As New ArrayList()
            Dim lastEnd As DateTime = DateTime.MinValue

            For Each rowTermin As DataRow In dtsTermin.Rows
              ' A row is dropped when it starts at or before the end of the row before it, and
              ' lastEnd advances even for dropped rows. Example: 9:00-10:00, 10:00-10:30,
              ' 11:00-12:00 keeps the first and third rows. This relies on the rows arriving in
              ' start order.
              If DataConvert.ReadDateTime(rowTermin("TER_BEGINN")) <= lastEnd Then
                toDelete.Add(rowTermin)
              End If
              lastEnd = DataConvert.ReadDateTime(rowTermin("TER_ENDE"))
            Next

            For Each rowTermin As DataRow In toDelete
              dtsTermin.Rows.Remove(rowTermin)
            Next

            toDelete = Nothing

            If dtsTermin.Rows.Count > 1 Then
              lblHeader.Text = "I H R E   N Ä C H S T E N   T E R M I N E"
            End If

            ' The limit of 12 matches the row cap in OnLoad. Example: 15 rows shows "3 weitere
            ' Termine". The appended ";Visible" tag makes PrintControl show this label while
            ' printing.
            If dtsTermin.Rows.Count > 12 Then
              lblOverflow.Visible = True
              lblOverflow.Tag = lblOverflow.Tag.ToString & ";Visible"
              lblOverflow.Text = "Es sind " & (dtsTermin.Rows.Count - 12).ToString & " weitere Termine geplant."
            End If
          End If
        End If
      End If
    End Set
  End Property

  Public Property Termin() As Object
    Get
      Return m_Termin
    End Get
    Set(ByVal value As Object)
      m_Termin = value

      If Not m_Termin Is Nothing AndAlso m_Termin IsNot DBNull.Value Then
        dtsTermin.Clear()
        dbcTermin.GetParameter("@id").ValueObject = m_Termin
        dbcTermin.Fill(dtsTermin.DataSet)

        If Not dbcTermin.HasErrors AndAlso dtsTermin.Rows.Count > 0 Then
          m_Beginn = dtsTermin.GetDateTime("TER_BEGINN")
          ' Assigning Patient runs its setter, which clears dtsTermin and replaces this single row
          ' with the patient's appointment list.
          Patient = dtsTermin.GetInteger("TER_PAT_ID")
        End If
      End If
    End Set
  End Property

  #End Region ' Public Properties 

  #Region " Protected Methods "

  Protected Overrides Function LoadLayout() As String
    Return DbLayout.LoadLayout(MyBase.Name)
  End Function

  Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
    MyBase.OnLoad(e)

    Dim mList As New ArrayList()

    ' The rows are copied to a list first. With no rows, for example when Patient found none, the
    ' dialog closes before it is shown.
    If dtsTermin.Rows.Count > 0 Then
      For Each row As DataRow In dtsTermin.Rows
        mList.Add(row)
      Next
    Else
      Close()
      Return
    End If

    Dim lNum As Integer = 0

    For Each row As DataRow In mList
      If lNum >= 12 Then
        Exit For
      End If

      Dim date0 As DateTime = DataConvert.ReadDateTime(row("TER_BEGINN"))
      Dim date1 As Label
      Dim date2 As Label
      Dim date3 As Label

      ' The first row reuses the designer labels, and every later row clones their look into the
      ' same panels. Example: Top 10 and Height 20 put the third row (lNum 2) at 10 + 2 * 22 = 54.
      If lNum = 0 Then
        date1 = txtTag
        date2 = txtDatum
        date3 = txtUhrzeit
      Else
        date1 = New Label
        panTag.Controls.Add(date1)
        date1.Font = txtTag.Font
        date1.ForeColor = txtTag.ForeColor
        date1.Location = txtTag.Location
        date1.Top = txtTag.Top + lNum * (txtTag.Height + 2)
        date1.Size = txtTag.Size
        date1.TextAlign = txtTag.TextAlign

        date2 = New Label
        panDatum.Controls.Add(date2)
        date2.Font = txtDatum.Font
        date2.ForeColor = txtDatum.ForeColor
        date2.Location = txtDatum.Location
        date2.Top = txtDatum.Top + lNum * (txtDatum.Height + 2)
        date2.Size = txtDatum.Size
        date2.TextAlign = txtDatum.TextAlign

        date3 = New Label
        panUhrzeit.Controls.Add(date3)
        date3.Font = txtUhrzeit.Font
        date3.ForeColor = txtUhrzeit.ForeColor
        date3.Location = txtUhrzeit.Location
        date3.Top = txtUhrzeit.Top + lNum * (txtUhrzeit.Height + 2)
        date3.Size = txtUhrzeit.Size
        date3.TextAlign = txtUhrzeit.TextAlign
      End If

      ' "ddd" gives the abbreviated weekday in the current culture.
      date1.Text = date0.Date.ToString("ddd")
      date2.Text = date0.Date.ToString("dd.MM.yyyy")
      date3.Text = date0.ToShortTimeString & " Uhr"

      lNum += 1
    Next row
  End Sub

  Private Sub PrintClickHandler(sender As Object, e As EventArgs) Handles btnOK.Click
    Dim reg = New Printing.PrintDocument()

    ' With no printer installed, no settings are read and nothing is printed.
    If Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
      MessageBox.Show("Es ist kein Drucker installiert, der Druck wird daher abgebrochen.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return
    End If

    Dim dataFile = Database.Database.GetConnectionFile()
    Dim siSetting As New StringBuilder(1000)

    ' The saved printer settings are limited to the 1000-character buffer; a missing key yields an
    ' empty string.
    GetPrivateProfileString("Printer", "Terminzettel", "", siSetting, 1000, dataFile)

    PrintSettings.ParsePrinterSettings(siSetting.ToString(), False, True)

    If PrintSettings.NoPrinter Then
      Return
    End If

    ' Saving stores both the printer and the page settings under the "Printer" section and marks
    ' them valid for this print.
    If PrintSettings.ShouldSave Then
      WritePrivateProfileString("Printer",
                                "Terminzettel",
                                PrintSettings.PrinterSettings.ToString(),
                                dataFile)

      WritePrivateProfileString("Printer",
                                "Terminzettel_Page",
                                PrintSettings.PrinterSettings.DefaultPageSettings.ToString(),
                                dataFile)

      PrintSettings.IsValid = True
    End If

    If PrintSettings.IsValid Then
      reg.PrinterSettings = PrintSettings.PrinterSettings

      ' The same buffer is reused; the call overwrites its contents with the page settings.
      GetPrivateProfileString("Printer", "Terminzettel_Page", "", siSetting, 1000, dataFile)

      Dim siPage As String = siSetting.ToString()

      If siPage > "" Then
        PrintSettings.ParsePageSettings(siPage)
      End If

      reg.DefaultPageSettings = PrintSettings.PrinterSettings.DefaultPageSettings
    End If

    reg.DocumentName = "Terminzettel"

    ' The handler is attached once before the loop, so the retry uses it as well.
    AddHandler reg.PrintPage, AddressOf PrintPage

    ' At most two attempts. After the first failure the user may pick a printer; only its name is
    ' carried into fresh settings. Cancel returns with the dialog still open. A second failure
    ' shows a message and also leaves the dialog open.
    For i As Integer = 1 To 2
      Try
        reg.Print()
        Close()
        Exit For
      Catch
        If i = 1 Then
          Dim od = New PrintDialog()

          od.Document = reg

          If od.ShowDialog(Me) = DialogResult.OK Then
            Dim pr = New Printing.PrinterSettings()

            pr.PrinterName = od.PrinterSettings.PrinterName

            reg.PrinterSettings = pr
            reg.DefaultPageSettings = pr.DefaultPageSettings
          Else
            Return 'the user probably pressed cancel
          End If
        Else
          MessageBox.Show("Der Druck konnte auf dem angegebenen Drucker " + reg.PrinterSettings.PrinterName + " nicht ausgeführt werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
      End Try
    Next
  End Sub

  Private Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
    m_Margin = New PrinterBounds(e)
    ' The divisor adds the same 326 pixels by which "Left"-tagged controls are shifted, so the
    ' shifted layout fits the page width. Example: page width 850 and form width 524 give a ratio
    ' of 1.0.
    m_Ratio = CDbl(e.PageBounds.Width) / CDbl(Width + 326)
    For Each ctl As System.Windows.Forms.Control In Controls
      PrintControl(ctl, 0, 0, e)
    Next ctl
  End Sub

  ''' <summary>
  ''' dx and dy accumulate the parents' offsets, so each control is placed in form coordinates. Tag
  ''' markers are applied only for the draw: "Left" shifts the control 326 pixels right, "Visible"
  ''' shows it, and both are undone afterwards. "NoPrint" skips the control's own drawing, but its
  ''' children are still visited.
  ''' </summary>
  Private Sub PrintControl(ByVal ctl As System.Windows.Forms.Control, ByVal dx As Integer, ByVal dy As Integer, ByVal e As Printing.PrintPageEventArgs)
    Dim textBrush = SystemBrushes.WindowText
    Dim drawPen = SystemPens.GrayText

    If CStr(ctl.Tag) > "" AndAlso CStr(ctl.Tag).IndexOf("Left") >= 0 Then
      ctl.Left += 326
    End If

    If CStr(ctl.Tag) > "" AndAlso CStr(ctl.Tag).IndexOf("Visible") >= 0 Then
      ctl.Visible = True
    End If

    ' The cancellation text and the advertising RTF are read again from their settings on every
    ' page, before the visibility check. A "|" becomes a line break.
    If ctl Is txtAbsage Then
      setAbsage.Read()
      CType(ctl, TextBox).Text = setAbsage.GetString()

      If txtAbsage.Text > "" Then
        txtAbsage.Text = txtAbsage.Text.Replace("|", vbCrLf)
      End If
    End If

    If ctl Is txtWerbung Then
      setWerbung.Read()
      CType(ctl, RichTextBoxEx).Rtf = setWerbung.GetString()
    End If

    ' The offset is taken while any "Left" shift is still applied, so children inherit the shifted
    ' position.
    dx += ctl.Left
    dy += ctl.Top

    If ctl.Visible Then
      If CStr(ctl.Tag) <= "" OrElse CStr(ctl.Tag).IndexOf("NoPrint") < 0 Then
        If TypeOf (ctl) Is Panel Then
          Dim rect As New Rectangle(
                CInt(m_Ratio * dx) - m_Margin.Left,
                CInt(m_Ratio * dy) - m_Margin.Top,
                CInt(m_Ratio * ctl.Width),
                CInt(m_Ratio * ctl.Height))
          ' Panels print only as gray outlines; their content comes from the recursion into their
          ' children.
          e.Graphics.DrawRectangle(drawPen, rect)
        ElseIf TypeOf (ctl) Is Label OrElse TypeOf (ctl) Is TextBox Then
          ' The font is rebuilt from the family name at a scaled size and disposed below, once for
          ' each control drawn.
          Dim printFont As New Font(ctl.Font.FontFamily.ToString, CSng(ctl.Font.Size * m_Ratio), ctl.Font.Style)
          Dim rectF As New RectangleF(
                CSng(m_Ratio * dx) - m_Margin.Left,
                CSng(m_Ratio * dy) - m_Margin.Top,
                CSng(m_Ratio * ctl.Width),
                CSng(m_Ratio * ctl.Height))
          Dim stringF As New StringFormat

          stringF.Alignment = StringAlignment.Center

          If TypeOf (ctl) Is Label Then
            ' Text is centered only for TopCenter labels and centered text boxes; all other
            ' alignments draw from the top left of the rectangle.
            If CType(ctl, Label).TextAlign = ContentAlignment.TopCenter Then
              e.Graphics.DrawString(ctl.Text, printFont, textBrush, rectF, stringF)
            Else
              e.Graphics.DrawString(ctl.Text, printFont, textBrush, rectF)
            End If
          ElseIf TypeOf (ctl) Is TextBox Then
            If CType(ctl, TextBox).TextAlign = HorizontalAlignment.Center Then
              e.Graphics.DrawString(ctl.Text, printFont, textBrush, rectF, stringF)
            Else
              e.Graphics.DrawString(ctl.Text, printFont, textBrush, rectF)
            End If
          End If
          printFont.Dispose()
          stringF.Dispose()
        ElseIf TypeOf (ctl) Is RichTextBoxEx Then
          CType(ctl, RichTextBoxEx).DrawText(e,
                CInt(m_Ratio * dx) - m_Margin.Left,
                CInt(m_Ratio * dy) - m_Margin.Top,
                CInt(m_Ratio * ctl.Width),
                CInt(m_Ratio * ctl.Height))
        End If
      End If
    End If

    If CStr(ctl.Tag) > "" AndAlso CStr(ctl.Tag).IndexOf("Visible") >= 0 Then
      ctl.Visible = False
    End If

    If CStr(ctl.Tag) > "" AndAlso CStr(ctl.Tag).IndexOf("Left") >= 0 Then
      ctl.Left -= 326
    End If

    For Each ctrl As System.Windows.Forms.Control In ctl.Controls
      PrintControl(ctrl, dx, dy, e)
    Next ctrl
  End Sub

  ''' <summary>
  ''' The layout is stored under the form's Name, the same key LoadLayout reads.
  ''' </summary>
  Protected Overrides Sub SaveLayout(ByVal xml As String)
    DbLayout.SaveLayout(MyBase.Name, xml)
  End Sub

  #End Region

  Private Sub EditClickHandler(sender As Object, e As EventArgs) Handles btnEdit.Click
    ' The editor opens modally at this dialog's center, with the same TopMost setting, and is
    ' disposed when it closes.
    Dim f As New TerminPrint2EditDialog() With {
      .TopMost = Me.TopMost,
      .StartPosition = FormStartPosition.Manual,
      .Location = MyBase.GetCenter
    }
    f.ShowDialog()
    f.Dispose()
  End Sub

End Class
