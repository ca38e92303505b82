' A holiday-planning window that loads leave records into a Janus timeline and lets users with
' rights "*" create, edit, delete and print entries. RefreshTimeline is the single reload path: it
' refills the dataset, rebinds the timeline and recolours the bars, and every dialog-based action
' calls it afterwards so the view matches the database. The context-menu handlers depend on the
' selection that RightClick sets up on a right mouse press, which enables only the items that fit
' the selected object. Employee identity is always taken from the MIT_ID column of a timeline
' item, using a group row's first item when a row rather than a bar is selected.
Imports Priderex.Common
Imports Priderex.Control

Public Class UrlaubTimeLineForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu

    End Sub

#End Region

    ''' <summary>
    ''' Clears the dataset before filling so rows from an earlier load are not kept alongside the
    ''' new ones. The data member, data source and the URT_VON, URT_BIS and URT_TEXT column mappings
    ''' are only reapplied when the fill reports no errors.
    ''' </summary>
    Private Sub RefreshTimeline()
        dtsUrlaubsdaten.Clear()
        ' The @jahr parameter is set to 0 on every reload, so each call runs the same query.
        dbcGetUrlaubsdaten.GetParameter("@jahr").ValueObject = 0
        dbcGetUrlaubsdaten.Fill(dtsUrlaubsdaten.DataSet)
        If Not dbcGetUrlaubsdaten.HasErrors Then
            timUrlaub.DataMember = dtsUrlaubsdaten.DataTable.TableName
            timUrlaub.DataSource = dtsUrlaubsdaten.DataSet

            timUrlaub.StartTimeMember = "URT_VON"
            timUrlaub.EndTimeMember = "URT_BIS"
            timUrlaub.TextMember = "URT_TEXT"

        End If

        ' Each bar with a start date is coloured by comparing URT_BJAHR with the start year. For
        ' example, URT_BJAHR one year below the year of URT_VON gives CornflowerBlue, and an equal
        ' or higher value gives Blue. Items whose URT_VON is DBNull keep their default colour.
        For Each i As Janus.Windows.TimeLine.TimeLineItem In timUrlaub.Items
            If Not i.GetValue("URT_VON") Is DBNull.Value Then
                Dim dt As Date = CDate(i.GetValue("URT_VON"))
                If CInt(i.GetValue("URT_BJAHR")) < dt.Year Then
                    i.ItemBarFomatStyle.BackColor = Color.CornflowerBlue
                Else
                    i.ItemBarFomatStyle.BackColor = Color.Blue
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prints the currently visible range, from the timeline's FirstDate to its LastDate, in
    ''' landscape, through a modal TimelinePrinter dialog.
    ''' </summary>
    Private Sub print()
        Dim printDoc As Janus.Windows.TimeLine.TimeLinePrintDocument

        printDoc = New Janus.Windows.TimeLine.TimeLinePrintDocument()
        printDoc.TimeLine = timUrlaub
        printDoc.StartDate = timUrlaub.FirstDate
        printDoc.EndDate = timUrlaub.LastDate
        printDoc.DefaultPageSettings.Landscape = True
        Dim dl As New TimelinePrinter
        dl.Document = printDoc
        dl.ShowDialog()
    End Sub

    ''' <summary>
    ''' A click on a bar opens the leave dialog in edit mode, prefilled from the clicked item's
    ''' columns. Nothing happens unless UserRights is exactly "*".
    ''' </summary>
    Private Overloads Sub ItemClicked(ByVal sender As Object, ByVal e As System.EventArgs, ByVal item As Janus.Windows.TimeLine.TimeLineItem) _
    Handles timUrlaub.ItemClicked
        Dim dlgInput As UrlaubsterminDialog

        If DbConnection.UserRights = "*" Then
            ' The DataConvert readers turn the raw column values into typed values before they are
            ' handed to the dialog.
            Dim von As Date = DataConvert.ReadDateTime(item.GetValue("URT_VON"))
            Dim bis As Date = DataConvert.ReadDateTime(item.GetValue("URT_BIS"))
            Dim beschreibung As String = DataConvert.ReadString(item.GetValue("URT_TEXT"))
            Dim mitarbeiter As Integer = DataConvert.ReadInteger(item.GetValue("MIT_ID"))
            Dim termin As Integer = DataConvert.ReadInteger(item.GetValue("URT_TER_ID"))
            dlgInput = New UrlaubsterminDialog
            dlgInput.IdValue = mitarbeiter
            dlgInput.Von = von
            dlgInput.Bis = bis
            dlgInput.InsertMode = False
            dlgInput.Beschreibung = beschreibung
            dlgInput.TerminId = termin
            ' The remaining leave follows a saved change; the timeline is reloaded whatever the
            ' dialog result is.
            If dlgInput.ShowDialog() = Windows.Forms.DialogResult.OK Then Call (New Database.DbUrlaub() With {.Id = mitarbeiter}).RecalcResturlaub()
            RefreshTimeline()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the timeline. The reload does not change the query parameter, which RefreshTimeline
    ''' always sets to 0.
    ''' </summary>
    Private Sub JahrChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshTimeline()
    End Sub

    ''' <summary>
    ''' Deletes the selected leave entry after a Yes/No confirmation. The confirmation defaults to
    ''' No through Button2. Group rows and an empty selection are ignored.
    ''' </summary>
    Private Sub menDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles menDel.Click
        Dim sel As Janus.Windows.TimeLine.ITimeLineObject
        Dim item As Janus.Windows.TimeLine.TimeLineItem

        sel = timUrlaub.GetSelection
        If Not sel Is Nothing Then
            If DbConnection.UserRights = "*" Then
                If Not sel.Item Is Nothing Then
                    If sel.ItemType = Janus.Windows.TimeLine.ItemType.TimeLineItem Then
                        item = sel.Item
                        Dim urlaubstag As Date = DataConvert.ReadDateTime(item.GetValue("URT_VON"))
                        Dim urlaubstagBis As Date = DataConvert.ReadDateTime(item.GetValue("URT_BIS"))
                        Dim question As String = "Wollen Sie den Urlaub vom " & urlaubstag
                        ' A Date compared with Nothing tests for the default Date value, so the "
                        ' bis " part is only added when an end date was read.
                        If urlaubstagBis <> Nothing Then
                            question &= " bis " & urlaubstagBis
                        End If
                        question &= " löschen?"
                        If MessageBox.Show(question, "Urlaub löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Dim urlaubId As Integer = DataConvert.ReadInteger(item.GetValue("URT_TER_ID"))
                            Dim d As New Database.DbUrlaub() With {.Id = DataConvert.ReadInteger(item.GetValue("MIT_ID"))}
                            ' The steps run in a fixed order: delete, recompute the employee's
                            ' remaining leave, then reload so the bar disappears. The error
                            ' message is checked only after the reload and comes from the same
                            ' DbUrlaub instance that did the delete and the recalculation.
                            d.DeleteUrlaub(urlaubId)
                            d.RecalcResturlaub()
                            RefreshTimeline()
                            If d.HasErrors Then
                                MessageBox.Show(d.LastErrorMessage, "Urlaub löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Does the same as ItemClicked, but takes the bar from the current selection, which RightClick
    ''' prepares. Remaining leave is recomputed only when the dialog returns OK, and the timeline is
    ''' reloaded either way.
    ''' </summary>
    Private Sub menEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles menEdit.Click
        Dim sel As Janus.Windows.TimeLine.ITimeLineObject
        Dim item As Janus.Windows.TimeLine.TimeLineItem

        sel = timUrlaub.GetSelection
        If Not sel Is Nothing Then
            If DbConnection.UserRights = "*" Then
                If Not sel.Item Is Nothing Then
                    If sel.ItemType = Janus.Windows.TimeLine.ItemType.TimeLineItem Then
                        item = sel.Item
                        Dim dlgInput As UrlaubsterminDialog = New UrlaubsterminDialog()
                        dlgInput.TerminId = DataConvert.ReadInteger(item.GetValue("URT_TER_ID"))
                        dlgInput.Beschreibung = DataConvert.ReadString(item.GetValue("URT_TEXT"))
                        dlgInput.Von = DataConvert.ReadDateTime(item.GetValue("URT_VON"))
                        dlgInput.Bis = DataConvert.ReadDateTime(item.GetValue("URT_BIS"))
                        dlgInput.InsertMode = False
                        dlgInput.IdValue = DataConvert.ReadInteger(item.GetValue("MIT_ID"))
                        If dlgInput.ShowDialog() = Windows.Forms.DialogResult.OK Then Call (New Database.DbUrlaub() With {.Id = DataConvert.ReadInteger(dlgInput.IdValue)}).RecalcResturlaub()
                        RefreshTimeline()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub menMitarbeiter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menMitarbeiter.Click

        ' Both coordinates are converted from the same screen position into the timeline's client
        ' coordinates.
        Dim x As Integer = timUrlaub.PointToClient(MousePosition).X
        Dim y As Integer = timUrlaub.PointToClient(MousePosition).Y

        ' MousePosition is read when the menu item is clicked, in the timeline's own coordinates.
        ' From there the loop moves up one pixel at a time until Hittest reports a group row
        ' area, or it stops at y = 0.
        While Not timUrlaub.Hittest(x, y) = Janus.Windows.TimeLine.TimeLineArea.GroupRowArea And y > 0
            y -= 1
        End While

        ' The walk-up and group-row selection here match RightClick, so the employee can be found
        ' even when no item was selected before the menu opened.
        menNew.Enabled = True
        timUrlaub.SelectedItems.Add(timUrlaub.GetGroupRowAt(x, y))

        Dim sel As Janus.Windows.TimeLine.ITimeLineObject
        sel = timUrlaub.GetSelection
        If Not sel Is Nothing Then
            If DbConnection.UserRights = "*" Then
                ' A group row qualifies only through its first timeline item, which supplies
                ' MIT_ID. A selected bar supplies MIT_ID directly.
                If (sel.ItemType = Janus.Windows.TimeLine.ItemType.GroupRow AndAlso Not sel.GroupRow.GetTimeLineItems()(0) Is Nothing) OrElse _
                   sel.ItemType = Janus.Windows.TimeLine.ItemType.TimeLineItem Then

                    Dim item As Janus.Windows.TimeLine.TimeLineItem

                    If sel.ItemType = Janus.Windows.TimeLine.ItemType.GroupRow Then
                        item = CType(sel.GroupRow.GetTimeLineItems()(0), Janus.Windows.TimeLine.TimeLineItem)
                    Else
                        item = sel.Item
                    End If

                    Dim dlgInput As New MitarbeiterDialog
                    ' Opens the employee dialog with StartControl set to its lblUrlaubsjahr label,
                    ' then reloads the timeline because changes made there can affect the bars.
                    dlgInput.StartControl = dlgInput.lblUrlaubsjahr
                    dlgInput.IdValue = DataConvert.ReadInteger(item.GetValue("MIT_ID"))
                    dlgInput.ShowDialog()
                    RefreshTimeline()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a new leave entry for the employee of the selected row or bar. The dialog runs in
    ''' insert mode and only Von is preset. Unlike editing and deleting, this path does not
    ''' recompute remaining leave before the reload.
    ''' </summary>
    Private Sub menNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles menNew.Click

        Dim sel As Janus.Windows.TimeLine.ITimeLineObject
        sel = timUrlaub.GetSelection
        If Not sel Is Nothing Then
            If DbConnection.UserRights = "*" Then
                If (sel.ItemType = Janus.Windows.TimeLine.ItemType.GroupRow AndAlso Not sel.GroupRow.GetTimeLineItems()(0) Is Nothing) OrElse _
                   sel.ItemType = Janus.Windows.TimeLine.ItemType.TimeLineItem Then

                    Dim item As Janus.Windows.TimeLine.TimeLineItem
                    If sel.ItemType = Janus.Windows.TimeLine.ItemType.GroupRow Then
                        item = CType(sel.GroupRow.GetTimeLineItems()(0), Janus.Windows.TimeLine.TimeLineItem)
                    Else
                        item = sel.Item
                    End If

                    Dim dlgInput As UrlaubsterminDialog = New UrlaubsterminDialog()
                    dlgInput.InsertMode = True
                    dlgInput.IdValue = DataConvert.ReadInteger(item.GetValue("MIT_ID"))
                    ' The new entry starts at the date under the mouse when the menu item is
                    ' clicked; the screen point is taken into the timeline's own coordinates.
                    dlgInput.Von = timUrlaub.GetDateTimeAt(timUrlaub.PointToClient(MousePosition))
                    dlgInput.ShowDialog()
                    RefreshTimeline()
                End If
            End If
        End If
    End Sub

    Private Sub menPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles menPrint.Click
        print()
    End Sub

    ''' <summary>
    ''' A click on a row's name header opens the employee dialog for that row. The employee is
    ''' identified from the row's first item, so a row with no items does nothing.
    ''' </summary>
    Private Overloads Sub NameClicked(ByVal sender As Object, ByVal e As System.EventArgs, ByVal Name As Janus.Windows.TimeLine.TimeLineGroupRow) _
    Handles timUrlaub.NameHeaderClicked

        Dim timItems As ArrayList
        Dim item As Janus.Windows.TimeLine.TimeLineItem
        Dim id As Integer

        If DbConnection.UserRights = "*" Then
            'Mitarbeiter-ID ermitteln
            timItems = Name.GetTimeLineItems()
            If timItems.Count > 0 Then
                Dim dlgInput As MitarbeiterDialog
                item = CType(timItems.Item(0), Janus.Windows.TimeLine.TimeLineItem)
                id = DataConvert.ReadInteger(item.GetValue("MIT_ID"))
                dlgInput = New MitarbeiterDialog()
                dlgInput.IdValue = id
                dlgInput.StartControl = dlgInput.lblUrlaubsjahr
                dlgInput.ShowDialog()
                RefreshTimeline()
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a right mouse press, all four menu items are first disabled and then enabled according to
    ''' what is selected. A group row enables New and Mitarbeiter. A bar also enables Delete and
    ''' Edit. Users without rights "*" get no menu state changes at all.
    ''' </summary>
    Private Sub RightClick(ByVal sender As Object, ByVal m As System.Windows.Forms.MouseEventArgs) _
    Handles timUrlaub.MouseDown
        Dim sel As Janus.Windows.TimeLine.ITimeLineObject
        Dim x As Integer
        Dim y As Integer

        If DbConnection.UserRights = "*" Then
            If m.Button = MouseButtons.Right Then
                menNew.Enabled = False
                menDel.Enabled = False
                menEdit.Enabled = False
                menMitarbeiter.Enabled = False
                sel = timUrlaub.GetSelection

                If Not sel Is Nothing Then
                    If sel.ItemType = Janus.Windows.TimeLine.ItemType.GroupRow Then
                        menNew.Enabled = True
                        menMitarbeiter.Enabled = True
                    ElseIf sel.ItemType = Janus.Windows.TimeLine.ItemType.TimeLineItem Then
                        menMitarbeiter.Enabled = True
                        menNew.Enabled = True
                        menDel.Enabled = True
                        menEdit.Enabled = True
                    End If
                Else
                    ' With no selection, a press in the scrollable area walks upward pixel by
                    ' pixel to the nearest group row, the same way menMitarbeiter_Click does, and
                    ' selects that row. The New handler can then find an employee for the empty
                    ' spot that was clicked.
                    x = m.X
                    y = m.Y
                    If timUrlaub.Hittest(x, y) = Janus.Windows.TimeLine.TimeLineArea.ScrollableArea Then
                        While Not timUrlaub.Hittest(x, y) = Janus.Windows.TimeLine.TimeLineArea.GroupRowArea And y > 0
                            y -= 1
                        End While
                        menNew.Enabled = True
                        menMitarbeiter.Enabled = True
                        timUrlaub.SelectedItems.Add(timUrlaub.GetGroupRowAt(x, y))
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The data is loaded first, then the view starts at day 1 of the current month. For example,
    ''' opening the form mid-month shows from the first of that month, which also becomes the start
    ''' of a printout.
    ''' </summary>
    Private Sub UrlaubTimeLineForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        RefreshTimeline()
        timUrlaub.FirstDate = New Date(Today.Year, Today.Month, 1)
    End Sub

End Class
