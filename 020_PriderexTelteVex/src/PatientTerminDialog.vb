' Shows a patient's appointments that are not yet part of an order and lets the user copy them
' into the order set through Auftrag. ShowDialog runs Fill first and skips the window when nothing
' is found. Fill records the starting row count. Every successful copy removes a row, so the
' number copied is always the starting count minus the remaining rows. That number is checked
' against the order's target count, and the OK button uses it to decide whether to confirm.
Imports Priderex.Common
Imports Priderex.TelteVex.Config

Public Class PatientTerminDialog

#Region "Konstruktor"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = "Termine für neu" + Config.Auftrag.E4 + " " + Config.Auftrag.S4
        ' The wording pieces come from Config.Auftrag and Config.Patient, so grammar and nouns
        ' follow the configured terms rather than fixed text.
        Me.lblPrompt.Text = "Es sind bereits Termine ohne " + Config.Auftrag.S4 + " für dies" + Config.Patient.E4 + _
                " " + Config.Patient.S4 + " vorhanden. Klicken Sie auf Übernehmen, um einen Termin in " + _
                Config.Auftrag.A4 + " " + Config.Auftrag.S4 + " zu übernehmen."
        ' Rows can only leave this grid by being copied; the user cannot add new ones.
        Me.grdTermin.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False

    End Sub

#End Region

#Region "Öffentliche Member"

    ''' <summary>
    ''' Target number of appointments for the order, read from AUF_ANZAHL when Auftrag is set; it
    ''' stays -1 until then.
    ''' </summary>
    Private m_MaxCount As Integer = -1
    ''' <summary>
    ''' Row count right after a successful Fill, the baseline for counting copied rows.
    ''' </summary>
    Private m_OriginalCount As Integer = 0
    ''' <summary>
    ''' Once the user agrees to exceed the target, later copies skip the question.
    ''' </summary>
    Private m_Override As Boolean = False

    Public Property Auftrag() As Object
        Get
            Return Me.dbcTermin.GetParameter("@auf_id").ValueObject
        End Get
        Set(ByVal value As Object)
            Me.dbcTermin.GetParameter("@auf_id").ValueObject = value
            ' Setting Auftrag also reloads the target count, so set it before calling ShowDialog.
            m_MaxCount = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select AUF_ANZAHL from ST_AUFTRAG where AUF_ID = " + DataConvert.Write(value), True))
        End Set
    End Property

    Public Shared Property CheckAlleTerminierenProperty As Boolean
        Get
            Try
                Dim sWert = DataConvert.ReadString(DbCommand.ExecuteScalar("select AUS_WERT from ST_AUSWAHL where AUS_GRUPPE = 'XmlInterface' and AUS_NAME = 'CheckAlleTerminieren'", True))
                ' Any non-empty value goes through CBool; a value it cannot convert throws, is
                ' caught and falls through to True.
                If sWert > "" Then Return CBool(sWert)
            Catch
            End Try
            ' Defaults to True when the setting is missing, empty or unreadable.
            Return True
        End Get
        Set(Value As Boolean)
            Try
                ' Writes the setting through PRC_UPDATE_AUSWAHL under the current XmlInterface
                ' user; failures are silently ignored.
                Dim cmd = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_AUSWAHL") With {.HasResult = False}
                cmd.Parameters.Add(New DbParameter("@ben_kurz", XmlInterface.UserName))
                cmd.Parameters.Add(New DbParameter("@anm_zeit", XmlInterface.LoginTime))
                cmd.Parameters.Add(New DbParameter("@typ", 0))
                cmd.Parameters.Add(New DbParameter("@gruppe", "XmlInterface"))
                cmd.Parameters.Add(New DbParameter("@name", "CheckAlleTerminieren"))
                cmd.Parameters.Add(New DbParameter("@wert", Value))
                Dim textParam As New DbParameter("@text", GetType(String)) With {.BinaryText = True}
                cmd.Parameters.Add(textParam)
                cmd.ExecuteNonQuery()
            Catch
            End Try
        End Set
    End Property

    Public Overrides Sub Fill()
        CheckAlleTerminieren.Checked = CheckAlleTerminierenProperty
        Me.dtsTermin.Clear()

        Me.dbcTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.dbcTermin.Fill(Me.dtsTermin.DataSet)

        If Me.dbcTermin.HasErrors = False Then
            ' The baseline is only taken when the load succeeds; after a failed load it keeps its
            ' earlier value.
            m_OriginalCount = dtsTermin.Rows.Count
            Me.grdTermin.DataSource = Me.dtsTermin.DataSet
            Me.grdTermin.SelectFirst()
        End If

    End Sub

    Protected Overrides Function LoadLayout() As String

        Return Database.DbLayout.LoadLayout(Me.Name)

    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)

        Priderex.TelteVex.Database.DbLayout.SaveLayout(Me.Name, xml)

    End Sub

    Public Overrides Function ShowDialog() As System.Windows.Forms.DialogResult

        Me.Fill()

        ' With no candidate rows the dialog is never shown and the caller gets OK right away.
        If dtsTermin.Rows.Count = 0 Then

            Return DialogResult.OK

        Else

            Return MyBase.ShowDialog()

        End If

    End Function

#End Region

#Region "Dialog"

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click

        ' Example: target 3, baseline 5, 2 rows left gives 3 copied, 3 >= 3, so the user is asked
        ' before a fourth copy.
        If (m_OriginalCount - dtsTermin.Rows.Count) >= m_MaxCount AndAlso Not m_Override Then
            If (System.Windows.Forms.MessageBox.Show(Config.Auftrag.Full1 + " soll " + m_MaxCount.ToString + " Termine enthalten, Sie haben bereits " + (m_OriginalCount - dtsTermin.Rows.Count).ToString + " Termine übernommen." + vbCrLf + "Wollen Sie den Termin dennoch übernehmen?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes) Then Exit Sub
            m_Override = True
        End If

        ' The limit question comes before this check, so it can appear even when no row is
        ' selected.
        If Me.grdTermin.SelectedItems.Count = 0 Then Exit Sub

        Dim id As Object = Me.grdTermin.SelectedIndex
        Dim pat_id As Object = Me.grdTermin.SelectedItems(0).GetRow.Cells("TER_PAT_ID").Value

        Me.dbcUpdate.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        Me.dbcUpdate.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        Me.dbcUpdate.GetParameter("@id").ValueObject = id
        Me.dbcUpdate.GetParameter("@auf_id").ValueObject = Auftrag
        Me.dbcUpdate.GetParameter("@pat_id").ValueObject = pat_id
        Me.dbcUpdate.GetParameter("@changeStatus").ValueObject = Me.CheckAlleTerminieren.Checked
        ' The update receives the order, the patient and the checkbox state, which is passed as
        ' @changeStatus.
        Me.dbcUpdate.Execute()

        If Me.dbcUpdate.HasErrors = False Then
            ' The row is dropped locally only when the update succeeded, which keeps the copied
            ' count in step with the database.
            Me.dtsTermin.RemoveValue("TER_ID", id)
            Me.grdTermin.Refresh()
            Me.grdTermin.SelectFirst()
            Me.txtCount.Text = (m_OriginalCount - dtsTermin.Rows.Count).ToString
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Closing without copying anything needs confirmation; No leaves the dialog open.
        If dtsTermin.Rows.Count <> m_OriginalCount OrElse _
                (System.Windows.Forms.MessageBox.Show("Sie haben noch keinen Termin in " + Config.Auftrag.A4 + " " + Config.Auftrag.S4 + " übernommen. " + vbCrLf + "Wollen Sie " + Config.Auftrag.A1 + " " + Config.Auftrag.S1 + " speichern, ohne Termine zu übernehmen?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
            ' The checkbox state is saved and the calendar refreshed only on an accepted close.
            CheckAlleTerminierenProperty = CheckAlleTerminieren.Checked
            MainModule.MainWindow.RefreshKalender()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

#End Region

End Class
