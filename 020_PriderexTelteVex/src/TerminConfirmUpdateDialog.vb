''' <summary>
''' Lets the user choose a category and enter a remark, then writes both for the record identified
''' by IdValue through a parameterized database command. LoadDialog fills the category combo box
''' first, and Update returns whether the command reported errors.
''' </summary>
Public Class TerminConfirmUpdateDialog
    Inherits Priderex.Control.DialogBase

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        lblKategorie.Text = Priderex.TelteVex.Config.Config.Kategorie.S1
        cboKategorie.ValidateName = Priderex.TelteVex.Config.Config.Kategorie.S1
    End Sub

    Private Sub FillKategorie()
        cboKategorie.NullValue = 0
        ' The category list is queried with the current user name and login time, and only rows
        ' not flagged as deleted are requested.
        dbcKategorie.GetParameter("@ben_kurz").ValueObject = Priderex.Common.DbConnection.UserName
        dbcKategorie.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        dbcKategorie.GetParameter("@deleted").ValueObject = False
        cboKategorie.Fill()
    End Sub

    ' Ladet die Daten in die Controle mit Daten füllen!
    Public Overrides Sub LoadDialog()
        ' The dialog never inserts: it always edits an existing record.
        InsertMode = False
        FillKategorie()
    End Sub

    ' Laden des Dialoges
    Protected Overrides Function LoadLayout() As String
        Return Priderex.TelteVex.Database.DbLayout.LoadLayout(Name)
    End Function

    ' UPDATE-/INSERT-Befehl ausführen
    Public Overrides Function Update() As Boolean
        dbcUpdate.GetParameter("@ben_kurz").ValueObject = Priderex.Common.DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        dbcUpdate.GetParameter("@ter_id").ValueObject = IdValue
        dbcUpdate.GetParameter("@kat_id").ValueObject = cboKategorie.Value
        dbcUpdate.GetParameter("@bemerkung").ValueObject = txtBemerkung.Text
        dbcUpdate.Execute()
        ' HasErrors decides the result, so a failed execution returns False.
        If dbcUpdate.HasErrors = True Then Return False Else Return True
    End Function

    ' Speichern des Dialoges
    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Priderex.TelteVex.Database.DbLayout.SaveLayout(Name, xml)
    End Sub

End Class
