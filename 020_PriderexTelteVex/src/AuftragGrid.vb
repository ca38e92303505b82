''' <summary>
''' Shows a selectable grid of order records from ST_AUFTRAG and wraps the GridBase insert, change,
''' delete, print and layout operations around it. Fill counts the active mandants to decide whether
''' to group rows by mandant, then passes the current user, login time, closed flag and, in the main
''' application only, a per-user show-deleted setting to the select command. Each successful Insert,
''' Change, Delete or Fill calls MainWindow.RefreshAuftragTask so the main window stays in step with
''' the grid.
''' </summary>
Public Class AuftragGrid
    Inherits Priderex.Control.GridBase


    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.Text = Config.Config.Auftrag.S1 & " auswählen"
        grdAuftrag.RootTable.Columns("AUF_PAT_NAME").Caption = Config.Config.Patient.S1
        ' The base class settings must follow InitializeComponent, because grdAuftrag exists only
        ' after it runs.
        Me.GridControl = grdAuftrag
        Me.TableName = "ST_AUFTRAG"
        Me.TablePrefix = "AUF"
        Me.StatusMember = "AUF_STATUS"
        Me.EditRights = "V"
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Property Closed() As Boolean
        Get
            Return m_Closed
        End Get
        Set(ByVal Value As Boolean)
            m_Closed = Value
        End Set
    End Property

    Private m_Closed As Boolean = True

    Public Overrides Function Change() As System.Windows.Forms.DialogResult
        Dim result As DialogResult
        result = MyBase.Change()
        ' The main window is refreshed only when the edit dialog was confirmed with OK.
        If result = DialogResult.OK Then
            MainWindow.RefreshAuftragTask()
        End If
        Return result
    End Function

    Public Overrides Function Delete() As Boolean
        If Not CheckRights(True) Then Return False
        Dim m_auftragDeleted As Boolean = True
        Dim m_refresh As Boolean = False
        ' Several selected rows are deleted one by one through a single dialog. A single selection
        ' uses the base class path, which does its own prompting.
        If Me.grdAuftrag.SelectedItems.Count > 1 Then
            Dim al As New ArrayList
            For i As Integer = 0 To Me.grdAuftrag.SelectedItems.Count - 1
                Dim item As Janus.Windows.GridEX.GridEXSelectedItem
                item = Me.grdAuftrag.SelectedItems(i)
                ' Only record rows contribute IDs, so selected group header rows are skipped.
                If item.RowType = Janus.Windows.GridEX.RowType.Record Then
                    al.Add(item.GetRow.GetValue("AUF_ID"))
                End If
            Next
            If MessageBox.Show("Wollen Sie " & Config.Config.Auftrag.A4 & " ausgewählten " & Config.Config.Auftrag.P1 & " löschen?",
                                Config.Config.Auftrag.P1 & " löschen", MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Return False
            End If
            ' The selected text and row are captured before deleting, so Relocate can move the
            ' cursor back near the old position afterwards.
            Dim S As String = Me.grdAuftrag.SelectedText
            Dim R As Integer = Me.grdAuftrag.Row
            Dim Dialog As Control.DialogBase = GetDialog()
            Dialog.TopMost = Me.TopMost
            ' This is turned off because the one question above already confirmed the whole batch.
            Dialog.PromptOnDelete = False
            For Each IndexValue As Integer In al
                Dialog.IndexValue = IndexValue
                If Dialog.Delete Then
                    m_refresh = True
                End If
            Next
            ' The result is True if at least one delete succeeded. For example, with three IDs and
            ' only one success, it still returns True and relocates.
            m_auftragDeleted = m_refresh
            If m_refresh Then
                Relocate(S, R)
            End If
        Else
            m_auftragDeleted = MyBase.Delete()
            m_refresh = m_auftragDeleted
        End If
        If m_refresh Then
            MainWindow.RefreshAuftragTask()
        End If
        Return m_auftragDeleted
    End Function

    Public Overrides Sub Fill()

        ' With two or more active mandants, rows are grouped by MandantName. With one or none,
        ' that column is hidden.
        Dim mandantCount As Integer = Common.DataConvert.ReadInteger(Common.DbCommand.ExecuteScalar("select count(1) from ST_MANDANT where MAN_STATUS = 'A'", True))


        Dim column As Janus.Windows.GridEX.GridEXColumn = grdAuftrag.RootTable.Columns("MandantName")
        If mandantCount > 1 Then
            ' The group is added only when none exists, so repeated Fill calls do not stack
            ' groups.
            If grdAuftrag.RootTable.Groups.Count = 0 Then
                Dim g As New Janus.Windows.GridEX.GridEXGroup(column)
                column.Visible = True
                grdAuftrag.RootTable.Groups.Add(g)
            End If
        Else
            column.Visible = False
        End If

        Dim ds As DataSet

        ds = New Data.DataSet
        dbcSelect.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        ' @deleted is set only when the grid has no Caller. Otherwise the parameter keeps whatever
        ' value it already had.
        If Me.Caller Is Nothing Then
            ' nur in der Hauptanwendung die storno Verordnungen anzeigen
            If Common.DbConnection.UserName > "" Then
                setShowDeleted.SettingName = "ShowDeleted." & Common.DbConnection.UserName
            End If
            setShowDeleted.Read()
            dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
        End If
        dbcSelect.GetParameter("@closed").ValueObject = Closed
        dbcSelect.Fill(ds)
        ' On a failed query, the grid keeps its previous data and the main window is not
        ' refreshed.
        If Not dbcSelect.HasErrors Then
            grdAuftrag.DataSource = ds
            MainWindow.RefreshAuftragTask()
        End If

    End Sub

    Public Overrides Function GetDialog() As Control.DialogBase
        Dim dlg As New AuftragDialog
        Return dlg
    End Function

    Public Overrides Function Insert() As Object
        ' Insert is blocked only when the interface is active, order sync is on for the current
        ' mandant, the mode check applies, and setKarte is False. Nothing is returned, which is
        ' the same value that means no record was created.
        If XmlInterface.Active("default") AndAlso XmlInterface.SyncAuftrag(Database.Database.Mandant) Then
            If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                If Not setKarte.GetBoolean() Then
                    MessageBox.Show("Sie haben eine aktive Schnittstelle zu Starke Praxis." & vbCrLf &
                                    "Für eine reibungslose Kommunikation der beiden Programme nutzen Sie bitte Starke Praxis zur Eingabe neuer Verordnungen.",
                                    "Schnittstelle aktiv", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return Nothing
                End If
            End If
        End If
        Dim id As Object
        id = MyBase.Insert()
        If Not id Is Nothing Then
            MainWindow.RefreshAuftragTask()
        End If
        Return id
    End Function

    Protected Overrides Function LoadLayout() As String
        ' Layouts are stored under the form's Name, so each form has its own saved layout.
        Return Database.DbLayout.LoadLayout(Me.Name)
    End Function

    Public Overrides Sub OnPrintReport()
        Dim frm As New ReportGrid
        frm.ReportBereich = "Verordnungen"
        frm.Caller = Me
        ' Print runs only on OK. The chooser form is disposed in either case.
        If frm.ShowDialog() = DialogResult.OK Then
            Print(frm.ReportName)
        End If
        frm.Dispose()
    End Sub

    Public Overrides Sub Print(Optional reportName As String = "")
        Dim fv As ReportViewer
        If reportName = "" Then
            ' Without a name, the report file is built from the lower-cased plural caption plus
            ' ".rpx".
            reportName = Config.Config.Auftrag.P1.ToLower & ".rpx"
        End If
        fv = New ReportViewer
        fv.Text = fv.Text & " - " & Config.Config.Auftrag.P1
        fv.ReportName = reportName
        ' @CLOSED is always "1" here, whatever the Closed property holds.
        fv.Parameters.Add("@CLOSED", "1")
        fv.Parameters.Add("@BEN_KURZ", Common.DbConnection.UserName)
        fv.Parameters.Add("@ANM_ZEIT", Common.DbConnection.LoginTime.ToString)
        fv.Show()
    End Sub


    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Me.Name, xml)
    End Sub
End Class
