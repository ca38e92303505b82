' Edits a room group (short name, name, text) and which rooms belong to it; rooms are chosen by
' ticking the CheckMember column in a grid. Create and LoadDialog fill the room grid from dbcRaum
' using the current user, login time and group id, and LoadDialog also copies the stored group
' into the text boxes. Insert and Update save the group fields, then call UpdateRaum to replace
' the room memberships from the ticked rows. Only when every step succeeds is the "Raumgruppen"
' tree refreshed. Delete first checks whether the group is still used and asks for confirmation.
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Janus.Windows.GridEX

Public Class RaumgruppeDialog

#Region "Initialisierung"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Shortcuts
        KurzChangedHandler(txtKurzname, Nothing)
        ' New rows cannot be added in the grid, so the room list is fixed by the query; editing
        ' stays on so the CheckMember ticks can change.
        grdRaum.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[False]
        grdRaum.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]

        ' Fokus
        StartControl = txtKurzname

    End Sub

#End Region

#Region "Datenbank-Routinen"

    Public Overrides Sub Create()
        dtsRaum.Clear()
        dbcRaum.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        dbcRaum.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        ' No group exists yet, so the group id is passed as an empty string rather than
        ' IndexValue.
        dbcRaum.GetParameter("@rgr_id").Value = ""
        dbcRaum.Fill(dtsRaum.DataSet)
        If Not dbcRaum.HasErrors Then
            ' The grid is bound only when the query ran without errors; otherwise it keeps its
            ' previous source.
            grdRaum.DataSource = dtsRaum.DataSet
            grdRaum.SelectFirst()
        End If
    End Sub

    Public Overrides Function [Delete]() As Boolean
        ' The group is reloaded from the database, so the names in the messages below are the
        ' stored values, not the text box contents.
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsRaumgruppe.DataSet)
        If dbcLoad.HasErrors OrElse dtsRaumgruppe.Rows.Count = 0 Then Return False
        ' A status of "D" counts as already deleted and returns success without asking.
        If dtsRaumgruppe.GetString("RGR_STATUS") = "D" Then Return True
        Dim resultSet As New Priderex.Common.DbDataSet()
        dbcCheck.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        dbcCheck.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        dbcCheck.GetParameter("@id").ValueObject = IndexValue
        dbcCheck.Fill(resultSet.DataSet)
        ' An error from the check query means the group is still in use; ResultText in the
        ' returned set names where, and deletion stops.
        If dbcCheck.HasErrors Then
            MessageBox.Show("Die Raumgruppe """ & dtsRaumgruppe.GetString("RGR_NAME") & """ wird noch in " & resultSet.GetString("ResultText") & " verwendet und kann daher nicht gelöscht werden.", dtsRaumgruppe.GetString("RGR_KURZ") & " löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' Button2 makes "No" the default answer, so pressing Enter does not delete.
        If MessageBox.Show("Wollen Sie die Raumgruppe """ & dtsRaumgruppe.GetString("RGR_NAME") & """ löschen?", dtsRaumgruppe.GetString("RGR_KURZ") & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
            Return False
        Else
            dbcDelete.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
            dbcDelete.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
            dbcDelete.GetParameter("@id").ValueObject = IndexValue
            dbcDelete.Execute()
            If Not dbcDelete.HasErrors Then
                MainWindow.RefreshTreeview("Raumgruppen", Nothing, True)
                Return True
            End If
        End If
        ' Reached only when the delete command reported errors.
        Return False
    End Function

    Public Overrides Function Insert() As Object
        Dim resultSet As New Priderex.Common.DbDataSet
        dbcInsert.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        dbcInsert.GetParameter("@kurz").Value = txtKurzname.Text
        dbcInsert.GetParameter("@name").Value = txtName.Text
        dbcInsert.GetParameter("@text").Value = txtText.Text
        ' The returned data is wrapped so that ResultId, the key of the new group, can be read
        ' from it.
        resultSet.DataSet = dbcInsert.Execute
        If Not dbcInsert.HasErrors Then
            ' IndexValue must be set before UpdateRaum, which uses it as the group id when
            ' clearing and inserting memberships.
            IndexValue = resultSet.GetInteger("ResultId")
            If UpdateRaum() Then
                MainWindow.RefreshTreeview("Raumgruppen", Nothing, True)
                Return IndexValue
            End If
        End If
        ' Nothing tells the caller the insert failed; if only UpdateRaum failed, the group row
        ' exists and IndexValue already holds its id.
        Return Nothing
    End Function

    Public Overrides Sub LoadDialog()
        dtsRaumgruppe.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsRaumgruppe.DataSet)
        txtKurzname.Text = dtsRaumgruppe.GetString("RGR_KURZ")
        txtName.Text = dtsRaumgruppe.GetString("RGR_NAME")
        txtText.Text = dtsRaumgruppe.GetString("RGR_TEXT")
        ' Called directly because setting Text to an unchanged value raises no TextChanged, and
        ' the caption must still match the loaded group.
        KurzChangedHandler(txtKurzname, Nothing)
        dtsRaum.Clear()
        dbcRaum.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        dbcRaum.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        ' Unlike Create, the id of the stored group is passed here.
        dbcRaum.GetParameter("@rgr_id").ValueObject = IndexValue
        dbcRaum.Fill(dtsRaum.DataSet)
        If Not dbcRaum.HasErrors Then
            grdRaum.DataSource = dtsRaum.DataSet
            grdRaum.SelectFirst()
        End If
    End Sub

    Protected Overrides Function LoadLayout() As String
        ' The layout is stored under the form's Name, so every instance of this dialog shares one
        ' layout.
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    Public Overrides Function Update() As Boolean
        dbcUpdate.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        dbcUpdate.GetParameter("@id").ValueObject = IndexValue
        dbcUpdate.GetParameter("@kurz").Value = txtKurzname.Text
        dbcUpdate.GetParameter("@name").Value = txtName.Text
        dbcUpdate.GetParameter("@text").Value = txtText.Text
        dbcUpdate.Execute()
        ' AndAlso runs UpdateRaum only after the group fields were saved without errors.
        If Not dbcUpdate.HasErrors AndAlso UpdateRaum() Then
            MainWindow.RefreshTreeview("Raumgruppen", Nothing, True)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Replaces all memberships of group IndexValue: clear, insert each ticked room, then run the
    ''' Leistung check. It returns True only if every step succeeded, and after any failure it
    ''' clears again.
    ''' </summary>
    Private Function UpdateRaum() As Boolean
        dbcClear.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        dbcClear.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        ' These parameters stay set, so the later dbcClear.Execute calls in the failure branches
        ' clear the same group without rebinding.
        dbcClear.GetParameter("@id").ValueObject = IndexValue
        dbcClear.Execute()
        If dbcClear.HasErrors Then Return False
        dbcInsertRaum.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        dbcInsertRaum.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        ' The group id is bound once; inside the loop only @rau_id changes per row.
        dbcInsertRaum.GetParameter("@rgr_id").ValueObject = IndexValue
        For Each row As DataRow In dtsRaum.Rows
            ' Only rows whose CheckMember reads as True become members; all other rows are
            ' skipped.
            If Priderex.Common.DataConvert.ReadBoolean(row("CheckMember")) Then
                dbcInsertRaum.GetParameter("@rau_id").ValueObject = row("RAU_ID")
                dbcInsertRaum.Execute()
                If dbcInsertRaum.HasErrors Then
                    ' Clearing again removes the rooms inserted so far, leaving the group with no
                    ' rooms; the group row itself is kept.
                    dbcClear.Execute()
                    Return False
                End If
            End If
        Next
        ' This check is keyed by the login key rather than user name and login time; an error from
        ' it also undoes the memberships.
        dbcCheckLeistung.GetParameter("@anm_id").ValueObject = Priderex.Common.DbConnection.LoginKey
        dbcCheckLeistung.Execute()
        If dbcCheckLeistung.HasErrors Then
            dbcClear.Execute()
            Return False
        Else
            Return True
        End If
    End Function

#End Region

#Region "Treeview-Routinen"

    Private Sub KurzChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKurzname.TextChanged
        ' For example, a short name "OP" gives the caption "OP - Raumgruppe".
        If txtKurzname.Text > "" Then
            Text = txtKurzname.Text & " - Raumgruppe"
        Else
            Text = "Unbenannt - Raumgruppe"
        End If
    End Sub

#End Region

#Region "Raum-Routinen"

    ''' <summary>
    ''' The tick is written into the dtsRaum row with the current grid row's RAU_ID, because
    ''' UpdateRaum reads the memberships from dtsRaum.Rows.
    ''' </summary>
    Private Sub RaumCellChangedHandler(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles grdRaum.CellValueChanged
        If e.Column.Key = "CheckMember" Then
            Dim checked As Boolean = DataConvert.ReadBoolean(grdRaum.GetValue("CheckMember"))
            dtsRaum.IndexValue = grdRaum.GetValue("RAU_ID")
            dtsRaum.SetValue("CheckMember", checked)
        End If
    End Sub

#End Region

End Class
