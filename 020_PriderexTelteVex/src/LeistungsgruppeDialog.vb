Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

''' <summary>
''' Edits a service group (ST_LEISTUNGSGRUPPE): short name, name, number of appointments, price,
''' the variable/unzip/internet flags and the services it holds (ST_LEISTUNGSGRUPPE_LEISTUNG, in
''' the order of the list, each with its count). LeistungsgruppeGrid opens it.
''' </summary>
Public Class LeistungsgruppeDialog
    Inherits DialogBase

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Cells in the services list can be edited, but the grid itself adds no rows; new services
        ' come only through AddLeistung.
        Me.grdLeistung.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdLeistung.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        KurzChangedHandler(txtKurzname, Nothing)
        Me.StartControl = txtKurzname
    End Sub

    ''' <summary>
    ''' dtsLeistung is both the grid's source and what UpdateLeistungen writes back, so this load
    ''' decides which services a save would store; on error the grid keeps its previous source.
    ''' </summary>
    Private Sub FillLeistungen(ByVal lgr_id As Object)
        dtsLeistung.Clear()
        dbcLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcLeistung.GetParameter("@lgr_id").ValueObject = lgr_id
        dbcLeistung.Fill(dtsLeistung.DataSet)
        If Not dbcLeistung.HasErrors Then
            grdLeistung.DataSource = dtsLeistung.DataSet
            grdLeistung.SelectFirst()
        End If
    End Sub

    Public Overrides Sub Create()
        ' A new group has no services yet; the fill only gives the list its columns.
        FillLeistungen(0)
    End Sub

    ''' <summary>
    ''' LoadDialog reads the group with id IndexValue, copies its columns into the controls, then
    ''' loads its services and tariff numbers.
    ''' </summary>
    Public Overrides Sub LoadDialog()
        dtsLeistungsgruppe.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsLeistungsgruppe.DataSet)

        txtKurzname.Text = dtsLeistungsgruppe.GetString("LGR_KURZ")
        txtName.Text = dtsLeistungsgruppe.GetString("LGR_NAME")
        ' The count is clamped to 0..numAnzahl.Maximum, so a stored -2 shows as 0.
        numAnzahl.Value = Math.Max(0, Math.Min(CInt(numAnzahl.Maximum), dtsLeistungsgruppe.GetInteger("LGR_ANZAHL")))
        ' The price is clamped the same way in Decimal; with a Maximum of 9999.99, a stored 12000
        ' shows as 9999.99 and a stored -5.50 shows as 0.
        numPreis.Value = Math.Max(0D, Math.Min(numPreis.Maximum, DataConvert.ReadDecimal(dtsLeistungsgruppe.GetValue("LGR_PREIS"))))
        chkVariabel.Checked = dtsLeistungsgruppe.GetBoolean("LGR_VARIABEL")
        chkUnzip.Checked = dtsLeistungsgruppe.GetBoolean("LGR_UNZIP")
        chkInternet.Checked = dtsLeistungsgruppe.GetBoolean("LGR_INTERNET")
        ' The call keeps the caption in step with the loaded short name even if TextChanged did
        ' not fire.
        KurzChangedHandler(txtKurzname, Nothing)

        FillLeistungen(IndexValue)
        ' Adding a tariff number needs the saved group's id, so the button is enabled only here.
        btnAddTarif.Enabled = True
        FillTarif()
    End Sub

    ''' <summary>The group's numbers per tariff (ST_TARIF_LEISTUNG).</summary>
    Private Sub FillTarif()
        Dim ds As New DataSet
        dbcTarif.GetParameter("@id").ValueObject = IndexValue
        dbcTarif.Fill(ds)
        grdTarif.DataSource = ds
    End Sub

    ''' <summary>
    ''' Insert and Update share these parameters; the count goes through CInt, while the price is
    ''' passed as the spinner's Decimal.
    ''' </summary>
    Private Sub SetParameters(ByVal cmd As DbCommand)
        cmd.GetParameter("@ben_kurz").Value = DbConnection.UserName
        cmd.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cmd.GetParameter("@kurz").Value = txtKurzname.Text
        cmd.GetParameter("@name").Value = txtName.Text
        cmd.GetParameter("@anzahl").ValueObject = CInt(numAnzahl.Value)
        cmd.GetParameter("@preis").ValueObject = numPreis.Value
        cmd.GetParameter("@variabel").ValueObject = chkVariabel.Checked
        cmd.GetParameter("@unzip").ValueObject = chkUnzip.Checked
        cmd.GetParameter("@internet").ValueObject = chkInternet.Checked
    End Sub

    ''' <summary>
    ''' Insert writes the group, adopts the new id as IndexValue, writes the service list under it,
    ''' and only then imports the tariff numbers.
    ''' </summary>
    Public Overrides Function Insert() As Object
        Dim rid As New DbDataSet
        SetParameters(dbcInsert)
        rid.DataSet = dbcInsert.Execute()
        If dbcInsert.HasErrors Then Return Nothing
        ' UpdateLeistungen writes the services under IndexValue, so the new id is set first.
        IndexValue = rid.GetInteger("ResultId")
        If Not UpdateLeistungen() Then Return Nothing
        ' With the Starke Praxis interface active, the group takes its numbers per tariff from it.
        If XmlInterface.Active("default") Then DbTarifLeistung.Import(txtKurzname.Text, 0, IndexValue)
        Return IndexValue
    End Function

    Public Overrides Function Update() As Boolean
        SetParameters(dbcUpdate)
        dbcUpdate.GetParameter("@id").ValueObject = IndexValue
        dbcUpdate.Execute()
        ' OrElse makes UpdateLeistungen run only when the group row itself was updated without
        ' errors.
        If dbcUpdate.HasErrors OrElse Not UpdateLeistungen() Then Return False
        If XmlInterface.Active("default") Then DbTarifLeistung.Import(txtKurzname.Text, 0, IndexValue)
        Return True
    End Function

    ''' <summary>
    ''' Replaces the group's services with the rows of the list, numbered in list order from 1.
    ''' A failure clears them again and returns False.
    ''' </summary>
    Private Function UpdateLeistungen() As Boolean
        ' UpdateData pushes an edit still open in a grid cell into dtsLeistung, so the loop below
        ' reads the value the user typed.
        grdLeistung.UpdateData()

        dbcClear.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClear.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClear.GetParameter("@id").ValueObject = IndexValue
        ' Every stored service of the group is removed first, then the list is written again in
        ' full, so the row order and removals in the grid become the stored order.
        dbcClear.Execute()
        If dbcClear.HasErrors Then Return False

        dbcInsertLeistung.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertLeistung.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertLeistung.GetParameter("@lgr_id").ValueObject = IndexValue
        Dim folge As Integer = 0
        For Each row As DataRow In dtsLeistung.Rows
            ' Rows in the Deleted state are skipped, and folge counts only written rows; for rows
            ' A, deleted B and C, the folge values are 1 and 2.
            If row.RowState <> DataRowState.Deleted Then
                folge += 1
                dbcInsertLeistung.GetParameter("@lei_id").ValueObject = row("LGL_LEI_ID")
                ' A negative count is stored as 0.
                dbcInsertLeistung.GetParameter("@anzahl").ValueObject = Math.Max(0, DataConvert.ReadInteger(row("LGL_ANZAHL")))
                dbcInsertLeistung.GetParameter("@folge").ValueObject = folge
                dbcInsertLeistung.Execute()
                If dbcInsertLeistung.HasErrors Then
                    ' dbcClear still holds the parameters set above, so the rows inserted so far
                    ' are removed and no partial list remains.
                    dbcClear.Execute()
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Delete follows the same order as in LeistungDialog: reload, treat status "D" as already
    ''' deleted, ask dbcCheck whether the group is still in use, prompt, then delete.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        dtsLeistungsgruppe.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsLeistungsgruppe.DataSet)
        If dbcLoad.HasErrors OrElse dtsLeistungsgruppe.Rows.Count = 0 Then Return False
        If dtsLeistungsgruppe.GetString("LGR_STATUS") = "D" Then Return True

        ' dbcCheck does not show its errors; an error means the group is still in use, and
        ' ResultText says where.
        Dim dtsCheck As New DbDataSet
        dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheck.GetParameter("@id").ValueObject = IndexValue
        dbcCheck.Fill(dtsCheck.DataSet)
        If dbcCheck.HasErrors Then
            MessageBox.Show("Die " & Config.Config.Leistungsgruppe.S1 & " """ & dtsLeistungsgruppe.GetString("LGR_NAME") & """ wird noch in " & _
                dtsCheck.GetString("ResultText") & " verwendet und kann daher nicht gelöscht werden.", _
                dtsLeistungsgruppe.GetString("LGR_KURZ") & " löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' The prompt names the group with Config.Config.Leistungsgruppe.S1, the same term the
        ' caption uses; anything but Yes cancels.
        If PromptOnDelete AndAlso MessageBox.Show("Wollen Sie die " & Config.Config.Leistungsgruppe.S1 & " """ & dtsLeistungsgruppe.GetString("LGR_NAME") & """ löschen?", _
                dtsLeistungsgruppe.GetString("LGR_KURZ") & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Return False
        End If

        dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = IndexValue
        dbcDelete.Execute()
        Return Not dbcDelete.HasErrors
    End Function

    ''' <summary>
    ''' AddLeistung opens LeistungGrid as a picker centred on this form; cancelling or closing with
    ''' no IdValue leaves the list unchanged.
    ''' </summary>
    Private Sub AddLeistung()
        Dim dlg As New LeistungGrid
        dlg.Caller = Me
        dlg.TopMost = TopMost
        dlg.StartPosition = FormStartPosition.Manual
        dlg.Location = GetCenter()
        If dlg.ShowDialog() <> DialogResult.OK OrElse dlg.IdValue Is Nothing Then Return

        ' The chosen service is read again so its short name, name and duration can be copied into
        ' the new list row.
        Dim dtsNeu As New DbDataSet
        dbcLeistungNeu.GetParameter("@id").ValueObject = dlg.IdValue
        dbcLeistungNeu.Fill(dtsNeu.DataSet)
        If dbcLeistungNeu.HasErrors OrElse dtsNeu.Rows.Count = 0 Then Return

        ' With stored ids 12 and 15, the minimum is 12, so Math.Min gives 0 and the new row gets
        ' -1; a second added row then gets -2.
        Dim row As DataRow = dtsLeistung.NewRow
        ' LGL_ID is only the list's key until the rows are written; new rows count downwards so
        ' they never meet a stored id.
        row("LGL_ID") = Math.Min(0, DataConvert.ReadInteger(dtsLeistung.DataTable.Compute("min(LGL_ID)", ""))) - 1
        ' An unsaved group has no IndexValue, so the row stores DBNull here; UpdateLeistungen
        ' supplies the group id itself when it writes.
        row("LGL_LGR_ID") = If(IndexValue, DBNull.Value)
        row("LGL_LEI_ID") = dtsNeu.GetValue("LEI_ID")
        row("LGL_LEI_KURZ") = dtsNeu.GetValue("LEI_KURZ")
        row("LGL_LEI_NAME") = dtsNeu.GetValue("LEI_NAME")
        row("LGL_LEI_DAUER") = dtsNeu.GetValue("LEI_DAUER")
        ' The count starts at 0 and is meant to be edited in the grid.
        row("LGL_ANZAHL") = 0
        dtsLeistung.Add(row)
        grdLeistung.DataSource = dtsLeistung.DataSet
        ' The grid is selected by the LGL_ID key, the same value RemoveLeistung passes back to
        ' RemoveValue.
        grdLeistung.SelectedIndex = row("LGL_ID")
        Dirty = True
    End Sub

    Private Sub RemoveLeistung()
        ' Removing does nothing when the list is empty or no row is selected.
        If grdLeistung.RowCount = 0 OrElse grdLeistung.SelectedIndex Is Nothing Then Return
        ' The row leaves dtsLeistung by its LGL_ID, so it is no longer written by the next
        ' UpdateLeistungen; nothing is stored until the dialog saves.
        dtsLeistung.RemoveValue("LGL_ID", grdLeistung.SelectedIndex)
        grdLeistung.DataSource = dtsLeistung.DataSet
        grdLeistung.SelectFirst()
        Dirty = True
    End Sub

    ''' <summary>
    ''' Gives this saved group a number of a tariff (TarifLeistungDialog).
    ''' </summary>
    Private Sub AddTarifHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTarif.Click
        Dim dlg As New TarifLeistungDialog
        dlg.TopMost = TopMost
        ' Here the service-id argument is 0 and this group's id goes third; the list reloads only
        ' on success.
        If dlg.ShowDialog() = DialogResult.OK AndAlso DbTarifLeistung.Insert(dlg.IndexValue, 0, IndexValue, dlg.txtNummer.Text) Then FillTarif()
    End Sub

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    Private Sub KurzChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKurzname.TextChanged
        If Me.txtKurzname.Text > "" Then
            ' The caption uses the configured term for a group, both with and without a short
            ' name.
            Me.Text = Me.txtKurzname.Text & " - " & Config.Config.Leistungsgruppe.S1
        Else
            Me.Text = "Unbenannt - " & Config.Config.Leistungsgruppe.S1
        End If
    End Sub

    ''' <summary>
    ''' txtKurzname is not handled here; it changes only the caption.
    ''' </summary>
    Private Sub ValueChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged, numAnzahl.ValueChanged, numPreis.ValueChanged, chkVariabel.CheckedChanged, chkUnzip.CheckedChanged, chkInternet.CheckedChanged
        Dirty = True
    End Sub

    Private Sub LeistungCellChangedHandler(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdLeistung.CellValueChanged
        ' Edits made directly in grid cells also mark the dialog dirty, as adding and removing
        ' rows already do.
        Dirty = True
    End Sub

    Private Sub AddLeistungHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddLeistung.Click
        AddLeistung()
    End Sub

    Private Sub RemoveLeistungHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveLeistung.Click
        RemoveLeistung()
    End Sub

End Class
