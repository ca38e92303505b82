' A tariff grid over ST_TARIF that can be narrowed to one client: setting Mandant looks up that
' client's IK, shows it in the title, and Fill passes it as the @ik query parameter. Fill groups
' rows by MAN_IK only when more than one active client exists. It then loads a DataSet using the
' current user and login time, and binds it only if the query reported no errors. Printing goes
' from the ReportGrid picker to a ReportViewer, and the grid layout is stored under the control's
' Name.
Imports Priderex.Common

Public Class TarifGrid

    Private m_Mandant As Object = System.DBNull.Value
    Private m_MandantIK As String

    Public Property Mandant As Object
        Get
            Return m_Mandant
        End Get
        Set
            ' Strips the previously appended IK suffix so repeated assignments don't pile up. For
            ' example, a title ending in ": 4711" with IK "4711" loses its last 4 + 2 = 6
            ' characters.
            If m_MandantIK IsNot Nothing AndAlso Me.Text.EndsWith(": " & m_MandantIK) Then
                Me.Text = Me.Text.Substring(0, Me.Text.Length - m_MandantIK.Length - 2)
            End If
            m_Mandant = Value
            If m_Mandant IsNot DBNull.Value Then
                m_MandantIK = DataConvert.ReadString(DbCommand.ExecuteScalar("select MAN_IK from ST_MANDANT where MAN_ID = " & DataConvert.Write(m_Mandant), True))
                Me.Text = Me.Text & ": " & m_MandantIK
            Else
                ' Clearing the IK means Fill sends Nothing for @ik, and the next assignment has no
                ' suffix to strip.
                m_MandantIK = Nothing
            End If
        End Set
    End Property

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        GridControl = grdTarif

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        TableName = "ST_TARIF"
        TablePrefix = "TAR"
        StatusMember = "TAR_STATUS"
        EditRights = "K"
    End Sub

    Public Overrides Sub Fill()
        ' The number of active clients decides whether the MAN_IK column is grouped and shown, or
        ' ungrouped and hidden.
        Dim c As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(1) from ST_MANDANT where MAN_STATUS = 'A'", True))
        Dim col As Janus.Windows.GridEX.GridEXColumn = grdTarif.RootTable.Columns("MAN_IK")
        If c > 1 Then
            ' Adds the group only when no groups exist, so refilling never adds it twice.
            If grdTarif.RootTable.Groups.Count = 0 Then
                Dim gridEXGroup1 As New Janus.Windows.GridEX.GridEXGroup(col)
                col.Visible = True
                grdTarif.RootTable.Groups.Add(gridEXGroup1)
            End If
        Else
            ' Walks backwards so RemoveAt doesn't shift entries that haven't been checked yet.
            For i As Integer = grdTarif.RootTable.Groups.Count - 1 To 0 Step -1
                If grdTarif.RootTable.Groups(i).Column Is col Then grdTarif.RootTable.Groups.RemoveAt(i)
            Next
            col.Visible = False
        End If

        Dim ds As New DataSet

        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        ' With a Caller set, @deleted keeps whatever value it already had.
        If Caller Is Nothing Then
            If DbConnection.UserName > "" Then
                ' Makes the show-deleted setting per user, but only when a user name is present.
                setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            End If
            setShowDeleted.Read()
            dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
        End If
        dbcSelect.GetParameter("@ik").Value = m_MandantIK

        dbcSelect.Fill(ds)
        ' On errors the grid keeps its previous data.
        If Not dbcSelect.HasErrors Then
            grdTarif.DataSource = ds
        End If
    End Sub

    Public Overrides Function GetDialog() As Control.DialogBase
        Return New TarifDialog
    End Function

    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Name)
    End Function

    Public Overrides Sub OnPrintReport()
        Dim dlg As New ReportGrid
        dlg.ReportBereich = "Tarife"
        dlg.Caller = Me
        If dlg.ShowDialog = DialogResult.OK Then
            Print(dlg.ReportName)
        End If
    End Sub

    Public Overrides Sub Print(Optional ByVal reportName As String = "")
        ' An empty name falls back to the default report file.
        If reportName = "" Then reportName = "tarife.rpx"
        Dim Viewer As New ReportViewer
        With Viewer
            .Text &= " - Tarife"
            .ReportName = reportName
            .Parameters.Add("@BEN_KURZ", DbConnection.UserName)
            .Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)
            .Show()
        End With
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        ' Saves under the same Name key that LoadLayout reads.
        Database.DbLayout.SaveLayout(Name, xml)
    End Sub
End Class
