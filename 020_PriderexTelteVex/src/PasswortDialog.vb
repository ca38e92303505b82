' Dialog for setting a new password. On OK it validates the input and requires the confirmation to
' match. It then writes the encrypted password for the record identified by IndexValue and closes
' with an OK result. Its layout is stored in and loaded from the database under the form's name.
Imports System.Windows.Forms
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Public Class PasswortDialog
    Inherits FormBase

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Protected Overrides Function LoadLayout() As String

        Return DbLayout.LoadLayout(Name)

    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)

        DbLayout.SaveLayout(Name, xml)

    End Sub

    Private Sub OKClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If Validate(True) Then

            ' A mismatch leaves the dialog open so the user can correct the entries.
            If txtPasswort2.Text <> txtPasswort.Text Then

                MessageBox.Show("Das Passwort wurde nicht bestätigt. Bitte stellen Sie sicher, dass Passwort und Bestätigung genau übereinstimmen.", "Passwort bestätigen", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub

            End If

            dbcUpdatePasswortNeu.GetParameter("@id").ValueObject = IndexValue
            ' Only the output of Password.Encrypt is written, never the typed text.
            dbcUpdatePasswortNeu.GetParameter("@passwort").Value = Password.Encrypt(txtPasswort.Text)
            dbcUpdatePasswortNeu.Execute()

            ' If the update reports errors, the dialog stays open and no result is set.
            If Not dbcUpdatePasswortNeu.HasErrors Then

                DialogResult = DialogResult.OK

                Close()

            End If

        End If

    End Sub

End Class
