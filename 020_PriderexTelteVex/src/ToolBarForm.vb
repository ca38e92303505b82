' A form with a toolbar that sends each toolbar click either to a replaceable handler delegate
' (insert, change, delete, print, search) or to an event raised for the hosting code (logout,
' document, refresh calendar, card, deactivate/activate). Callers wire the delegates through one
' of the SetHandlers overloads, and until they do, those buttons do nothing. The properties toggle
' individual buttons and the locator box, and expose the sync progress controls. Buttons are
' identified by their image index, not by reference, so the image order and the Select Case in
' CommandButtonClickHandler must stay in step.
Imports DotNetWidgets
Imports Priderex.Control

Public Class ToolBarForm
    Inherits FormBase

#Region "Locals"

    Public Delegate Sub HandlerFunc()

    ''' <summary>
    ''' These stay Nothing until SetHandlers runs. The matching public methods check for Nothing, so
    ''' a click before wiring is ignored.
    ''' </summary>
    Protected Property InsertFunc As HandlerFunc = Nothing
    Protected Property ChangeFunc As HandlerFunc = Nothing
    Protected Property DeleteFunc As HandlerFunc = Nothing
    Protected Property PrintFunc As HandlerFunc = Nothing
    Protected Property SearchFunc As HandlerFunc = Nothing
#End Region

    Public Sub New(ByVal invokeMenuItem As MenuItem)
        InitializeComponent()
    End Sub

#Region "Properties"

    Public Property InsertEnabled() As Boolean
        Get
            Return btnInsert.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnInsert.Enabled = Value
        End Set
    End Property

    Public Property ChangeEnabled() As Boolean
        Get
            Return btnChange.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnChange.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the *Enabled properties, this setter ties Enabled to Visible, so hiding the button
    ''' also disables it and showing it re-enables it. SearchVisible, DocumentVisible and
    ''' RefreshVisible follow the same rule, but LogoutVisible and CardVisible change only
    ''' visibility.
    ''' </summary>
    Public Property DeactivateVisible() As Boolean
        Get
            Return btnDeactivate.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnDeactivate.Visible = Value
            btnDeactivate.Enabled = Value
        End Set
    End Property

    Public Property DeleteEnabled() As Boolean
        Get
            Return btnDelete.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnDelete.Enabled = Value
        End Set
    End Property

    Public Property PrintEnabled() As Boolean
        Get
            Return btnPrint.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnPrint.Enabled = Value
        End Set
    End Property

    Public Property SearchVisible() As Boolean
        Get
            Return btnSearch.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnSearch.Visible = Value
            btnSearch.Enabled = Value
        End Set
    End Property

    Public Property LogoutVisible() As Boolean
        Get
            Return btnLogout.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnLogout.Visible = Value
        End Set
    End Property

    Public ReadOnly Property LocatorControl() As DotNetToolbarTextBoxItem
        Get
            Return txtLocator
        End Get
    End Property

    ''' <summary>
    ''' The getter reads only the text box. The setter toggles the label and the box together and
    ''' clears the text on every set, including when the value is unchanged.
    ''' </summary>
    Public Property LocatorVisible() As Boolean
        Get
            Return txtLocator.Visible
        End Get
        Set(ByVal Value As Boolean)
            lblLocator.Visible = Value
            txtLocator.Visible = Value
            ' Clearing the text raises TextChanged, but LocatorTextChangedHandler forwards it only
            ' when a TextBox on this form has focus.
            txtLocator.Text = ""
        End Set
    End Property

    Public Property DocumentVisible() As Boolean
        Get
            Return btnDocument.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnDocument.Visible = Value
            btnDocument.Enabled = Value
        End Set
    End Property

    Public Property RefreshVisible() As Boolean
        Get
            Return btnRefresh.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnRefresh.Visible = Value
            btnRefresh.Enabled = Value
        End Set
    End Property

    Public Property CardVisible() As Boolean
        Get
            Return btnCard.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnCard.Visible = Value
        End Set
    End Property

    Public ReadOnly Property SyncProgressBar() As Priderex.Control.SyncProgressBar
        Get
            Return barSyncProgressBar
        End Get
    End Property

    Public ReadOnly Property SyncProgressPanel() As Panel
        Get
            Return panSyncProgressBar
        End Get
    End Property

#End Region

#Region "Methods"

    Public Sub Insert()
        If InsertFunc IsNot Nothing Then
            InsertFunc.Invoke()
        End If
    End Sub

    Public Sub Change()
        If ChangeFunc IsNot Nothing Then
            ChangeFunc.Invoke()
        End If
    End Sub

    Public Sub Delete()
        If DeleteFunc IsNot Nothing Then
            DeleteFunc.Invoke()
        End If
    End Sub

    Public Sub Print()
        If PrintFunc IsNot Nothing Then
            PrintFunc.Invoke()
        End If
    End Sub

    Public Sub Search()
        If SearchFunc IsNot Nothing Then
            SearchFunc.Invoke()
        End If
    End Sub

    ''' <summary>
    ''' Overwrites all five delegates at once. Passing Nothing for one turns that action into a
    ''' no-op rather than an error.
    ''' </summary>
    Public Sub SetHandlers(ByVal insertFunc As HandlerFunc, ByVal changeFunc As HandlerFunc, ByVal deleteFunc As HandlerFunc, ByVal printFunc As HandlerFunc, ByVal searchFunc As HandlerFunc)
        Me.InsertFunc = insertFunc
        Me.ChangeFunc = changeFunc
        Me.DeleteFunc = deleteFunc
        Me.PrintFunc = printFunc
        Me.SearchFunc = searchFunc
    End Sub

    ''' <summary>
    ''' The calendar's search action is its SearchTermin method.
    ''' </summary>
    Public Sub SetHandlers(ByVal form As CalendarForm)
        SetHandlers(AddressOf form.Insert, AddressOf form.Change, AddressOf form.Delete, AddressOf form.Print, AddressOf form.SearchTermin)
    End Sub

    ''' <summary>
    ''' Insert, change, delete and print go to the grid, but search comes from the caller, since the
    ''' grid supplies no search handler here.
    ''' </summary>
    Public Sub SetHandlers(ByVal grid As GridBase, ByVal searchFunc As HandlerFunc)
        SetHandlers(AddressOf grid.OnInsert, AddressOf grid.OnChange, AddressOf grid.OnDelete, AddressOf grid.OnPrint, searchFunc)
    End Sub

    Public Sub Document()
        RaiseEvent DocumentClicked()
    End Sub

    Public Sub RefreshCalendar()
        RaiseEvent RefreshCalendarClicked()
    End Sub

    Public Sub Card()
        RaiseEvent CardClicked()
    End Sub

    ''' <summary>
    ''' Status "I" shows the button as "Aktivieren" with image 11, but only while the button is
    ''' visible. Any other status, or a hidden button, resets it to "Deaktivieren" with image 10.
    ''' </summary>
    Public Sub ItemStatusChanged(ByVal status As String)
        If btnDeactivate.Visible AndAlso status = "I" Then
            Me.btnDeactivate.Text = "&Aktivieren"
            btnDeactivate.ToolTipText = "Aktivieren"
            btnDeactivate.ImageIndex = 11
        Else
            Me.btnDeactivate.Text = "&Deaktivieren"
            btnDeactivate.ToolTipText = "Deaktivieren"
            btnDeactivate.ImageIndex = 10
        End If
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' DeactivateClicked is raised for both image 10 and image 11, so subscribers must check the
    ''' item status themselves to tell activate from deactivate.
    ''' </summary>
    Public Event DeactivateClicked()
    Public Event PreviewClicked()
    Public Event LogoutClicked()
    Public Event LocatorChanged(ByVal text As String)
    Public Event DocumentClicked()
    Public Event RefreshCalendarClicked()
    Public Event CardClicked()

#End Region

#Region "Event Handler"

    Private Sub CommandButtonClickHandler(ByVal sender As Object, ByVal e As DotNetToolbarItemClickEventArgs) Handles barToolBar.ButtonClick
        ' Only an InvalidCastException from a clicked item that is not a button item (such as the
        ' locator text box) is swallowed. Exceptions thrown by handlers or subscribers still
        ' propagate.
        Try
            ' The image index picks the action. For example, a button with image 4 calls Print,
            ' which runs PrintFunc if it is set. Index 3 goes to OnHelp, and an index outside 0–11
            ' does nothing.
            Select Case CType(e.Button, DotNetToolbarButtonItem).ImageIndex
                Case 0
                    Insert()
                    Exit Select
                Case 1
                    Change()
                    Exit Select
                Case 2
                    Delete()
                    Exit Select
                Case 3
                    OnHelp()
                    Exit Select
                Case 4
                    Print()
                    Exit Select
                Case 5
                    Search()
                    Exit Select
                Case 6
                    RaiseEvent LogoutClicked()
                    Exit Select
                Case 7
                    RaiseEvent DocumentClicked()
                    Exit Select
                Case 8
                    RaiseEvent RefreshCalendarClicked()
                    Exit Select
                Case 9
                    RaiseEvent CardClicked()
                    Exit Select
                Case 10, 11
                    RaiseEvent DeactivateClicked()
                    Exit Select
            End Select
        Catch ex As InvalidCastException When Not TypeOf e.Button Is DotNetToolbarButtonItem
        End Try
    End Sub

    Private Sub LocatorTextChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles txtLocator.TextChanged
        ' This forwards only changes made while a text box on this form has focus, so programmatic
        ' changes such as the clear in LocatorVisible do not raise LocatorChanged.
        If TypeOf ActiveControl Is TextBox AndAlso ActiveControl.FindForm Is Me Then
            RaiseEvent LocatorChanged(txtLocator.Text)
        End If
    End Sub

#End Region

End Class
