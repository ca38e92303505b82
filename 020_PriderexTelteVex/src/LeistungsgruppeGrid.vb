''' <summary>
''' Lists ST_LEISTUNGSGRUPPE rows on top of GridBase, which gets its table, prefix, status column
''' and edit rights from the constructor. Fill queries through dbcSelect using the current user and
''' login time, and binds the result only when the query reports no errors. Printing runs through a
''' report chooser and then a viewer. Layouts are loaded and saved per control name.
''' </summary>
Public Class LeistungsgruppeGrid
    Inherits Control.GridBase

#Region " Constructor "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Text = Config.Config.Leistungsgruppe.S1 & " auswählen"
        GridControl = grdLeistungsgruppe
        TableName = "ST_LEISTUNGSGRUPPE"
        TablePrefix = "LGR"
        StatusMember = "LGR_STATUS"
        EditRights = "K"
    End Sub

#End Region

#Region " Methods "

    Public Overrides Sub Fill()

        Dim dstMain As New DataSet
        dbcSelect.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        ' The deleted-rows filter comes from the per-user setting only when there is no caller;
        ' otherwise @deleted keeps its current value.
        If Caller Is Nothing Then
            ' An empty user name leaves the configured setting name unchanged.
            If Common.DbConnection.UserName > "" Then
                setShowDeleted.SettingName = "ShowDeleted." & Common.DbConnection.UserName
            End If
            setShowDeleted.Read()
            dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
        End If
        dbcSelect.Fill(dstMain)
        ' On a failed query, the grid keeps its previous DataSource.
        If Not dbcSelect.HasErrors Then
            grdLeistungsgruppe.DataSource = dstMain
        End If

    End Sub

    Public Overrides Function GetDialog() As Control.DialogBase

        Return New LeistungsgruppeDialog

    End Function

    Protected Overrides Function LoadLayout() As String

        Return Database.DbLayout.LoadLayout(Name)

    End Function

    Public Overrides Sub OnPrintReport()
        Using dlg As New ReportGrid()
            dlg.ReportBereich = "Leistungsgruppen"
            dlg.Caller = Me
            If dlg.ShowDialog() = DialogResult.OK Then
                Print(dlg.ReportName)
            End If
        End Using
    End Sub

    Public Overrides Sub Print(Optional ByVal reportName As String = "")

        ' An empty name, the default, falls back to the standard report.
        If reportName = "" Then
            reportName = "leistungsgruppen.rpx"
        End If
        Dim dlg As New ReportViewer()
        With dlg
            .Text &= " - " & Config.Config.Leistungsgruppe.P1
            .ReportName = reportName
            .Parameters.Add("@BEN_KURZ", Common.DbConnection.UserName)
            .Parameters.Add("@ANM_ZEIT", Common.DbConnection.LoginTime.ToString())
            ' The viewer is shown non-modally, so it is not disposed here.
            .Show()
        End With

    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)

        Database.DbLayout.SaveLayout(Name, xml)

    End Sub

#End Region

End Class
