' Shows qualification records in a grid, optionally narrowed to one Berufsgruppe. Setting
' Berufsgruppe loads that group's name into the caption, and Fill passes the group, the current
' user, the login time and a per-user show-deleted setting to dbcSelect, then binds the result.
' New dialogs inherit the current group. Printing picks a report through ReportGrid, then opens it
' in ReportViewer.
Imports Priderex.TelteVex.Database
Imports Priderex.Common
Imports Priderex.Control
Imports Janus.Windows.GridEX
Public Class QualifikationGrid
    Inherits GridBase
    Private m_Berufsgruppe As Object = DBNull.Value
    Public Sub New()
        MyBase.New()
        'Das Form benötigt diesen Aufruf.
        InitializeComponent()
        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        GridControl = Me.grdQualifikation
        TableName = "ST_QUALIFIKATION"
        TablePrefix = "QUA"
        StatusMember = "QUA_STATUS"
        EditRights = "M"

    End Sub
    Public Property Berufsgruppe() As Object
        Get
            Return m_Berufsgruppe
        End Get
        Set(ByVal Value As Object)
            m_Berufsgruppe = Value
            ' The caption is built only here, so Caller must be set before Berufsgruppe for the
            ' selection wording to appear.
            If Me.Caller IsNot Nothing Then
                Me.Text = "Qualifikation auswählen"
            Else
                Me.Text = "Qualifikationen"
            End If
            ' DBNull means no group filter, and the caption keeps no suffix; Clear drops rows from
            ' a previously selected group.
            If m_Berufsgruppe IsNot DBNull.Value Then
                Me.dtsBerufsgruppe.Clear()
                Me.dbcBerufsgruppe.GetParameter("@id").ValueObject = m_Berufsgruppe
                Me.dbcBerufsgruppe.Fill(Me.dtsBerufsgruppe.DataSet)
                Text &= ": " & dtsBerufsgruppe.GetString("BER_NAME")
            End If
        End Set
    End Property



    Overrides Sub Fill()
        ' Grouping is removed once the grid is limited to a single group.
        If Not Me.Berufsgruppe Is DBNull.Value Then
            Me.grdQualifikation.RootTable.Groups.Clear()
        End If
        Dim dts As DataSet = New DataSet
        Me.dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' With a Caller, @deleted is not assigned here and keeps whatever value it already had.
        If Caller Is Nothing Then
            ' With an empty user name, the setting is read under its existing name.
            If DbConnection.UserName > "" Then setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            setShowDeleted.Read()
            Me.dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
        End If
        dbcSelect.GetParameter("@ber_id").ValueObject = Me.Berufsgruppe
        Me.dbcSelect.Fill(dts)
        ' On a query error the grid keeps its previous data.
        If Not dbcSelect.HasErrors Then
            Me.grdQualifikation.DataSource = dts
        End If
    End Sub

    Overrides Function GetDialog() As DialogBase
        Dim dlg As QualifikationDialog = New QualifikationDialog
        ' Records created from this grid start in the current group.
        dlg.Berufsgruppe = Me.Berufsgruppe
        Return dlg
    End Function

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function
    Overrides Sub OnPrintReport()
        Dim dlg As ReportGrid = New ReportGrid()
        dlg.ReportBereich = "Qualifikationen"
        dlg.Caller = Me
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Print(dlg.ReportName)
        End If
    End Sub

    Public Overrides Sub Print(Optional ByVal reportName As String = "")
        If reportName = "" Then
            reportName = "qualifikationen.rpx"
        End If
        Dim rpf As ReportViewer = New ReportViewer()
        With rpf
            .Text &= " - Qualifikationen"
            .ReportName = reportName
            .Parameters.Add("@BEN_KURZ", Priderex.Common.DbConnection.UserName)
            ' The login time is sent as text, formatted by the current culture.
            .Parameters.Add("@ANM_ZEIT", Priderex.Common.DbConnection.LoginTime.ToString())
            .Show()
        End With
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub


End Class
