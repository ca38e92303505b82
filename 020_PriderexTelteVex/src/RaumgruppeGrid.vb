' Shows the rows of table ST_RAUMGRUPPE in a grid and prints them. Fill passes the current user
' name and login time to the dbcSelect query. When the grid is opened without a Caller, a per-user
' setting also decides whether deleted rows are included. OnPrintReport lets the user pick a
' template through ReportGrid for the area "Raumgruppen" and then hands the chosen name to Print.
' Grid layout is stored and reloaded through DbLayout under the form's Name.
Imports Priderex.Common
Imports Priderex.TelteVex.Database

Public Class RaumgruppeGrid
    Inherits Priderex.Control.GridBase

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        GridControl = grdRaumgruppe

        TableName = "ST_RAUMGRUPPE"
        TablePrefix = "RGR"
        StatusMember = "RGR_STATUS"
        EditRights = "K"
    End Sub

    Public Overrides Sub Fill()
        Dim dst As DataSet = New DataSet()
        Dim anmZeit As Date = DbConnection.LoginTime
        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = anmZeit

        ' The deleted-rows flag is only taken from the setting when the grid is opened on its own;
        ' with a Caller, @deleted keeps its earlier value.
        If Me.Caller Is Nothing Then
            ' With an empty user name the setting keeps its designer name, so all such sessions
            ' share one setting.
            If DbConnection.UserName > "" Then
                setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            End If
            setShowDeleted.Read()
            dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
        End If

        dbcSelect.Fill(dst)

        ' On a query error the grid keeps its previous data source.
        If Not dbcSelect.HasErrors Then
            grdRaumgruppe.DataSource = dst
        End If
    End Sub

    Public Overrides Function GetDialog() As Priderex.Control.DialogBase
        Return New RaumgruppeDialog
    End Function

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Public Overrides Sub OnPrintReport()
        Dim dlg As New ReportGrid
        dlg.ReportBereich = "Raumgruppen"
        dlg.Caller = Me
        ' ReportName is the value ReportGrid stored when a row was selected there.
        If dlg.ShowDialog() = DialogResult.OK Then
            Print(dlg.ReportName)
        End If
    End Sub

    Public Overrides Sub Print(Optional ByVal reportName As String = "")
        ' A call without a name, as from the base class, falls back to the default template.
        If reportName = "" Then reportName = "raumgruppen.rpx"
        Dim viewer As New ReportViewer
        viewer.Text &= " - Raumgruppen"
        viewer.ReportName = reportName
        viewer.Parameters.Add("@BEN_KURZ", DbConnection.UserName)
        ' The login time goes to the report as text, while Fill passes it to the query as a Date.
        viewer.Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)
        viewer.Show()
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub
End Class
