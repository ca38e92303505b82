' Creates, edits and deletes a Qualifikation record that belongs to a Berufsgruppe, with the
' DialogBase framework calling the overridden LoadDialog, Insert, Update and Delete. Every write
' command and lookup query is stamped with the current user name and login time from DbConnection.
' The record key travels in IndexValue: Insert sets it from the returned ResultId, and the other
' methods read it. The group combo is filled at construction, preset from the Berufsgruppe
' property in ShowDialog, and locked when an existing record is loaded.
Imports Priderex.Common

Public Class QualifikationDialog
    Inherits Priderex.Control.DialogBase

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

        Me.cboBerufsgruppe.NullValue = 0

        dbcBerufsgruppe.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcBerufsgruppe.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        ' The combo is filled only after its query parameters get the user and login time.
        cboBerufsgruppe.Fill()

        ' Sets the window title at once, because TextChanged does not fire for the initially empty
        ' text box.
        Call Me.KurzChangedHandler(Me.txtKurzname, Nothing)

        Me.StartControl = Me.txtKurzname
    End Sub

#Region "Properties"
    ''' <summary>
    ''' DBNull.Value means no preset group, and ShowDialog then leaves the combo unchanged.
    ''' </summary>
    Private m_Berufsgruppe As Object = DBNull.Value
    Public Property Berufsgruppe() As Object
        Get
            Return m_Berufsgruppe
        End Get
        Set(ByVal Value As Object)
            m_Berufsgruppe = Value
        End Set
    End Property


#End Region

#Region "Override Methods"

    Public Overrides Function Delete() As Boolean
        dbcLoad.GetParameter("@id").ValueObject = Me.IndexValue
        ' Reloads the record so the status check and the message texts use current database
        ' values.
        dbcLoad.Fill(Me.dtsQualifikation.DataSet)

        If dbcLoad.HasErrors OrElse dtsQualifikation.Rows.Count = 0 Then
            Return False
        ElseIf dtsQualifikation.GetString("QUA_STATUS") = "D" Then
            Return True
        End If

        Dim dtsUsage As New DbDataSet
        dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheck.GetParameter("@id").ValueObject = Me.IndexValue
        dbcCheck.Fill(dtsUsage.DataSet)
        ' The usage check signals that the record is still in use through HasErrors, and
        ' ResultText names where it is used.
        If dbcCheck.HasErrors Then
            MessageBox.Show("Die Qualifikation """ & Me.dtsQualifikation.GetString("QUA_NAME") & """" &
                       " wird noch in " & dtsUsage.GetString("ResultText") & " verwendet und kann daher nicht gelöscht " &
                       "werden.", Me.dtsQualifikation.GetString("QUA_KURZ") & " löschen",
                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' The default button is No, so pressing Enter does not delete the record.
        If MessageBox.Show("Wollen Sie die Qualifikation """ & Me.dtsQualifikation.GetString("QUA_NAME") & """" &
                           " löschen?", Me.dtsQualifikation.GetString("QUA_KURZ") & " löschen",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                           <> DialogResult.Yes Then
            Return False
        End If

        dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = Me.IndexValue
        dbcDelete.Execute()
        Return Not dbcDelete.HasErrors

    End Function

    Public Overrides Function Insert() As Object
        Dim dtsResult As New DbDataSet

        dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsert.GetParameter("@ber_id").ValueObject = cboBerufsgruppe.Value
        dbcInsert.GetParameter("@kurz").Value = txtKurzname.Text
        dbcInsert.GetParameter("@name").Value = txtName.Text
        dbcInsert.GetParameter("@text").Value = txtText.Text
        dtsResult.DataSet = dbcInsert.Execute()
        If Not dbcInsert.HasErrors Then
            ' The new key is kept in IndexValue so later Update or Delete calls target this row.
            Me.IndexValue = dtsResult.GetInteger("ResultId")
            Return Me.IndexValue
        End If

        ' Nothing tells the caller that the insert failed.
        Return Nothing

    End Function

    Public Overrides Sub LoadDialog()
        ' Clears the previous row so values from an earlier record cannot remain when the load
        ' returns nothing.
        dtsQualifikation.Clear()

        dbcLoad.GetParameter("@id").ValueObject = Me.IndexValue
        dbcLoad.Fill(Me.dtsQualifikation.DataSet)

        cboBerufsgruppe.Value = dtsQualifikation.GetInteger("QUA_BER_ID")
        ' The group is locked because Update sends no group parameter, so changing it here would
        ' not be saved.
        cboBerufsgruppe.Enabled = False
        txtKurzname.Text = dtsQualifikation.GetString("QUA_KURZ")
        txtName.Text = dtsQualifikation.GetString("QUA_NAME")
        txtText.Text = dtsQualifikation.GetString("QUA_TEXT")
        ' Refreshes the title to match the loaded short name.
        Call Me.KurzChangedHandler(Me.txtKurzname, Nothing)

    End Sub

    Protected Overrides Function LoadLayout() As String
        Return Priderex.TelteVex.Database.DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Priderex.TelteVex.Database.DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    Public Overrides Function ShowDialog() As System.Windows.Forms.DialogResult

        If Berufsgruppe IsNot DBNull.Value Then
            Me.cboBerufsgruppe.Value = Berufsgruppe
        End If
        Return MyBase.ShowDialog()
    End Function

    Public Overrides Function Update() As Boolean

        dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdate.GetParameter("@id").ValueObject = Me.IndexValue
        dbcUpdate.GetParameter("@kurz").Value = txtKurzname.Text
        dbcUpdate.GetParameter("@name").Value = txtName.Text
        dbcUpdate.GetParameter("@text").Value = txtText.Text

        dbcUpdate.Execute()
        Return Not dbcUpdate.HasErrors

    End Function

#End Region

    Private Sub KurzChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles txtKurzname.TextChanged
        ' Any non-empty text compares greater than "", so "ABC" gives the title "ABC -
        ' Qualifikation".
        If Me.txtKurzname.Text > "" Then
            Me.Text = Me.txtKurzname.Text & " - Qualifikation"
        Else
            Me.Text = "Unbenannt - Qualifikation"
        End If
    End Sub
End Class
