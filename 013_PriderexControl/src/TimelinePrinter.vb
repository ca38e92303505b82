' A print preview dialog for a PrintDocument: on load it lays the shared page settings onto the
' document in landscape and shows it in the preview control. The toolbar, Alt shortcuts and
' Enter/Escape all route to the same zoom, paging, print and close steps. The page metrics turn
' the printer's hundredths of an inch into points (1/72 inch) and swap paper width and height in
' landscape. Print shows the dialog modally and returns True only when a printer dialog was
' confirmed and the document printed.
Imports DotNetWidgets
Imports System.Drawing.Printing

Public Class TimelinePrinter

#Region " Variablen "

    ''' <summary>
    ''' Source of PageSettings and so of every margin and paper metric below, and the starting point
    ''' of the printer dialog. Replacing it through the property changes all of them.
    ''' </summary>
    Private _PrinterSettings As New PrinterSettings
    Private m_Settings As New CalendarPrinterSettings
    Private m_PageCount As Integer
    Private m_CurrentPage As Integer

#End Region

#Region " Konstruktor "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Cancel is the default, so closing by Escape, the close button or a cancelled printer
        ' dialog makes Print return False.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

#Region " Properties "

    Public Property Document() As PrintDocument
        Get
            Return Me.PD1
        End Get
        Set(ByVal Value As PrintDocument)
            Me.PD1 = Value
        End Set
    End Property

    Public Property PrinterSettings() As PrinterSettings
        Get
            Return _PrinterSettings
        End Get
        Set(Value As PrinterSettings)
            _PrinterSettings = Value
        End Set
    End Property

    Private ReadOnly Property PageSettings() As PageSettings
        Get
            ' Read afresh on each call, so the metrics always follow the current PrinterSettings.
            Return PrinterSettings.DefaultPageSettings
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property MarginsBottom() As Integer
        Get
            ' Hundredths of an inch to points: a 1-inch margin of 100 gives 100 * 72 / 100 = 72.
            Return CInt(Me.PageSettings.Margins.Bottom * 72 / 100.0R)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property MarginsLeft() As Integer
        Get
            Return CInt(Me.PageSettings.Margins.Left * 72 / 100.0R)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property MarginsRight() As Integer
        Get
            Return CInt(Me.PageSettings.Margins.Right * 72 / 100.0R)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property MarginsTop() As Integer
        Get
            Return CInt(Me.PageSettings.Margins.Top * 72 / 100.0R)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property MaxHeight() As Integer
        Get
            ' Printable height in points. An A4 height of 1169 hundredths gives CInt(841.68) =
            ' 842; with 72-point top and bottom margins this is 698.
            Return Me.PaperHeight - Me.MarginsTop - Me.MarginsBottom
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property MaxWidth() As Integer
        Get
            Return Me.PaperWidth - Me.MarginsLeft - Me.MarginsRight
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property PaperHeight() As Integer
        Get
            Dim iValue As Integer

            ' Landscape turns the sheet, so the page height comes from the paper's width.
            If Me.PageSettings.Landscape Then
                iValue = Me.PageSettings.PaperSize.Width
            Else
                iValue = Me.PageSettings.PaperSize.Height
            End If

            Return CInt(iValue * 72 / 100.0R)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property PaperWidth() As Integer
        Get
            Dim iValue As Integer

            If Me.PageSettings.Landscape Then
                iValue = Me.PageSettings.PaperSize.Height
            Else
                iValue = Me.PageSettings.PaperSize.Width
            End If

            Return CInt(iValue * 72 / 100.0R)
        End Get
    End Property

#End Region

#Region " Private Methods "

    Private Sub Initialize()
        Me.m_CurrentPage = 1
        'Pager auf ersten Wert
        Select Case Me.m_PageCount
            Case 1
                'Pager auf ersten Wert
                Me.cboPageLayout.Text = "1 x 1 Seiten"
            Case 2
                Me.cboPageLayout.Text = "1 x 2 Seiten"
            Case 3
                Me.cboPageLayout.Text = "1 x 3 Seiten"
            Case 4
                Me.cboPageLayout.Text = "2 x 2 Seiten"
            Case Else
                Me.cboPageLayout.Text = "2 x 3 Seiten"
        End Select
        'auf Zoom umstellen
        'seitenzoom aktivieren
        Me.PPC1.AutoZoom = True
    End Sub

#End Region

#Region " Funktionen und Prozeduren "

    Public Function Print() As Boolean
        Return ShowDialog() = DialogResult.OK
    End Function

    'Seite drucken
    Private Sub PrintDocument()
        Dim s As New PrintDialog

        s.PrinterSettings = Me.PrinterSettings

        ' Only a confirmed printer dialog prints; otherwise nothing is printed and DialogResult
        ' keeps its value.
        If s.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            'PrintDocument
            Me.PPC1.Document.PrinterSettings = s.PrinterSettings
            ' Resets the current page and the layout text before printing.
            Me.Initialize()
            ' OK is set only after Print returns. Cancelling the dialog leaves DialogResult
            ' unchanged.
            ' Mono's preview control leaves its own controller on the document, which would print
            ' into the preview again.
            Me.PPC1.Document.PrintController = New Printing.StandardPrintController
            Me.PPC1.Document.Print()
            'Clossing
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub PrintPageDown()
        Try
            ' The preview control rejects a start page it cannot take. The empty Catch leaves the
            ' page where it was, so paging past an end does nothing.
            Me.PPC1.StartPage += 1
        Catch
        End Try
    End Sub

    Private Sub PrintPageUp()
        Try
            Me.PPC1.StartPage -= 1
        Catch
        End Try
    End Sub

    Private Sub PrintPreview()
        ' The preview takes the shared page settings but is always forced to landscape, whatever
        ' the printer default says.
        Me.PD1.DefaultPageSettings = Me.PageSettings
        Me.PD1.DefaultPageSettings.Landscape = True
        Me.PPC1.Document = PD1
        Me.Initialize()
    End Sub

    Private Sub PrintZoomIn()
        Me.PPC1.Zoom += 0.05
    End Sub

    Private Sub PrintZoomOut()
        ' At 0.05 the guard blocks a step that would bring the zoom to zero.
        If Me.PPC1.Zoom > 0.05 Then Me.PPC1.Zoom -= 0.05
    End Sub

#End Region

#Region " EventHandler "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' The preview is built only once the form loads, so Document and PrinterSettings must be
        ' set before Print is called.
        Me.PrintPreview()
    End Sub

    Private Sub CommandButtonClickHandler(ByVal sender As Object, ByVal e As DotNetToolbarItemClickEventArgs) Handles barCommand.ButtonClick
        Try
            ' Buttons are told apart by ImageIndex. Index 5 and any index above 6 do nothing. An
            ' item that is not a DotNetToolbarButtonItem raises InvalidCastException, which is
            ' ignored.
            Select Case CType(e.Button, DotNetToolbarButtonItem).ImageIndex
                Case 0 'Drucken...
                    Me.PrintDocument()
                    ' Also closes after a cancelled printer dialog, leaving DialogResult at
                    ' Cancel.
                    Me.Close()
                Case 1 'Zoom -
                    Me.PrintZoomOut()
                Case 2 'Zoom +
                    Me.PrintZoomIn()
                Case 3 'Zurück
                    Me.PrintPageUp()
                Case 4 'Weiter
                    Me.PrintPageDown()
                Case 6 'Schließen
                    Me.Close()
            End Select
        Catch exp As InvalidCastException
            'Ignore
        End Try
    End Sub

#Region " Tastenkürzel "

    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
        ' Matches only Alt held alone. Alt with Shift or Ctrl falls through to the base handling.
        If ModifierKeys = Keys.Alt Then
            Select Case charCode
                'Drucken
                Case "d"c
                    ' Shortcuts reuse the toolbar path, so each one acts on its button's
                    ' ImageIndex.
                    CommandButtonClickHandler(Me, New DotNetToolbarItemClickEventArgs(btnPrint))
                    Return True
                    'Seite einrichten
                Case "e"c
                    CommandButtonClickHandler(Me, New DotNetToolbarItemClickEventArgs(btnPageSettings))
                    Return True
                    'Schließen
                Case "s"c
                    CommandButtonClickHandler(Me, New DotNetToolbarItemClickEventArgs(btnClose))
                    Return True
            End Select
        End If

        Return MyBase.ProcessDialogChar(charCode)
    End Function

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            'Drucken
            Case Keys.Enter
                ' Enter prints and closes the same way as the print button, then still passes the
                ' key on to the base handling.
                Me.PrintDocument()
                Me.Close()

                'Schließen
            Case Keys.Escape
                Me.Close()
                Return True
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

#End Region

    Private Sub PageSelectHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboPageLayout.SelectedIndexChanged
        Try
            ' Reads the layout text as "rows x columns Seiten": character 0 gives rows and
            ' character 4 gives columns, so "2 x 3 Seiten" gives 2 rows and 3 columns. Text of any
            ' other shape fails to parse, and the preview keeps its layout.
            Me.PPC1.Rows = Integer.Parse(Me.cboPageLayout.Text.Substring(0, 1))
            Me.PPC1.Columns = Integer.Parse(Me.cboPageLayout.Text.Substring(4, 1))
            Me.PPC1.AutoZoom = True
        Catch
            'Ignore
        End Try
    End Sub

#End Region

End Class
