Imports Priderex.Common
Imports Priderex.TelteVex.Database

Public Class LeistungImportDialog
  ''' <summary>
  ''' Layout aus der Datenbank laden.
  ''' </summary>
  Protected Overrides Function LoadLayout() As String
    Return DbLayout.LoadLayout(Name)
  End Function

  ''' <summary>
  ''' Layout in der Datenbank speichern.
  ''' </summary>
  Protected Overrides Sub SaveLayout(xml As String)
    DbLayout.SaveLayout(Name, xml)
  End Sub

  ''' <summary>
  ''' Eingaben des Formulars prüfen.
  ''' </summary>
  Public Overrides Function Validate(Optional showMessage As Boolean = True) As Boolean
    ' At least one catalogue must be ticked, or nothing would be imported.
    If Not chkPhysio.Checked AndAlso Not chkLogo.Checked AndAlso Not chkErgo.Checked Then
      ' Callers can pass False to check silently, without a message box or a focus change.
      If showMessage Then
        MessageBox.Show("Bitte wählen Sie mindestens eine Berufsgruppe aus.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        chkPhysio.Focus()
      End If
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Import der Leistungen auslösen.
  ''' </summary>
  Private Sub OKClickHandler(sender As Object, e As EventArgs) Handles btnOK.Click
    If Validate(True) Then
      ' Parameter zuweisen 
      dbcCreate.GetParameter("@ben_kurz").Value = DbConnection.UserName
      dbcCreate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
      dbcCreate.GetParameter("@physio").ValueObject = chkPhysio.Checked
      dbcCreate.GetParameter("@logo").ValueObject = chkLogo.Checked
      dbcCreate.GetParameter("@ergo").ValueObject = chkErgo.Checked
      ' Befehl ausführen 
      dbcCreate.Execute()
      ' On errors the dialog stays open, so the user can retry or cancel.
      If Not dbcCreate.HasErrors Then
        ' Formular beenden 
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
      End If
    End If
  End Sub
End Class
