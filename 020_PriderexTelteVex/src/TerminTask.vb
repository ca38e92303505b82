''' <summary>
''' Shows the appointments of the ST_TERMIN table in a grid and edits them through dialogs. Fill
''' runs a query with the current user name and login time as parameters. While the grid is hidden,
''' Fill only sets ShouldRefresh, and OnTimer later clears that flag and calls Refresh once the grid
''' is visible again. Change opens the appointment dialog and, when the appointment belongs to a
''' series, opens the series dialog next. The context menu handler jumps the main calendar to the
''' selected appointment.
''' </summary>
Public Class TerminTask

    ''' <summary>
    ''' Records that Fill skipped a load because the grid was hidden, so OnTimer can catch up later.
    ''' </summary>
    Private m_ShouldRefresh As Boolean = False

    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Unsere Initialisierung für die Komponente hier
        grdTermin.RootTable.Columns("TER_PAT_NAME").Caption = Config.Config.Patient.S1
        ' New appointments are created only through the dialog in Insert, not by typing into the
        ' grid.
        grdTermin.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[False]
        ' Hands the grid, the table name and the column prefix TER to the inherited list logic.
        GridControl = grdTermin
        TableName = "ST_TERMIN"
        TablePrefix = "TER"

        ' Insert, print, select, help and search are removed from the menu and toolbar.
        menContext.MenuItems.Remove(menInsert)
        menContext.MenuItems.Remove(menPrint)
        barCommand.Buttons.Remove(btnInsert)
        barCommand.Buttons.Remove(btnSelect)
        barCommand.Buttons.Remove(btnHelp)
        barCommand.Buttons.Remove(btnPrint)
        barCommand.Buttons.Remove(lblSearch)
        panBar.Visible = True
    End Sub

    Public Overrides Property Caller() As System.Windows.Forms.Control
        Get
            Return MyBase.Caller
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            MyBase.Caller = value
            ' Setting a caller shows the command bar again, as the constructor does.
            panBar.Visible = True
        End Set
    End Property

    Public Property ShouldRefresh() As Boolean
        Get
            Return m_ShouldRefresh
        End Get
        Set(ByVal value As Boolean)
            m_ShouldRefresh = value
        End Set
    End Property
    Public Overrides Function Change() As System.Windows.Forms.DialogResult
        If Not CheckRights(True) Then
            Return Windows.Forms.DialogResult.Cancel
        End If

        Dim t As TerminDialog
        Dim dr As DialogResult

        t = CType(GetDialog, TerminDialog)
        t.TopMost = TopMost
        t.IndexValue = SelectedIndex

        dr = t.ShowDialog(Me)
        ' The series dialog only follows an OK on an appointment whose Serie is not DBNull. Its
        ' result then replaces the appointment dialog's result, so cancelling the series dialog
        ' returns Cancel.
        If dr = Windows.Forms.DialogResult.OK AndAlso t.Serie IsNot DBNull.Value Then
            Dim serieDialog As SerieDialog = New SerieDialog
            serieDialog.TopMost = TopMost
            serieDialog.IndexValue = t.Serie
            Return serieDialog.ShowDialog(Me)
        Else
            Return dr
        End If
    End Function

    Public Overrides Sub Fill()
        ' A hidden grid defers loading instead of querying now.
        If Not grdTermin.Visible Then
            ShouldRefresh = True
            Exit Sub
        End If

        Dim ds As DataSet = New DataSet

        dbcSelect.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        dbcSelect.Fill(ds)

        ' On a query error, the grid keeps its previous data source.
        If dbcSelect.HasErrors Then Exit Sub

        grdTermin.DataSource = ds
    End Sub

    Public Overrides Function GetDialog() As Priderex.Control.DialogBase
        Return New TerminDialog
    End Function

    Public Overrides Function Insert() As Object
        If Not CheckRights(True) Then
            Return Nothing
        End If

        Dim i As TerminInsertDialog
        i = New TerminInsertDialog
        i.TopMost = TopMost
        i.Datum = Today
        ' At 14:37, Now.Hour is 14, so Beginn becomes today at 15:00. At 23:10 it becomes midnight
        ' of the next day.
        i.Beginn = Today.AddHours(Now.Hour + 1)
        If i.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return i.IndexValue
        Else
            Return Nothing
        End If
    End Function

    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Name)
    End Function

    Public Overrides Sub OnChange()
        Dim rowType As Janus.Windows.GridEX.RowType
        Dim dr As DialogResult
        Dim termin As Object
        Dim row As Integer
        Dim column As String

        ' An empty grid has nothing to edit.
        If grdTermin.RowCount = 0 Then Exit Sub

        rowType = GridControl.GetSelectedRowType()
        Select Case rowType
            Case Janus.Windows.GridEX.RowType.Record
                ' The appointment, cell text and row are captured before Change. An OK result
                ' reselects the same appointment, and Abort moves to the remembered column and row
                ' instead.
                termin = SelectedIndex
                column = GridControl.SelectedText
                row = grdTermin.Row
                dr = Change()
                If dr = DialogResult.OK Then
                    SelectedIndex = termin
                ElseIf dr = DialogResult.Abort Then
                    Relocate(column, row)
                End If
            Case Janus.Windows.GridEX.RowType.NewRecord
                OnInsert()
        End Select
    End Sub

    Public Overrides Sub OnDelete()
        If grdTermin.RowCount = 0 Then Exit Sub

        Dim rowType As Janus.Windows.GridEX.RowType
        rowType = GridControl.GetSelectedRowType()
        Select Case rowType
            Case Janus.Windows.GridEX.RowType.Record
                Dim column As String
                Dim row As Integer

                column = GridControl.SelectedText
                row = grdTermin.Row
                ' Relocate only runs when Delete reports success.
                If Delete() Then Relocate(column, row)
        End Select
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Name, xml)
    End Sub

    Public Overrides Sub OnTimer()
        ' While the grid is hidden, the timer does nothing and any pending ShouldRefresh stays
        ' set.
        If Not grdTermin.Visible Then Exit Sub

        If ShouldRefresh Then
            ShouldRefresh = False
            Me.Refresh()
        Else
            MyBase.OnTimer()
        End If
    End Sub

    Private Sub ContextMenuGehezuHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menGehezu.Click
        If grdTermin.SelectedIndex Is Nothing Then Exit Sub

        Dim terId As Object = grdTermin.GetValue("TER_ID")
        Dim terBeginn As Date = Common.DataConvert.ReadDateTime(grdTermin.GetValue("TER_BEGINN"))
        Dim terMitId As Object = grdTermin.GetValue("TER_MIT_ID")
        Dim terRauId As Object = grdTermin.GetValue("TER_RAU_ID")
        Dim terGerId As Object = grdTermin.GetValue("TER_GER_ID")

        ' The date is set first so that whichever calendar is shown or opened starts on the
        ' appointment's day.
        MainWindow.Datum = terBeginn
        ' If no calendar is open or the cell is not in the current calendar, the calendar for the
        ' employee, room and device is opened. Calendar is checked again because it may still be Nothing.
        If MainWindow.Calendar Is Nothing OrElse Not MainWindow.Calendar.SelectCell(terId) Then
            MainWindow.ShowKalender(terMitId, terRauId, terGerId)
            If MainWindow.Calendar IsNot Nothing Then
                MainWindow.Calendar.SelectCell(terId)
            End If
        End If
    End Sub
End Class
