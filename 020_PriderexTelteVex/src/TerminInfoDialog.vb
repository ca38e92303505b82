''' <summary>
''' Anzeige der gebuchten Termine beim Einfügen in den Kalender.
''' </summary>
Public Class TerminInfoDialog
    Public Sub New()
        InitializeComponent()
        grdTermin.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
    End Sub

    ''' <summary>
    ''' Text anzeigen.
    ''' </summary>
    Public Property DialogText() As String
        Get
            Return lblPrompt.Text
        End Get
        Set(ByVal value As String)
            lblPrompt.Text = value
        End Set
    End Property

    ''' <summary>
    ''' TER_GUID des Termins anzeigen
    ''' </summary>
    Public Property Guid As Object

    ''' <summary>
    ''' TER_ID des Termins anzeigen
    ''' </summary>
    Public Property Id As Object

    Public Overloads Overrides Sub Fill()
        ' Cleared first so a repeated Fill does not add to the rows of an earlier load.
        dtsTermin.Clear()
        ' Guid takes precedence over Id. The parameter not used is reset to Nothing.
        If Guid Is Nothing Then
            dbcTermin.GetParameter("@ter_id").ValueObject = Id
            dbcTermin.GetParameter("@ter_guid").ValueObject = Nothing
        Else
            dbcTermin.GetParameter("@ter_guid").ValueObject = Guid
            dbcTermin.GetParameter("@ter_id").ValueObject = Nothing
        End If
        dbcTermin.Fill(dtsTermin.DataSet)
        ' On errors the grid stays unbound.
        If Not dbcTermin.HasErrors Then
            grdTermin.DataSource = dtsTermin.DataSet
            grdTermin.SelectFirst()
        End If
    End Sub

    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Name, xml)
    End Sub

    ''' <summary>
    ''' Without matching rows the form is never shown, yet OK is returned as on confirmation, and
    ''' the calendar is not refreshed.
    ''' </summary>
    Public Overloads Overrides Function ShowDialog() As System.Windows.Forms.DialogResult
        Fill()
        If dtsTermin.Rows.Count = 0 Then
            Return System.Windows.Forms.DialogResult.OK
        End If
        Return MyBase.ShowDialog()
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'Klick auf OK. => TerminInfo wird geschlossen
        MainModule.MainWindow.RefreshKalender()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub
End Class
