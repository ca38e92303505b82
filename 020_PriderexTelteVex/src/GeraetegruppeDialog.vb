' Edits a device group: its short name, name and text, plus which devices belong to it, shown as a
' checkbox column in a grid. The base dialog calls Create for a new group or LoadDialog for an
' existing one, then Insert, Update or Delete. All of these key on IndexValue, which Insert sets
' from the new row's id. The database commands are passed the user name and login time from
' DbConnection, except the final check in UpdateGeraet, which gets only the login key. Checkbox
' edits in the grid are copied into the device data set, and after each save UpdateGeraet rewrites
' the group's membership from that data set.
Imports Priderex.Common
Imports Priderex.Control
Imports Janus.Windows.GridEX
Imports Priderex.TelteVex.Database
Public Class GeraetegruppeDialog
    Inherits DialogBase

#Region "Konstruktor"

    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        KurzChangedHandler(txtKurzname, Nothing)

        ' The caption was already set above from the still empty short name, which gives
        ' "Unbenannt - Gerätegruppe". Editing is allowed so the membership checkboxes can be
        ' toggled, but no rows can be added, because the device list comes only from the database.
        Me.grdGeraet.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdGeraet.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True

        Me.StartControl = txtKurzname
    End Sub

#End Region

#Region "Methoden"

    Public Overrides Sub Create()
        Me.dtsGeraet.Clear()

        Me.dbcGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' An empty group id is passed because a new group has no id yet. The grid is bound only if
        ' the fill succeeded.
        Me.dbcGeraet.GetParameter("@ggr_id").Value = ""
        Me.dbcGeraet.Fill(Me.dtsGeraet.DataSet)

        If (Not Me.dbcGeraet.HasErrors) Then
            Me.grdGeraet.DataSource = Me.dtsGeraet.DataSet
            Me.grdGeraet.SelectFirst()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the group is deleted, or when it is already marked with status "D".
    ''' Returns False if loading fails, the row is missing, references remain, the user answers No
    ''' or the delete fails. The tree view is refreshed only after a real delete.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        ' Gerätegruppe laden, um den Namen zu haben
        Me.dbcLoad.GetParameter("@id").ValueObject = Me.IndexValue
        Me.dbcLoad.Fill(Me.dtsGeraetegruppe.DataSet)

        ' Fehler? Datensatz nicht gefunden?
        If (Me.dbcLoad.HasErrors OrElse Me.dtsGeraetegruppe.Rows.Count = 0) Then
            Return False
        End If

        ' Datensatz bereits als gelöscht markiert? Dann true zurückgeben.
        If (Me.dtsGeraetegruppe.GetString("GGR_STATUS") = "D") Then
            Return True
        End If

        ' Referenztest
        Dim dtsCheck As New Priderex.Common.DbDataSet
        Me.dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.dbcCheck.GetParameter("@id").ValueObject = Me.IndexValue
        Me.dbcCheck.Fill(dtsCheck.DataSet)

        ' An error from the check command is taken to mean the group is still in use. Its
        ' ResultText names where, and that text goes into the message.
        If (Me.dbcCheck.HasErrors) Then
            MessageBox.Show( _
                "Die Gerätegruppe """ & Me.dtsGeraetegruppe.GetString("GGR_NAME") & """ wird noch in " & _
                    dtsCheck.GetString("ResultText") & " verwendet und kann daher nicht gelöscht werden.", _
                Me.dtsGeraetegruppe.GetString("GGR_KURZ") & " löschen", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Information)
            Return False
        End If

        ' Anwender fragen, ob er löschen will.
        If (MessageBox.Show( _
            "Wollen Sie die Gerätegruppe """ & Me.dtsGeraetegruppe.GetString("GGR_NAME") & """ löschen?", _
            Me.dtsGeraetegruppe.GetString("GGR_KURZ") & " löschen", _
            MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes) Then

            Return False
        End If

        ' Löschvorgang
        Me.dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.dbcDelete.GetParameter("@id").ValueObject = Me.IndexValue
        Me.dbcDelete.Execute()

        ' Datenbank-Fehler aufgetreten?
        If (Me.dbcDelete.HasErrors) Then
            Return False
        End If

        ' The tree view is refreshed only after the delete command ran without errors.
        MainWindow.RefreshTreeview("Gerätegruppen", Nothing, True)
        Return True
    End Function

    ''' <summary>
    ''' IndexValue must be set from ResultId before UpdateGeraet runs, because the membership
    ''' commands use it as the group id. Returns the new id, or Nothing if the insert or the
    ''' membership update fails. In the second case the group row itself stays inserted.
    ''' </summary>
    Public Overrides Function Insert() As Object
        Dim rid As New DbDataSet

        Me.dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.dbcInsert.GetParameter("@kurz").Value = Me.txtKurzname.Text
        Me.dbcInsert.GetParameter("@name").Value = Me.txtName.Text
        Me.dbcInsert.GetParameter("@text").Value = Me.txtText.Text
        rid.DataSet = Me.dbcInsert.Execute()

        If (Not Me.dbcInsert.HasErrors) Then
            Me.IndexValue = rid.GetInteger("ResultId")
            If (Me.UpdateGeraet) Then
                MainWindow.RefreshTreeview("Gerätegruppen", Nothing, True)
                Return Me.IndexValue
            End If
        End If

        Return Nothing
    End Function

    Public Overrides Sub LoadDialog()
        ' Gerätegruppe laden
        Me.dtsGeraetegruppe.Clear()

        Me.dbcLoad.GetParameter("@id").ValueObject = Me.IndexValue
        Me.dbcLoad.Fill(Me.dtsGeraetegruppe.DataSet)

        ' Daten in die Formularfelder laden
        Me.txtKurzname.Text = Me.dtsGeraetegruppe.GetString("GGR_KURZ")
        Me.txtName.Text = Me.dtsGeraetegruppe.GetString("GGR_NAME")
        Me.txtText.Text = Me.dtsGeraetegruppe.GetString("GGR_TEXT")
        ' Refreshes the caption from the short name just loaded.
        Me.KurzChangedHandler(Me.txtKurzname, Nothing)

        Me.dtsGeraet.Clear()

        Me.dbcGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' Here the real group id is passed, so each device row comes back with its current
        ' membership in CheckMember.
        Me.dbcGeraet.GetParameter("@ggr_id").ValueObject = Me.IndexValue
        Me.dbcGeraet.Fill(Me.dtsGeraet.DataSet)

        If (Not Me.dbcGeraet.HasErrors) Then
            Me.grdGeraet.DataSource = Me.dtsGeraet.DataSet
            Me.grdGeraet.SelectFirst()
        End If

    End Sub

    Protected Overrides Function LoadLayout() As String
        ' The grid layout is stored under the form name, so every instance of this dialog shares
        ' one saved layout.
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    Public Overrides Function Update() As Boolean
        Me.dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.dbcUpdate.GetParameter("@id").ValueObject = Me.IndexValue
        Me.dbcUpdate.GetParameter("@kurz").Value = Me.txtKurzname.Text
        Me.dbcUpdate.GetParameter("@name").Value = Me.txtName.Text
        Me.dbcUpdate.GetParameter("@text").Value = Me.txtText.Text
        Me.dbcUpdate.Execute()

        ' AndAlso keeps UpdateGeraet from running when the group update itself failed.
        If ((Not Me.dbcUpdate.HasErrors) AndAlso (Me.UpdateGeraet)) Then
            MainWindow.RefreshTreeview("Gerätegruppen", Nothing, True)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Replaces the group's memberships in three steps: it removes them all, adds one row per
    ''' checked device, then runs a check command with the login key. On any later failure dbcClear
    ''' runs again with the parameters still set from its first call, so the group ends with no
    ''' devices and False is returned.
    ''' </summary>
    Private Function UpdateGeraet() As Boolean
        'Löschen aller Geräte für die vorgesehne Geräegruppe
        Me.dbcClear.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcClear.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.dbcClear.GetParameter("@id").ValueObject = Me.IndexValue
        Me.dbcClear.Execute()

        If (Me.dbcClear.HasErrors) Then
            Return False
        End If

        'Zuweisen aller angehakten Geräte zur Gerätegruppe
        Me.dbcInsertGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcInsertGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.dbcInsertGeraet.GetParameter("@ggr_id").ValueObject = Me.IndexValue
        For Each row As DataRow In Me.dtsGeraet.Rows
            ' ReadBoolean converts the CheckMember cell, and unchecked rows are skipped. For
            ' example, with devices 4 and 7 checked, two inserts run, with @ger_id 4 and then 7.
            If (CType(DataConvert.ReadBoolean(row("CheckMember")), Boolean)) Then
                Me.dbcInsertGeraet.GetParameter("@ger_id").ValueObject = row("GER_ID")
                Me.dbcInsertGeraet.Execute()

                If (Me.dbcInsertGeraet.HasErrors) Then
                    Me.dbcClear.Execute()
                    Return False
                End If
            End If
        Next row

        Me.dbcCheckLeistung.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
        Me.dbcCheckLeistung.Execute()

        If Me.dbcCheckLeistung.HasErrors Then
            Me.dbcClear.Execute()
            Return False
        End If

        Return True
    End Function


    Private Sub KurzChangedHandler(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) Handles txtKurzname.TextChanged
        ' Any non-empty short name compares greater than the empty string. For example, "ABC"
        ' gives the caption "ABC - Gerätegruppe".
        If Me.txtKurzname.Text > "" Then
            Me.Text = Me.txtKurzname.Text & " - Gerätegruppe"
        Else
            Me.Text = "Unbenannt - Gerätegruppe"
        End If
    End Sub


    Private Sub GeraetCellChangedHandler(ByVal sender As Object, _
                                         ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
                                         Handles grdGeraet.CellValueChanged


        ' Only a toggled checkbox is handled; changes to other columns are ignored. The value is
        ' copied into the dtsGeraet row found by its GER_ID, so UpdateGeraet reads the current
        ' state rather than the state at load time.
        If e.Column.Key = "CheckMember" Then
            Dim celvalue As Boolean = Priderex.Common.DataConvert.ReadBoolean(Me.grdGeraet.GetValue("CheckMember"))

            Me.dtsGeraet.IndexValue = Me.grdGeraet.GetValue("GER_ID")
            Me.dtsGeraet.SetValue("CheckMember", celvalue)
        End If
    End Sub

#End Region

End Class
