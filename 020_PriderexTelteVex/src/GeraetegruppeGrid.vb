' Shows the device groups table in a grid, setting the base grid's table name, prefix, status
' column and edit rights in the constructor. Fill loads rows through dbcSelect for the logged-in
' user and login time. The class supplies GeraetegruppeDialog as its dialog and prints either a
' report chosen in ReportGrid or a default one. Grid layouts are stored per form name through
' DbLayout.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

''' <summary>
''' Tabellenübersicht der Gerätegruppen
''' </summary>
Public Class GeraetegruppeGrid

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.GridControl = Me.grdGeraetegruppe

        Me.TableName = "ST_GERAETEGRUPPE"
        Me.TablePrefix = "GGR"
        Me.StatusMember = "GGR_STATUS"
        Me.EditRights = "K"

    End Sub

    Public Overrides Sub Fill()
        Dim objDataSet As New DataSet

        ' Parameter für die Select-Anweisung füllen
        Me.dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' The per-user show-deleted setting is read only when no Caller is set; otherwise @deleted
        ' is left untouched here.
        If Caller Is Nothing Then
            ' With an empty user name the setting keeps its current name instead of getting a user
            ' suffix.
            If DbConnection.UserName > "" Then
                Me.setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            End If
            Me.setShowDeleted.Read()
            Me.dbcSelect.GetParameter("@deleted").ValueObject = Me.setShowDeleted.GetBoolean
        End If
        Me.dbcSelect.Fill(objDataSet)
        ' If the query fails, the grid keeps its previous data source.
        If Me.dbcSelect.HasErrors = False Then
            Me.grdGeraetegruppe.DataSource = objDataSet
        End If

    End Sub

    Public Overrides Function GetDialog() As DialogBase
        Return New GeraetegruppeDialog
    End Function

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Public Overrides Sub OnPrintReport()
        Dim obj As New ReportGrid

        obj.ReportBereich = "Gerätegruppen"
        obj.Caller = Me
        If obj.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Print(obj.ReportName)
        End If
    End Sub

    Public Overrides Sub Print(Optional ByVal reportName As String = "")
        ' An empty name, as from the parameterless call, falls back to the default report file.
        If reportName = "" Then reportName = "gerätegruppen.rpx"

        Dim objReportViewer As New ReportViewer

        objReportViewer.Text &= " - Gerätegruppen"
        objReportViewer.ReportName = reportName
        objReportViewer.Parameters.Add("@BEN_KURZ", DbConnection.UserName)
        objReportViewer.Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)
        objReportViewer.Show()
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

End Class
