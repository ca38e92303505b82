' Edits one Berufsgruppe database record, identified by IndexValue, through overridden load,
' insert, update and delete operations. Each operation runs a prepared database command. Write
' commands also get the login user name and login time, and insert and update take the three text
' boxes' values. Every successful write refreshes the "Berufsgruppen" branch of the main window's
' tree view. The window caption follows the short-name box through KurzChangedHandler, which also
' runs after construction and after loading.
Imports Priderex.Common

Public Class BerufsgruppeDialog

#Region " Sonstige "

    ''' <summary>
    ''' Returns True without deleting when the loaded row already has status "D". Returns False if
    ''' the row cannot be loaded, the usage check fails, the user declines, or the delete command
    ''' fails.
    ''' </summary>
    Public Overrides Function Delete() As Boolean

        dtsBerufsgruppe.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsBerufsgruppe.DataSet)
        If dbcLoad.HasErrors OrElse dtsBerufsgruppe.Rows.Count = 0 Then
            Return False
        End If
        If dtsBerufsgruppe.GetString("BER_STATUS") = "D" Then
            Return True
        End If


        Dim dtsCheck As New Common.DbDataSet

        dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheck.GetParameter("@id").ValueObject = IndexValue
        dbcCheck.Fill(dtsCheck.DataSet)

        ' Any error from the check command counts as "still in use", and its ResultText column
        ' names where the record is referenced.
        If dbcCheck.HasErrors Then
            MessageBox.Show("Die Berufsgruppe """ & dtsBerufsgruppe.GetString("BER_NAME") & """ wird noch in " & dtsCheck.GetString("ResultText") & " verwendet und kann daher nicht gelöscht werden.", dtsBerufsgruppe.GetString("BER_KURZ") & " löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If


        ' The second button (No) is the default, so pressing Enter cancels the deletion.
        If MessageBox.Show("Wollen Sie die Berufsgruppe """ & dtsBerufsgruppe.GetString("BER_NAME") & """ löschen?", dtsBerufsgruppe.GetString("BER_KURZ") & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Return False
        End If


        dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = IndexValue
        dbcDelete.Execute()
        If dbcDelete.HasErrors Then
            Return False
        End If


        MainModule.MainWindow.RefreshTreeview("Berufsgruppen", Nothing, True)

        Return True

    End Function

    ''' <summary>
    ''' The new id comes from the ResultId column and is stored in IndexValue, so later Update or
    ''' Delete calls target the new row. On error it returns Nothing and leaves IndexValue
    ''' unchanged.
    ''' </summary>
    Public Overrides Function Insert() As Object

        Dim dtsResult As New Common.DbDataSet


        dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsert.GetParameter("@kurz").Value = txtKurzname.Text
        dbcInsert.GetParameter("@name").Value = txtName.Text
        dbcInsert.GetParameter("@text").Value = txtText.Text
        dtsResult.DataSet = dbcInsert.Execute()

        If dbcInsert.HasErrors Then
            Return Nothing
        End If

        IndexValue = dtsResult.GetInteger("ResultId")


        MainModule.MainWindow.RefreshTreeview("Berufsgruppen", Nothing, True)


        Return IndexValue

    End Function

    ''' <summary>
    ''' IndexValue must be set before the call.
    ''' </summary>
    Public Overrides Sub LoadDialog()

        dtsBerufsgruppe.Clear()

        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsBerufsgruppe.DataSet)

        txtKurzname.Text = dtsBerufsgruppe.GetString("BER_KURZ")
        txtName.Text = dtsBerufsgruppe.GetString("BER_NAME")
        txtText.Text = dtsBerufsgruppe.GetString("BER_TEXT")

        ' This explicit call keeps the caption right even when the loaded short name equals the
        ' current text, since TextChanged then does not fire.
        KurzChangedHandler(txtKurzname, Nothing)

    End Sub

    Protected Overrides Function LoadLayout() As String
        ' The layout is stored per form, keyed by the form's Name.
        Return Database.DbLayout.LoadLayout(Name)
    End Function

    Protected Overrides Sub SaveLayout(xml As String)
        Database.DbLayout.SaveLayout(Name, xml)
    End Sub

    Public Overrides Function Update() As Boolean

        dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdate.GetParameter("@id").ValueObject = IndexValue
        dbcUpdate.GetParameter("@kurz").Value = txtKurzname.Text
        dbcUpdate.GetParameter("@name").Value = txtName.Text
        dbcUpdate.GetParameter("@text").Value = txtText.Text
        dbcUpdate.Execute()
        If dbcUpdate.HasErrors Then
            Return False
        End If


        MainModule.MainWindow.RefreshTreeview("Berufsgruppen", Nothing, True)


        Return True

    End Function

#End Region

#Region " Construction and Destruction "

    Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        KurzChangedHandler(txtKurzname, Nothing)

        StartControl = txtKurzname

    End Sub

#End Region

#Region " Event Handlers "

    Private Sub KurzChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles txtKurzname.TextChanged
        ' Any non-empty text is greater than ""; empty text gives the placeholder caption.
        If txtKurzname.Text > "" Then
            Text = txtKurzname.Text & " - Berufsgruppe"
        Else
            Text = "Unbenannt - Berufsgruppe"
        End If
    End Sub

#End Region

End Class
