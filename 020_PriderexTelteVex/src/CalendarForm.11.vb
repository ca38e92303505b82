' Handles the calendar form's menu commands and builds the right-click menu for appointment cells.
' Print, co-payment and status commands act on the selected calendar's cells, while the zoom items
' set the grid's hour height and re-scroll to the start point. The plan editor uses the stored
' mouse position rather than the selection. AppointmentContextMenuHandler fills m_ContextPrintInfo
' and the print submenu before showing the menu, and ContextPrintClickHandler later reads that
' same dictionary, so a print click only works after the menu has been built for the clicked cell.
Imports System.Data.SqlTypes
Imports System.Drawing.Printing


Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.EditControls

Imports Priderex.Control
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Priderex.TelteVex.Database.Database
Imports Priderex.TelteVex.Database.TerminStatus

Imports Serilog

Partial Public Class CalendarForm
    Inherits Priderex.Control.FormBase

#Region "Properties"

    ''' <summary>
    ''' Handlers receive the whole form rather than a date or cell, so they read whatever state they
    ''' need from it.
    ''' </summary>
    Public Delegate Sub DateChangedEventHandler(ByVal form As CalendarForm)
    Public Delegate Sub SynchronizeCellsEventHandler(ByVal form As CalendarForm)

#End Region

#Region "'Menu' Properties"

    Private Sub menPrintReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menPrintReport.Click

        Dim strReportId As String
        Dim viewer As ReportViewer
        Dim grid As New ReportGrid()
        grid.ReportBereich = "Terminzettel"
        grid.Caller = Me
        If grid.ShowDialog = Windows.Forms.DialogResult.OK Then
            strReportId = grid.ReportName
            viewer = New ReportViewer()
            viewer.Text &= " - Termin"
            viewer.ReportName = strReportId

            ' Set standard parameters.
            If SelectedCalendar IsNot Nothing Then
                Dim col As ArrayList = SelectedCalendar.SelectedCells
                If col.Count > 0 Then
                    ' Only the first selected cell counts when several are selected.
                    Dim termin_ID As String = CType(col.Item(0), CalendarCell).IndexValue
                    viewer.Parameters.Add("@TER_ID", termin_ID)
                End If
            End If
            viewer.Show()
        End If
        ' The picker is disposed whether or not the user confirmed, but the viewer stays open on
        ' its own.
        grid.Dispose()

    End Sub

    ''' <summary>
    ''' Works on the first selected cell only. Unlike the report print, SelectedCalendar is not
    ''' checked for Nothing here.
    ''' </summary>
    Private Sub menZuzahlung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menZuzahlung.Click

        Dim col As ArrayList
        Dim cell As CalendarCell

        col = SelectedCalendar.SelectedCells
        If col.Count = 0 Then Exit Sub  ' Auf ungültigen Index überprüfen.
        cell = col.Item(0)
        PrintZuzahlungsaufforderung(cell)

    End Sub

    Private Sub menSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menSearch.Click

        SearchTermin()

    End Sub

    ''' <summary>
    ''' Each zoom item sets HourHeight to a multiple of 24: 24, 48, 72, 96, 144 and 288 are 24 times
    ''' 1, 2, 3, 4, 6 and 12. For example, menDreissig gives 2 × 24 = 48.
    ''' </summary>
    Private Sub menSechzig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menSechzig.Click

        ' Clearing every check in the grid menu first means only the chosen zoom item ends up
        ' checked, like a radio group.
        For Each m As Windows.Forms.MenuItem In menContextGrid.MenuItems
            m.Checked = False
        Next
        menSechzig.Checked = True
        CalendarGrid.HourHeight = 24
        ' Stores the new height in setHourHeight so it can be reused later.
        setHourHeight.SetValue(CalendarGrid.HourHeight)
        ' Changing the height moves every pixel position, so the view is scrolled back to the
        ' grid's start point.
        ScrollSet(CalendarGrid.StartPoint)

    End Sub

    Private Sub menDreissig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menDreissig.Click

        For Each m As Windows.Forms.MenuItem In menContextGrid.MenuItems
            m.Checked = False
        Next
        menDreissig.Checked = True
        CalendarGrid.HourHeight = 48
        setHourHeight.SetValue(CalendarGrid.HourHeight)
        ScrollSet(CalendarGrid.StartPoint)

    End Sub

    Private Sub menZwanzig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menZwanzig.Click

        For Each m As Windows.Forms.MenuItem In menContextGrid.MenuItems
            m.Checked = False
        Next
        menZwanzig.Checked = True
        CalendarGrid.HourHeight = 72
        setHourHeight.SetValue(CalendarGrid.HourHeight)
        ScrollSet(CalendarGrid.StartPoint)

    End Sub

    Private Sub menFuenfzehn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menFuenfzehn.Click

        For Each m As Windows.Forms.MenuItem In menContextGrid.MenuItems
            m.Checked = False
        Next
        menFuenfzehn.Checked = True
        CalendarGrid.HourHeight = 96
        setHourHeight.SetValue(CalendarGrid.HourHeight)
        ScrollSet(CalendarGrid.StartPoint)

    End Sub

    Private Sub menZehn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menZehn.Click

        For Each m As Windows.Forms.MenuItem In menContextGrid.MenuItems
            m.Checked = False
        Next
        menZehn.Checked = True
        CalendarGrid.HourHeight = 144
        setHourHeight.SetValue(CalendarGrid.HourHeight)
        ScrollSet(CalendarGrid.StartPoint)

    End Sub

    Private Sub menFuenf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menFuenf.Click

        For Each m As Windows.Forms.MenuItem In menContextGrid.MenuItems
            m.Checked = False
        Next
        menFuenf.Checked = True
        CalendarGrid.HourHeight = 288
        setHourHeight.SetValue(CalendarGrid.HourHeight)
        ScrollSet(CalendarGrid.StartPoint)

    End Sub

    Private Sub menUserHeight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menUserHeight.Click

        For Each m As Windows.Forms.MenuItem In menContextGrid.MenuItems
            m.Checked = False
        Next
        menUserHeight.Checked = True
        ' Takes the height from setUserHeight as stored, with no range check here.
        CalendarGrid.HourHeight = setUserHeight.GetInteger
        setHourHeight.SetValue(CalendarGrid.HourHeight)
        ScrollSet(CalendarGrid.StartPoint)

    End Sub

    ''' <summary>
    ''' The status handlers pass upper-case names that match the TerminStatus names the context menu
    ''' compares against.
    ''' </summary>
    Private Sub menAbgesagt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menAbgesagt.Click

        SetStatus("ABGESAGT")

    End Sub

    Private Sub menAusgefallen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menAusgefallen.Click

        SetStatus("AUSGEFALLEN")

    End Sub

    Private Sub menFrei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menFrei.Click

        SetStatus("FREI")

    End Sub

    Private Sub menReserviert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menReserviert.Click

        SetStatus("RESERVIERT")

    End Sub

    Private Sub menTerminiert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menTerminiert.Click

        SetStatus("TERMINIERT")

    End Sub

    Private Sub menWahrgenommen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menWahrgenommen.Click

        SetStatus("WAHRGENOMMEN")

    End Sub

    Private Sub menAlleWahrnehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menAlleWahrnehmen.Click

        ' Needs a selected index and right "T". The view is refreshed after the dialog closes,
        ' whatever the dialog result.
        If SelectedCalendar.SelectedIndex IsNot Nothing AndAlso
            CheckRights("T", True) Then
            Dim dialog As New TerminWahrnehmenDialog()
            dialog.Calendar = SelectedCalendar
            dialog.ShowDialog()
            Refresh()
        End If
    End Sub

    Private Sub menDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menDelete.Click

        Delete()

    End Sub

    Private Sub menPlanBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menPlanBearbeiten.Click

        Dim info As CalendarColumnInfo
        Dim dialog As PlanDialog

        ' Uses the stored mouse position, so the plan edited is the column under the last click
        ' rather than the selected cell.
        info = CalendarGrid.PointToInfo(m_MouseLocation, False)
        ' Nothing is turned into DBNull.Value so the checks below and the dialog properties see
        ' one empty marker.
        If info.Employee Is Nothing Then info.Employee = DBNull.Value
        If info.Room Is Nothing Then info.Room = DBNull.Value
        If info.Device Is Nothing Then info.Device = DBNull.Value
        If info.Employee Is DBNull.Value AndAlso
            info.Room Is DBNull.Value AndAlso
            info.Device Is DBNull.Value Then
            MessageBox.Show("Der angezeigte Kalender enthält keine Arbeitszeiten.", "Plan bearbeiten", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Employee columns need right "M", while room or device columns need right "K".
        If Not info.Employee Is DBNull.Value Then
            If Not CheckRights("M", True) Then Exit Sub
        Else
            If Not CheckRights("K", True) Then Exit Sub
        End If

        dialog = New PlanDialog()
        dialog.Datum = info.Date
        dialog.Mitarbeiter = info.Employee
        dialog.Raum = info.Room
        dialog.Geraet = info.Device
        ' Only a confirmed dialog refills the main window's calendar and reloads the plan.
        If dialog.ShowDialog() = DialogResult.OK Then
            MainWindow.RefillKalender()
            ReloadPlan()
        End If

    End Sub

#End Region

#Region "Termin Handling"

    ''' <summary>
    ''' Every item is first reset to visible and unchecked, and then items are hidden per cell type.
    ''' Without the reset, visibility left over from the previous cell would carry over.
    ''' </summary>
    Private Sub AppointmentContextMenuHandler(ByVal cell As CalendarCell, ByVal e As MouseEventArgs) _
            Handles CalendarGrid.AppointmentContextMenu, CalendarHeader.AppointmentContextMenu

        m_ContextPrintInfo = Nothing
        ' The print submenu is rebuilt for each call, and only type 4 cells add entries.
        menPrint.MenuItems.Clear()
        For Each m As MenuItem In menContextCell.MenuItems
            m.Checked = False
            m.Visible = True
        Next
        ' The custom item is hidden when it has no caption.
        If menCustom.Text = "" Then menCustom.Visible = False
        If cell.Serie Is DBNull.Value Then menChangeSerie.Visible = False
        menPrint.Visible = False
        menZuzahlung.Visible = False
        menEmail.Visible = False
        menCellBreak2.Visible = False
        Select Case cell.Typ
            Case 2  ' Reservierung
                menFrei.Visible = False
                menPrint.Visible = True
                menEmail.Visible = m_EmailVisible
                menCellBreak2.Visible = True
                ' A reservation shows the co-payment item only when the amount is above zero, its
                ' status is below 3 and the icon setting is on.
                If cell.Zuzahlung > 0D AndAlso cell.ZuzahlungStatus < 3 AndAlso setIconZuzahlung.GetBoolean Then menZuzahlung.Visible = True
            Case 1  ' Termin
                menFrei.Visible = False
                menPrint.Visible = True
                menEmail.Visible = m_EmailVisible
                menCellBreak2.Visible = True
            Case 3, 5  ' Frei vorgeschlagen
                menFrei.Visible = True
                menCellBreak2.Visible = True
            Case 6, 7  ' Aufsetzpunkte
                menCellBreak1.Visible = False
                menAbgesagt.Visible = False
                menAusgefallen.Visible = False
                menWahrgenommen.Visible = False
                menAlleWahrnehmen.Visible = False
                ' Type 7 also hides Delete, while type 6 keeps Delete and its separator.
                If cell.Typ = 7 Then
                    menDelete.Visible = False
                Else
                    menDelete.Visible = True
                    menCellBreak1.Visible = True
                End If
                menChange.Visible = False
                menReserviert.Visible = False
                menFrei.Visible = True
                menTerminiert.Visible = True
                menCellBreak3.Visible = False
            Case 4  ' Formular
                menFrei.Visible = False

                ' Hole alle Patienten, welche zu dem Termin passen und erzeuge entsprechende Menüeinträge.
                m_ContextPrintInfo = cell.PrintMenuItems
                If m_ContextPrintInfo.Count > 0 Then
                    For Each val As DictionaryEntry In m_ContextPrintInfo
                        Dim item As New MenuItem(val.Key.ToString)
                        AddHandler item.Click, AddressOf ContextPrintClickHandler
                        menPrint.MenuItems.Add(item)
                    Next
                    menPrint.Visible = True
                    menCellBreak2.Visible = True
                End If
        End Select
        ' A non-empty caption compares greater than "", so a captioned custom item follows
        ' menChange's visibility.
        If menCustom.Text > "" Then menCustom.Visible = menChange.Visible

        ' Status anzeigen.
        Select Case cell.Status.ToUpper
            Case ABGESAGT.ToString
                menAbgesagt.Checked = True
            Case AUSGEFALLEN.ToString
                menAusgefallen.Checked = True
            Case FREI.ToString
                menFrei.Checked = True
            Case RESERVIERT.ToString
                menReserviert.Checked = True
            Case TERMINIERT.ToString
                menTerminiert.Checked = True
            Case WAHRGENOMMEN.ToString
                menWahrgenommen.Checked = True
        End Select

        ' Akten-Menüeintrag anzeigen oder nicht.
        Dim akte As Common.Akte
        Dim isset As Boolean
        ' The global "AkteDisabled" setting hides the document item outright. Otherwise the item
        ' shows if either check passes, and `Or` evaluates both.
        Dim setAkteDisabled As DbSetting = New DbSetting("Global", "AkteDisabled", "")
        isset = setAkteDisabled.GetBoolean
        akte = New Common.Akte
        If isset Then
            menDocument.Visible = False
        Else
            menDocument.Visible = akte.IsInstalled Or XmlPatient.GdtActive
        End If

        ' Attach the context menu to the cell and display it.
        menContextCell.Show(cell, New Point(e.X, e.Y))

    End Sub

    ''' <summary>
    ''' Finds the entry whose key equals the clicked caption and opens the print dialog for its
    ''' value. Any exception is logged and shown rather than passed on to the menu.
    ''' </summary>
    Private Sub ContextPrintClickHandler(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim item As MenuItem

            item = CType(sender, MenuItem)
            For Each val As DictionaryEntry In m_ContextPrintInfo
                If val.Key.ToString = item.Text Then
                    Dim dialog As New TerminPrintDialog()
                    dialog.Parameters.Add("@PAT_ID", val.Value)
                    dialog.ShowDialog()
                End If
            Next
        Catch ex As Exception
            ' Log the error and inform the user.
            Log.Error(ex, "Drucken aus dem Kontextmenü fehlgeschlagen")
            MessageBox.Show(ex.Message, "Drucken", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

End Class
