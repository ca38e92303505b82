' Confirmation dialog for deleting a patient. The constructor puts the patient's display name into
' the prompt and, for auto-login users with the "A" right, hides the short-name field. Validate
' always requires the typed word "LÖSCHEN". Other users must also enter their own short name and
' hold the "A" right. The delete button closes the dialog with OK only when Validate passes.
Imports Priderex.Common

Public Class PatientDeleteDialog
    Private _patient As PatientDialog.Patient = Nothing


    Sub New(ByVal patient As PatientDialog.Patient)

        _patient = patient
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' This condition matches the second branch in Validate, which is why the short-name field
        ' can be hidden here.
        If DbConnection.UserAuto AndAlso CheckRights("A", False) Then
            Label1.Text = "Um {0} mit allen Daten endgültig zu löschen geben Sie bitte das Wort ""LÖSCHEN"" in Großbuchstaben ein."
            Label3.Visible = False
            txtShortName.Visible = False
        End If
        ' Runs on both paths and fills {0} with the patient's display name.
        Label1.Text = String.Format(Label1.Text, patient.DisplayName)
    End Sub

    Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
        If txtDeleteText.Text <> "LÖSCHEN" Then
            MessageBox.Show("Geben Sie bitte das Wort ""LÖSCHEN"" in Großbuchstaben ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf DbConnection.UserAuto AndAlso CheckRights("A", False) Then
            Return True
        ElseIf txtShortName.Text.ToUpper() <> DbConnection.UserName.ToUpper() Then
            MessageBox.Show("Bitte geben Sie das Kürzel des angemeldeten Benutzers ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf Not CheckRights("A", False) Then
            MessageBox.Show("Die Löschung kann nur von einem Benutzer mit der Berechtigung zur Administration ausgeführt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    Sub DeleteBtnClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If Validate(True) Then
            ' If validation fails, the dialog stays open so the user can correct the input.
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub
End Class
