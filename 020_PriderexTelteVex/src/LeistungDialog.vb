Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

''' <summary>
''' Edits a service (ST_LEISTUNG): short name, name, duration, preparation or follow-up, home
''' visit and the profession, room group and device group it needs; Reihenfolge ranks who gives
''' it. LeistungGrid opens it.
''' </summary>
Public Class LeistungDialog
    Inherits DialogBase

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        KurzChangedHandler(txtKurzname, Nothing)
        Me.StartControl = txtKurzname
    End Sub

    Private Sub FillCombos()
        cboBerufsgruppe.Fill()
        cboRaumgruppe.Fill()
        cboGeraetegruppe.Fill()
    End Sub

    Public Overrides Sub Create()
        FillCombos()
    End Sub

    Public Overrides Sub LoadDialog()
        FillCombos()
        dtsLeistung.Clear()
        ' LoadDialog fills the combos first, so they hold their items when the stored ids are then
        ' set as SelectedValue.
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsLeistung.DataSet)

        txtKurzname.Text = dtsLeistung.GetString("LEI_KURZ")
        txtName.Text = dtsLeistung.GetString("LEI_NAME")
        ' The stored duration is clamped to 0..numDauer.Maximum before it is shown; with a Maximum
        ' of 999, a stored 1500 shows as 999 and a stored -5 shows as 0.
        numDauer.Value = Math.Max(0, Math.Min(CInt(numDauer.Maximum), dtsLeistung.GetInteger("LEI_DAUER")))
        chkVorbereitung.Checked = dtsLeistung.GetBoolean("LEI_VORBEREITUNG")
        chkNachbereitung.Checked = dtsLeistung.GetBoolean("LEI_NACHBEREITUNG")
        chkHausbesuch.Checked = dtsLeistung.GetBoolean("LEI_HAUSBESUCH")
        cboBerufsgruppe.SelectedValue = dtsLeistung.GetValue("LEI_BER_ID")
        cboRaumgruppe.SelectedValue = dtsLeistung.GetValue("LEI_RGR_ID")
        cboGeraetegruppe.SelectedValue = dtsLeistung.GetValue("LEI_GGR_ID")
        ' This is called explicitly, so the caption follows the loaded short name even if
        ' TextChanged did not fire because the text was unchanged.
        KurzChangedHandler(txtKurzname, Nothing)
        ' Both buttons pass IndexValue on to their dialogs or inserts, so they are enabled here,
        ' once a saved service has been loaded.
        btnPrio.Enabled = True
        btnAddTarif.Enabled = True
        FillTarif()
    End Sub

    ''' <summary>The service's numbers per tariff (ST_TARIF_LEISTUNG).</summary>
    Private Sub FillTarif()
        ' Each call binds a new DataSet, so after AddTarifHandler inserts a number, the grid shows
        ' the reloaded list.
        Dim ds As New DataSet
        dbcTarif.GetParameter("@id").ValueObject = IndexValue
        dbcTarif.Fill(ds)
        grdTarif.DataSource = ds
    End Sub

    ''' <summary>
    ''' Insert and Update share these parameters; each write also records the user name and login
    ''' time of the current connection.
    ''' </summary>
    Private Sub SetParameters(ByVal cmd As DbCommand)
        cmd.GetParameter("@ben_kurz").Value = DbConnection.UserName
        cmd.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cmd.GetParameter("@kurz").Value = txtKurzname.Text
        cmd.GetParameter("@name").Value = txtName.Text
        cmd.GetParameter("@dauer").ValueObject = CInt(numDauer.Value)
        cmd.GetParameter("@vorbereitung").ValueObject = chkVorbereitung.Checked
        cmd.GetParameter("@nachbereitung").ValueObject = chkNachbereitung.Checked
        cmd.GetParameter("@hausbesuch").ValueObject = chkHausbesuch.Checked
        cmd.GetParameter("@ber_id").ValueObject = cboBerufsgruppe.SelectedValue
        cmd.GetParameter("@rgr_id").ValueObject = cboRaumgruppe.SelectedValue
        cmd.GetParameter("@ggr_id").ValueObject = cboGeraetegruppe.SelectedValue
    End Sub

    ''' <summary>
    ''' Insert returns the new id from the ResultId column of the command's result, or Nothing when
    ''' the command reported errors.
    ''' </summary>
    Public Overrides Function Insert() As Object
        Dim rid As New DbDataSet
        SetParameters(dbcInsert)
        rid.DataSet = dbcInsert.Execute()
        If dbcInsert.HasErrors Then Return Nothing
        ' With the Starke Praxis interface active, the service takes its numbers per tariff from it.
        If XmlInterface.Active("default") Then DbTarifLeistung.Import(txtKurzname.Text, rid.GetInteger("ResultId"), 0)
        ' The import gets the service id as its second argument and 0 as its third;
        ' LeistungsgruppeDialog passes them the other way round.
        Return rid.GetInteger("ResultId")
    End Function

    Public Overrides Function Update() As Boolean
        SetParameters(dbcUpdate)
        dbcUpdate.GetParameter("@id").ValueObject = IndexValue
        dbcUpdate.Execute()
        ' The import runs only after the update itself succeeded; the return value reflects only
        ' dbcUpdate.
        If Not dbcUpdate.HasErrors AndAlso XmlInterface.Active("default") Then DbTarifLeistung.Import(txtKurzname.Text, IndexValue, 0)
        Return Not dbcUpdate.HasErrors
    End Function

    ''' <summary>
    ''' Delete reloads the record so the status and the names in the messages are current; a failed
    ''' load or a missing row returns False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        dtsLeistung.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsLeistung.DataSet)
        If dbcLoad.HasErrors OrElse dtsLeistung.Rows.Count = 0 Then Return False
        ' A service already carrying status "D" counts as deleted, so True is returned with no
        ' check and no prompt.
        If dtsLeistung.GetString("LEI_STATUS") = "D" Then Return True

        ' dbcCheck does not show its errors; an error means the service is still in use, and
        ' ResultText says where.
        Dim dtsCheck As New DbDataSet
        dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheck.GetParameter("@id").ValueObject = IndexValue
        dbcCheck.Fill(dtsCheck.DataSet)
        If dbcCheck.HasErrors Then
            MessageBox.Show("Die Leistung """ & dtsLeistung.GetString("LEI_NAME") & """ wird noch in " & _
                dtsCheck.GetString("ResultText") & " verwendet und kann daher nicht gelöscht werden.", _
                dtsLeistung.GetString("LEI_KURZ") & " löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' With PromptOnDelete set, any answer but Yes cancels; the default button is the second
        ' one (No), so pressing Enter does not delete.
        If PromptOnDelete AndAlso MessageBox.Show("Wollen Sie die Leistung """ & dtsLeistung.GetString("LEI_NAME") & """ löschen?", _
                dtsLeistung.GetString("LEI_KURZ") & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Return False
        End If

        dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = IndexValue
        dbcDelete.Execute()
        ' The result reflects only whether dbcDelete reported errors.
        Return Not dbcDelete.HasErrors
    End Function

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    Private Sub KurzChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKurzname.TextChanged
        ' In VB, any non-empty string compares greater than "", so this branch is taken for every
        ' non-empty short name.
        If Me.txtKurzname.Text > "" Then
            Me.Text = Me.txtKurzname.Text & " - Leistung"
        Else
            Me.Text = "Unbenannt - Leistung"
        End If
    End Sub

    ''' <summary>
    ''' Ranks the staff, rooms and devices that give this saved service (LeistungPrioDialog).
    ''' </summary>
    Private Sub PrioHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrio.Click
        ' The priority dialog receives only this service's id and takes over TopMost, so it is not
        ' hidden behind this form.
        Dim dlg As New LeistungPrioDialog
        dlg.IndexValue = IndexValue
        dlg.TopMost = TopMost
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Gives this saved service a number of a tariff (TarifLeistungDialog).
    ''' </summary>
    Private Sub AddTarifHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTarif.Click
        Dim dlg As New TarifLeistungDialog
        dlg.TopMost = TopMost
        ' The number is inserted with the tariff dialog's IndexValue first, this service's id
        ' second and 0 third; the list reloads only when Insert reports success.
        If dlg.ShowDialog() = DialogResult.OK AndAlso DbTarifLeistung.Insert(dlg.IndexValue, IndexValue, 0, dlg.txtNummer.Text) Then FillTarif()
    End Sub

    ''' <summary>
    ''' txtKurzname is not handled here; its TextChanged only updates the caption through
    ''' KurzChangedHandler.
    ''' </summary>
    Private Sub ValueChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged, numDauer.ValueChanged, chkVorbereitung.CheckedChanged, chkNachbereitung.CheckedChanged, chkHausbesuch.CheckedChanged
        Dirty = True
    End Sub

End Class
