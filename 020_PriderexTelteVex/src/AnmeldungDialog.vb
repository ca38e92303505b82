Imports Priderex.Common
Imports Priderex.Control

''' <summary>
''' Login dialog that fills the shared DbConnection session values and closes with DialogResult.OK
''' only when the login command returns a login time.
''' </summary>
Public Class AnmeldungDialog
    Inherits FormBase

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' DbConnection.UserAuto is cleared as soon as the dialog is constructed, before any login
        ' attempt.
        DbConnection.UserAuto = False
    End Sub

    Private Sub LoginClickHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        ' Input must validate and the user name must not be "XML" in any letter case; otherwise
        ' control drops straight to the failure message at the end.
        If Validate(True) AndAlso txtBenutzer.Text.ToUpper <> "XML" Then
            ' Clearing first keeps rows from an earlier attempt out of the count checked below.
            dtsBenutzer.Clear()
            dbcBenutzer.GetParameter("@ben_kurz").Value = txtBenutzer.Text
            dbcBenutzer.Fill(dtsBenutzer.DataSet)
            ' Exactly one user row is required. If the lookup fails and the password box is empty,
            ' the user is asked for a password instead of getting the failure message.
            If Not dbcBenutzer.HasErrors AndAlso dtsBenutzer.Rows.Count = 1 Then
                ' A stored value of "Auto" is passed to the login command unchanged, and the
                ' password box is ignored.
                If dtsBenutzer.GetString("BEN_PASSWORT") <> "Auto" Then
                    ' An empty stored password opens PasswortDialog for the row's BEN_ID. The
                    ' handler then exits whatever that dialog returns, so the user must log in
                    ' again.
                    If dtsBenutzer.GetString("BEN_PASSWORT") = "" Then
                        MessageBox.Show("Das Passwort wurde zurückgesetzt oder bisher noch nicht festgelegt. Sie können nun ein neues Passwort vergeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Dim dlg As New PasswortDialog
                        dlg.Location = GetCenter()
                        dlg.IndexValue = dtsBenutzer.GetInteger("BEN_ID")
                        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            MessageBox.Show("Das neue Passwort wurde gespeichert. Bitte melden Sie sich jetzt mit dem neuen Passwort an.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtPasswort.Focus()
                        End If
                        Exit Sub
                    ElseIf txtPasswort.Text = "" Then
                        If dtsBenutzer.GetString("BEN_PASSWORT") = "" Then
                            Dim dlg As New PasswortDialog
                            dlg.Location = GetCenter()
                            dlg.IndexValue = dtsBenutzer.GetInteger("BEN_ID")
                            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                MessageBox.Show("Das neue Passwort wurde gespeichert. Bitte melden Sie sich jetzt mit dem neuen Passwort an.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtPasswort.Focus()
                            End If
                            Exit Sub
                        Else
                            MessageBox.Show("Bitte geben Sie einen Wert im Feld ""Passwort"" ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtPasswort.Focus()
                            Exit Sub
                        End If
                    Else
                        ' The typed password reaches the command only in its Password.Encrypt
                        ' form.
                        dbcLogin.GetParameter("@passwort").Value = Password.Encrypt(txtPasswort.Text)
                    End If
                Else
                    dbcLogin.GetParameter("@passwort").Value = dtsBenutzer.GetString("BEN_PASSWORT")
                End If
                ' The short name comes from the looked-up row, not from the text box.
                dbcLogin.GetParameter("@kurz").Value = dtsBenutzer.GetString("BEN_KURZ")
                dtsLogin.DataSet = dbcLogin.Execute
                If Not dbcLogin.HasErrors Then
                    DbConnection.LoginKey = DataConvert.ReadInteger(dbcLogin.GetParameter("@id").ValueObject)
                    DbConnection.UserName = dbcLogin.GetParameter("@ben_kurz").Value
                    DbConnection.LoginTime = DataConvert.ReadDateTime(dbcLogin.GetParameter("@anm_zeit").ValueObject)
                    ' A missing ANM_HOSTNAME is swallowed, so HostName keeps its old value and the
                    ' login goes on.
                    Try
                        DbConnection.HostName = dtsLogin.GetString("ANM_HOSTNAME")
                    Catch
                    End Try

                    ' A login time of Nothing, the default DateTime, counts as a failed login and
                    ' falls through to the message below.
                    If DbConnection.LoginTime <> Nothing Then
                        DbConnection.UserAlias = dtsBenutzer.GetInteger("BEN_MIT_ID")
                        DbConnection.UserRights = dtsBenutzer.GetString("BEN_RECHTE")
                        DialogResult = Windows.Forms.DialogResult.OK
                        Close()
                        Exit Sub
                    End If
                End If
            ElseIf txtPasswort.Text = "" Then
                MessageBox.Show("Bitte geben Sie einen Wert im Feld ""Passwort"" ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPasswort.Focus()
                Exit Sub
            End If
        End If
        ' The same text covers every failure that did not exit earlier, so an unknown user and a
        ' wrong password look alike.
        MessageBox.Show("Der Benutzer ist nicht vorhanden oder das Passwort ist ungültig.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
