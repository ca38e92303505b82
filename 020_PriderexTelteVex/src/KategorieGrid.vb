' Shows category records in a grid window and ties them into the base grid form's editing,
' printing and layout storage. Setting Mandant looks up that client's IK, which Fill then passes
' as the @ik filter together with the current user, the login time and, when no caller is set, the
' stored show-deleted choice. OnPrintReport lets the user pick a report and passes its name to
' Print.
Imports Priderex.Common
Imports Priderex.TelteVex.Database


Public Class KategorieGrid

    ''' <summary>
    ''' DBNull.Value, not Nothing, is the no-client value that the Mandant setter tests for.
    ''' </summary>
    Private m_Mandant As Object = DBNull.Value
    Private m_MandantIK As String

    Public Sub New()

        MyBase.New()

        'Dieser Aufruf ist für den Windows Form Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = Config.Config.Kategorie.S1 & " auswählen"
        Me.GridControl = Me.grdKategorie
        Me.TableName = "ST_KATEGORIE"
        Me.TablePrefix = "KAT"
        Me.StatusMember = "KAT_STATUS"
        Me.EditRights = "K"

    End Sub

    Public Property Mandant As Object
        Get
            Return m_Mandant
        End Get
        Set(ByVal Value As Object)
            m_Mandant = Value
            ' Each non-null assignment shows ": " and the IK after the base caption. While no
            ' non-null client is set, m_MandantIK stays Nothing and is passed to @ik as such.
            If m_Mandant IsNot DBNull.Value Then
                m_MandantIK = ReadString(
                    DbCommand.ExecuteScalar("select MAN_IK from ST_MANDANT where MAN_ID = " &
                        Write(m_Mandant), True))
                Me.Text = Config.Config.Kategorie.S1 & " auswählen" & ": " + m_MandantIK
            Else
                m_MandantIK = Nothing
                Me.Text = Config.Config.Kategorie.S1 & " auswählen"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Groups rows by client name only when more than one active client exists. Otherwise it hides
    ''' that column.
    ''' </summary>
    Public Overrides Sub Fill()

        ' Spalte mit Mandantenname ausblenden, wenn nur ein Mandant
        Dim nMandants As Integer =
             ReadInteger(DbCommand.ExecuteScalar("select count(1) from ST_MANDANT where MAN_STATUS = 'A'", True))
        Dim colMan As Janus.Windows.GridEX.GridEXColumn = grdKategorie.RootTable.Columns("MandantName")
        If nMandants > 1 Then
            ' The group is added only when none exists, so repeated Fill calls do not stack
            ' duplicate groupings.
            If grdKategorie.RootTable.Groups.Count = 0 Then
                Dim gridGroup As New Janus.Windows.GridEX.GridEXGroup(colMan)
                colMan.Visible = True
                grdKategorie.RootTable.Groups.Add(gridGroup)
            End If
        Else
            colMan.Visible = False
        End If

        Dim dsKategorie As New DataSet
        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' With a caller set, @deleted keeps whatever value it already holds. Without one, it is
        ' read from a per-user setting, or from the default setting name when the user name is
        ' empty.
        If Me.Caller Is Nothing Then
            If DbConnection.UserName > "" Then setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            setShowDeleted.Read()
            dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean
        End If
        dbcSelect.GetParameter("@ik").Value = m_MandantIK
        dbcSelect.Fill(dsKategorie)
        ' On query errors the grid keeps its previous data source.
        If Not dbcSelect.HasErrors Then
            grdKategorie.DataSource = dsKategorie
        End If
    End Sub

    Public Overrides Function GetDialog() As Control.DialogBase
        Return New KategorieDialog()
    End Function

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Public Overrides Sub OnPrintReport()
        Dim dlgReport As New ReportGrid
        dlgReport.ReportBereich = "Kategorien"
        dlgReport.Caller = Me
        If dlgReport.ShowDialog = DialogResult.OK Then
            Me.Print(dlgReport.ReportName)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its ReportName has been read.
        dlgReport.Dispose()
    End Sub

    Public Overrides Sub Print(Optional ByVal reportName As String = "")
        ' An empty name falls back to the default category report, for example when Print is
        ' called directly.
        If reportName = "" Then
            reportName = "kategorien.rpx"
        End If
        Dim preview As New ReportViewer
        preview.Text &= " - Kategorien"
        preview.ReportName = reportName
        preview.Parameters.Add("@BEN_KURZ", DbConnection.UserName)
        preview.Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)
        preview.Show()
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        ' Stored under the form's Name, the same key LoadLayout reads.
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

End Class
