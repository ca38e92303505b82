' Grid form for the ST_GRUPPE table. Fill queries it with the current user, login time and the
' ShowDeleted setting, binds the result to grdGruppe and caches DataSets in DataSetFactory, one of
' them under "GruppeUnique". OnPrintReport lets the user choose a report and passes its name to
' Print, which opens a ReportViewer. The toolbar appointment button, Alt+T and the context menu
' entry all raise AppointmentCreate for the host to handle.
Imports Priderex.TelteVex.Database
Imports Priderex.Control
Imports Priderex.Common
Imports System.Windows.Forms

Public Class GruppeTask

    Inherits GridBase

    Sub New()

        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.Text = "Aufgaben Gruppen"

        'ControlBase Properties
        Me.GridControl = grdGruppe

        'GridBase Properties
        Me.TableName = "ST_GRUPPE"
        Me.TablePrefix = "GRU"
        Me.StatusMember = "GRU_STATUS"
        Me.EditRights = "G"

        'overlapped toolbar buttons
        barCommand.Buttons.Remove(btnSelect)
        barCommand.Buttons.Remove(btnChange)
        barCommand.Buttons.Remove(btnDelete)
        barCommand.Buttons.Remove(btnHelp)
        barCommand.Buttons.Remove(btnPrint)
        barCommand.Buttons.Remove(lblSearch)
        panBar.Visible = True

    End Sub

#Region " ControlBase overrides properties "

    Public Overrides Property Caller() As System.Windows.Forms.Control
        Get
            Return MyBase.Caller
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            MyBase.Caller = Value
            ' Assigning a caller shows the command bar again, even if something hid it after
            ' construction.
            panBar.Visible = True
        End Set
    End Property

#End Region

#Region " ControlBase overrided methods "

    Public Overrides Sub Fill()

        Dim da As DataSet = New DataSet()

        ' The select command gets the current user and login time, and every later Fill on this
        ' command reuses them.
        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        ' The setting name is made per user only when a user name exists. Otherwise the default
        ' name set on setShowDeleted is read.
        If DbConnection.UserName > "" Then
            setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
        End If
        setShowDeleted.Read()

        dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean
        dbcSelect.GetParameter("@closed").ValueObject = False
        dbcSelect.Fill(da)

        ' If the first query fails, the grid keeps its old data and no cache entry changes.
        If Not dbcSelect.HasErrors Then
            'globale Daten für Benutzer speichern
            If setShowDeleted.GetBoolean = False Then
                ' immer neu aufbauen
                DataSetFactory.Set(Me.TableName, Me.Name, da)
            ElseIf DataSetFactory.Get(Me.TableName, Me.Name) Is Nothing = True Then
                'einmal einlesen und als DataSet aufbewahren
                Dim da1 As DataSet = New DataSet()
                dbcSelect.GetParameter("@deleted").ValueObject = False
                dbcSelect.Fill(da1)
                If Not dbcSelect.HasErrors Then
                    DataSetFactory.Set(Me.TableName, Me.Name, da1)
                End If
            End If
            ' The grid shows the first result, which includes deleted rows when ShowDeleted is on.
            grdGruppe.DataSource = da

            ' Daten für GruppeUnique einlesen
            da = New DataSet()
            ' Closed groups are added for the GruppeUnique set. @deleted follows the ShowDeleted
            ' setting.
            dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean
            ' This third query reuses the command, so @deleted has to be set back from the setting
            ' after the cache query changed it.
            dbcSelect.GetParameter("@closed").ValueObject = True
            dbcSelect.Fill(da)
            If Not dbcSelect.HasErrors Then
                DataSetFactory.Set("GruppeUnique", Me.Name, da)
            End If
        End If

    End Sub

    Public Overrides Function GetDialog() As DialogBase

        Return New GruppeDialog

    End Function

    Protected Overrides Function LoadLayout() As String

        Return DbLayout.LoadLayout(Me.Name)

    End Function

    Public Overrides Sub OnPrintReport()

        Dim wdlReport As New ReportGrid
        wdlReport.ReportBereich = "Gruppen"
        wdlReport.Caller = Me
        If wdlReport.ShowDialog() = DialogResult.OK Then
            Me.Print(wdlReport.ReportName)
        End If
        ' The dialog is disposed whatever the result. The report name is read from it before
        ' disposal.
        wdlReport.Dispose()

    End Sub

    Public Overrides Sub Print(Optional ByVal reportName As String = "")

        ' With no report chosen, the default "gruppen.rpx" is used.
        If reportName = "" Then
            reportName = "gruppen.rpx"
        End If

        Dim wdlPreview As New ReportViewer
        With wdlPreview
            .Text += " - Gruppen"
            .ReportName = reportName
            .Parameters.Add("@BEN_KURZ", DbConnection.UserName)
            .Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString())
            .Show()
        End With

    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)

        DbLayout.SaveLayout(Me.Name, xml)

    End Sub

#End Region

    Public Event AppointmentCreate()

#Region " ControlBase overrided methods "

    ''' <summary>
    ''' Process Alt-key shortcut
    ''' </summary>
    ''' <param name="charCode"></param>
    ''' <returns>key processed?</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean

        ' The test needs Alt alone, so Alt+Shift+T does not match, and only the lowercase "t" is
        ' handled.
        If ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "t"c
                    ' The shortcut goes through the toolbar handler as a click on btnTermin, so it
                    ' acts exactly like the button.
                    CommandButtonClickHandler(Me, New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnTermin))
                    Return True
            End Select
        End If

        Return MyBase.ProcessDialogChar(charCode)

    End Function

    ''' <summary>
    ''' process command buttons and alt-key shortcuts
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CommandButtonClickHandler(ByVal sender As Object,
        ByVal e As DotNetWidgets.DotNetToolbarItemClickEventArgs) _
        Handles barCommand.ButtonClick

        Try

            ' Buttons are told apart by ImageIndex, and 6 is the appointment button. An item that
            ' is not a DotNetToolbarButtonItem fails the cast and is ignored.
            Select Case CType(e.Button, DotNetWidgets.DotNetToolbarButtonItem).ImageIndex
                Case 6 'btnTermin
                    RaiseEvent AppointmentCreate()
            End Select

        Catch InvalidCastException As InvalidCastException


        End Try

    End Sub

    ''' <summary>
    ''' process context menu appointment
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub ContextMenuTerminHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menTermin.Click
        RaiseEvent AppointmentCreate()
    End Sub

#End Region

End Class
