' Shows calendar records from table ST_KALENDER in a grid and lets the user print them. Fill
' queries the data with the current user name and login time. When the grid has no Caller, it also
' passes the user's show-deleted setting. OnPrintReport lets the user pick a report and then calls
' Print, which opens a viewer with the same user parameters. Grid layouts are stored under the
' control's Name.
Imports Priderex.Common
Imports Priderex.Control
Imports System.Windows.Forms
Imports Priderex.TelteVex.Database
Public Class KalenderGrid

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Initialisiert das GridControl
        Me.GridControl = Me.grdKalender

        'Die TabellenParameter werden hier eigegeben
        Me.TableName = "ST_KALENDER"
        Me.TablePrefix = "KAL"
        Me.StatusMember = "KAL_STATUS"
        Me.EditRights = "K"

    End Sub

#End Region

#Region " Form Methods "
    ''' <summary>
    ''' Grid füllen
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Fill()

        ' Daten aus der Datenbank holen
        Dim ds As New DataSet

        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        If Caller Is Nothing Then
            ' A non-empty user name gives a per-user setting key; otherwise the setting name stays
            ' unchanged.
            If DbConnection.UserName > "" Then
                setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            End If

            setShowDeleted.Read()
            ' Only set without a Caller; otherwise the parameter keeps its earlier value.
            dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
        End If

        dbcSelect.Fill(ds)

        ' On query errors the grid keeps its previous data source.
        If Not dbcSelect.HasErrors Then
            grdKalender.DataSource = ds
        End If

    End Sub

    Public Overrides Function GetDialog() As DialogBase

        Return New KalenderDialog()

    End Function

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function

    Public Overrides Sub OnPrintReport()

        Dim reportGrid As New ReportGrid()

        ' Report Parameter definieren
        reportGrid.ReportBereich = "Kalender"
        reportGrid.Caller = Me

        ' Wenn 'ok' in der Druckvorwahl
        If reportGrid.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Print(reportGrid.ReportName)
        End If

    End Sub

    Public Overrides Sub Print(Optional ByVal reportName As String = "")

        ' An empty name, including the default, falls back to kalender.rpx.
        If reportName = "" Then
            reportName = "kalender.rpx"
        End If

        Dim rptViewer As New ReportViewer
        With rptViewer
            .Text = .Text & " - Kalender"
            .ReportName = reportName
            .Parameters.Add("@BEN_KURZ", DbConnection.UserName)
            ' The login time is passed as text.
            .Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString())
            .Show()
        End With

    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub

#End Region

End Class
