Imports Priderex.Common
Imports Priderex.TelteVex.Database

Public Class BenutzerDialog
    Inherits Priderex.Control.DialogBase
    Private m_KalId As Int32 = 0


    ''' <summary>
    ''' Sets up the employee combo with 0 as its null value. The lookup is bound to the logged-in
    ''' user and login time before it is filled. The short-name handler then runs once, so an empty
    ''' dialog is titled "Unbenannt - Benutzer".
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        cboMitarbeiter.NullValue = 0

        ' Both parameters must be set before cboMitarbeiter.Fill, because the lookup query
        ' receives the current user name and login time.
        dbcMitarbeiter.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcMitarbeiter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        cboMitarbeiter.Fill()

        ' Called directly with Nothing for the event arguments, since the handler reads neither
        ' argument.
        KurzChangedHandler(txtKurzname, Nothing)

        StartControl = txtKurzname
    End Sub

    ''' <summary>
    ''' Setting this to True locks the identity fields, rights, flags and delete button. LoadDialog
    ''' also reads it to hide chkAutomatisch and btnMitarbeiter and to lock cboMitarbeiter, so it
    ''' must be set before LoadDialog runs. CheckPassword, which runs later, decides
    ''' chkEindeutig.Enabled on its own.
    ''' </summary>
    Public Property Restricted As Boolean
        Get
            Return m_Restricted
        End Get
        Set(value As Boolean)
            m_Restricted = value

            txtKurzname.Enabled = Not value
            txtNachname.Enabled = Not value
            txtVorname.Enabled = Not value
            chkRechte.Enabled = Not value
            chkEindeutig.Enabled = Not value
            chkProtokoll.Enabled = Not value
            btnDelete.Enabled = Not value
        End Set
    End Property
    Private m_Restricted As Boolean

#Region " ClearAutoLogin "

    ''' <summary>
    ''' Fills dbcAutoLogin and runs dbcDeleteAutoLogin only if that returns at least one row. It
    ''' returns False only when the delete reports errors. A lookup with errors, or with no rows,
    ''' counts as success. Insert and Update call it only when chkAutomatisch is checked, after
    ''' opening their transaction, and abandon the save on False.
    ''' </summary>
    Private Function ClearAutoLogin() As Boolean
        Dim dbsLogin As New DbDataSet

        dbcAutoLogin.Fill(dbsLogin.DataSet)
        If Not dbcAutoLogin.HasErrors AndAlso Not dbsLogin.Rows Is Nothing AndAlso dbsLogin.Rows.Count > 0 Then
            dbcDeleteAutoLogin.Execute()
            If dbcDeleteAutoLogin.HasErrors Then
                Return False
            End If
        End If

        Return True
    End Function

#End Region

#Region " CheckPassword "

    ''' <summary>
    ''' Shows either the password inputs or the reset button, depending on automatic login, insert
    ''' mode and whose record is open. With automatic login, all password controls are hidden, and
    ''' chkEindeutig is cleared and locked.
    ''' </summary>
    Private Sub CheckPassword()
        lblPasswort.Visible = Not chkAutomatisch.Checked
        lblPasswortValidate.Visible = Not chkAutomatisch.Checked
        If chkAutomatisch.Checked Then
            chkEindeutig.Checked = False
            chkEindeutig.Enabled = False
            txtPasswort.Visible = False
            txtPasswortValidate.Visible = False
            btnReset.Visible = False
        Else
            ' Password fields appear only when creating a user or editing one's own account. For
            ' example, if the logged-in user "MEIER" opens "MUELLER" outside insert mode, the
            ' fields are hidden and btnReset is shown, so another user's password can only be
            ' blanked, not set.
            txtPasswort.Visible = (InsertMode) OrElse (DbConnection.UserName = dtsBenutzer.GetString("BEN_KURZ"))
            txtPasswortValidate.Visible = txtPasswort.Visible
            lblPasswortValidate.Visible = txtPasswort.Visible
            btnReset.Visible = Not txtPasswort.Visible

            ' chkEindeutig stays editable only for a rights string of "*", which Insert writes
            ' when every right is checked, or for one containing "A".
            If DbConnection.UserRights <> "*" AndAlso Not DbConnection.UserRights.Contains("A") Then
                chkEindeutig.Enabled = False
            Else
                chkEindeutig.Enabled = True
            End If
        End If
    End Sub

#End Region

#Region " Create "

    ''' <summary>
    ''' For a new user the client tab is taken away; LoadDialog is where lstMandant gets bound to an
    ''' existing IndexValue.
    ''' </summary>
    Public Overrides Sub Create()
        tabData.TabPages.Remove(tabMandanten)
    End Sub

#End Region

#Region " Delete "

    ''' <summary>
    ''' Reloads the record by IndexValue. A load error or missing row returns False. If the row
    ''' passes the status check and the "SUPER" guard below, the user is asked to confirm, then
    ''' dbcDelete runs with the current user name, login time and id. Returns True only if that
    ''' command reports no errors.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsBenutzer.DataSet)

        If dbcLoad.HasErrors OrElse dtsBenutzer.Rows.Count = 0 Then
            Return False
        End If
        ' A row with status "D" is treated as already deleted, so the method reports success
        ' without asking or executing anything.
        If dtsBenutzer.GetString("BEN_STATUS") = "D" Then
            Return True
        End If

        Dim strKurz As String

        strKurz = dtsBenutzer.GetString("BEN_KURZ")
        If strKurz = "SUPER" Then
            MessageBox.Show("Der Benutzer """ + strKurz + """ ist der Standardbenutzer mit administrativen Rechten." + vbCrLf + _
                            "Der Benutzer kann daher nicht gelöscht werden.", _
                            "Benutzer " + strKurz + " löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' MessageBoxDefaultButton.Button2 preselects "No", so pressing Enter does not delete.
        If MessageBox.Show("Wollen Sie den Benutzer """ + strKurz + """ löschen?", _
                "" + strKurz + " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Return False
        End If

        dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = IndexValue
        dbcDelete.Execute()

        Return Not dbcDelete.HasErrors
    End Function

#End Region

#Region " Insert "

    ''' <summary>
    ''' All writes go through dbcInsert's transaction. Every early exit rolls back and returns
    ''' Nothing. On success the transaction is committed, and the new key is returned and stored in
    ''' IndexValue.
    ''' </summary>
    Public Overrides Function Insert() As Object
        Dim dbsResult As DbDataSet = New DbDataSet

        dbcInsert.BeginTransaction()

        If chkAutomatisch.Checked AndAlso Not ClearAutoLogin() Then
            dbcInsert.Rollback()
            Return Nothing
        End If

        dbcInsert.GetParameter("@kurz").Value = txtKurzname.Text
        dbcInsert.GetParameter("@nachname").Value = txtNachname.Text
        dbcInsert.GetParameter("@vorname").Value = txtVorname.Text
        dbcInsert.GetParameter("@mit_id").ValueObject = cboMitarbeiter.Value
        If chkAutomatisch.Checked Then
            ' The literal "Auto" in the password column marks automatic login. LoadDialog and
            ' Update both recognise it by this exact value.
            dbcInsert.GetParameter("@passwort").Value = "Auto"
        Else
            ' Both entries must match exactly (ordinal, case-sensitive). Two empty entries pass,
            ' and the message after a successful insert covers that case.
            If Not String.Equals(txtPasswort.Text, txtPasswortValidate.Text) Then
                MessageBox.Show("Die Passworteingaben stimmen nicht überein. Bitte überprüfen Sie die Eingabe.", _
                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                dbcInsert.Rollback()
                Return Nothing
            End If
            dbcInsert.GetParameter("@passwort").Value = Common.Password.Encrypt(txtPasswort.Text)
        End If
        Dim rechte As String = ""
        Dim i As Integer
        Dim c As Integer = 0

        ' The rights string is built from the first character of each checked item's text. For
        ' example, checked items whose texts start with "A" and "E" give "AE".
        For i = 0 To chkRechte.Items.Count - 1
            If chkRechte.GetItemChecked(i) Then
                c += 1
                rechte += chkRechte.Items(i).ToString()(0)
            End If
        Next

        ' When every item is checked, the letters are replaced by "*". LoadDialog later expands
        ' "*" back to all items.
        If c = chkRechte.Items.Count Then
            rechte = "*"
        End If

        ' Rights containing "E" need an employee. A "*" string contains no "E", so this check does
        ' not apply to it.
        If rechte.IndexOf("E") >= 0 AndAlso (cboMitarbeiter.Value Is DBNull.Value) Then
            dbcInsert.Rollback()
            cboMitarbeiter.ShowValidateMessage()
            Return Nothing
        End If

        dbcInsert.GetParameter("@rechte").Value = rechte
        dbcInsert.GetParameter("@eindeutig").ValueObject = chkEindeutig.Checked
        dbcInsert.GetParameter("@protokoll").ValueObject = chkProtokoll.Checked
        dbcInsert.GetParameter("@text").Value = txtText.Text

        ' The returned data set is read after the commit for its ResultId column, which holds the
        ' new user's key.
        dbsResult.DataSet = dbcInsert.Execute()

        If Not dbcInsert.HasErrors Then
            ' This message is shown before Commit, while the transaction is still open.
            If String.IsNullOrEmpty(txtPasswort.Text) AndAlso Not chkAutomatisch.Checked Then
                MessageBox.Show("Es wurde kein Passwort festgelegt. Der Benutzer kann bei der nächsten Anmeldung mit dem Kurznamen ein neues Passwort vergeben.",
                     Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            dbcInsert.Commit()
            IndexValue = dbsResult.GetInteger("ResultId")
            Return IndexValue
        Else
            dbcInsert.Rollback()
            dbcInsert.ShowError(True)
            Return Nothing
        End If
    End Function

#End Region

#Region " LoadDialog "

    ''' <summary>
    ''' Reloads the user by IndexValue and copies the columns into the controls. Password handling
    ''' and the SUPER lock are applied at the end, so they see the loaded values.
    ''' </summary>
    Public Overrides Sub LoadDialog()
        Dim i As Integer

        dtsBenutzer.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsBenutzer.DataSet)

        txtKurzname.Text = dtsBenutzer.GetString("BEN_KURZ")
        chkAutomatisch.Visible = Not Me.Restricted
        txtNachname.Text = dtsBenutzer.GetString("BEN_NACHNAME")
        txtVorname.Text = dtsBenutzer.GetString("BEN_VORNAME")
        cboMitarbeiter.Value = dtsBenutzer.GetInteger("BEN_MIT_ID")
        cboMitarbeiter.Enabled = Not Me.Restricted
        btnMitarbeiter.Visible = Not Me.Restricted
        txtText.Text = dtsBenutzer.GetString("BEN_TEXT")

        Dim rechte As String = dtsBenutzer.GetString("BEN_RECHTE")

        ' "*" checks every item. Otherwise an item is checked when the first character of its text
        ' occurs in the stored string; for example, "AE" checks the items starting with A and E.
        ' The loop only checks items and never unchecks any.
        If rechte.IndexOf("*") >= 0 Then
            For i = 0 To chkRechte.Items.Count - 1
                chkRechte.SetItemChecked(i, True)
            Next
        Else
            For i = 0 To chkRechte.Items.Count - 1
                If rechte.IndexOf(chkRechte.Items(i).ToString()(0)) >= 0 Then
                    chkRechte.SetItemChecked(i, True)
                End If
            Next
        End If

        chkEindeutig.Checked = dtsBenutzer.GetBoolean("BEN_EINDEUTIG")
        chkProtokoll.Checked = dtsBenutzer.GetBoolean("BEN_PROTOKOLL")
        m_KalId = dtsBenutzer.GetInteger("BEN_KAL_ID")

        ' For "Auto", checking chkAutomatisch triggers CheckPassword through CheckedChanged. A
        ' non-empty stored password is decrypted into both fields only when the record belongs to
        ' the logged-in user. For anyone else, the fields stay as they are.
        txtPasswort.Enabled = True
        If dtsBenutzer.GetString("BEN_PASSWORT") = "Auto" Then
            chkAutomatisch.Checked = True
        ElseIf (dtsBenutzer.GetString("BEN_PASSWORT") > "") AndAlso (DbConnection.UserName = dtsBenutzer.GetString("BEN_KURZ")) Then
            txtPasswort.Text = Common.Password.Decrypt(dtsBenutzer.GetString("BEN_PASSWORT"))
            txtPasswortValidate.Text = txtPasswort.Text
        End If
        ' Called explicitly because CheckedChanged does not fire when chkAutomatisch keeps its
        ' state.
        CheckPassword()

        ' Re-applied after loading, so a SUPER record ends with all rights checked and locked,
        ' whatever BEN_RECHTE held.
        KurzChangedHandler(txtKurzname, Nothing)

        If Config.Config.Express Then
            tabData.TabPages.Remove(tabMandanten)
        Else
            ' Binds the client list to this user, so Update can save its pending changes through
            ' lstMandant.Update.
            lstMandant.RelatedValue = IndexValue
        End If
        tabData.TabPages.Remove(tabMandanten)
    End Sub

#End Region

#Region " LoadLayout "

    ''' <summary>
    ''' Layouts are stored per form under the dialog's Name; SaveLayout uses the same key.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function

#End Region

#Region " SaveLayout "

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub

#End Region

#Region " Update "

    ''' <summary>
    ''' Validation runs before the transaction is opened, so a failed validation leaves nothing to
    ''' roll back. Client assignments are saved only after dbcUpdate has committed.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        If Not Validate(True) Then
            Return False
        End If

        dbcUpdate.BeginTransaction()

        If chkAutomatisch.Checked AndAlso Not ClearAutoLogin() Then
            dbcUpdate.Rollback()
            Return False
        End If

        dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdate.GetParameter("@id").ValueObject = IndexValue
        dbcUpdate.GetParameter("@kurz").Value = txtKurzname.Text
        dbcUpdate.GetParameter("@nachname").Value = txtNachname.Text
        dbcUpdate.GetParameter("@vorname").Value = txtVorname.Text
        dbcUpdate.GetParameter("@mit_id").ValueObject = cboMitarbeiter.Value
        If chkAutomatisch.Checked Then
            dbcUpdate.GetParameter("@passwort").Value = "Auto"
        Else
            If Not String.Equals(txtPasswort.Text, txtPasswortValidate.Text) Then
                MessageBox.Show("Die Passworteingaben stimmen nicht überein. Bitte überprüfen Sie die Eingabe.",
                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                dbcUpdate.Rollback()
                Return False
            End If
            ' Refuses to save when a user's own account switches from automatic login to a manual
            ' password that is left empty.
            If (Not chkAutomatisch.Checked) AndAlso (dtsBenutzer.GetString("BEN_PASSWORT") = "Auto") AndAlso _
                        (String.IsNullOrEmpty(txtPasswort.Text)) AndAlso (DbConnection.UserName = dtsBenutzer.GetString("BEN_KURZ")) Then
                MessageBox.Show("Bitte vergeben Sie ein Passwort.",
                   Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                dbcUpdate.Rollback()
                Return False
            End If
            ' If a stored password exists and the visible fields are empty, the old one is kept
            ' and the user is told. If the stored value is "Auto" and the field is empty,
            ' dbcUpdatePasswort blanks the password as its own command before dbcUpdate executes.
            ' Otherwise the field text is encrypted into @passwort.
            If (Not chkAutomatisch.Checked) AndAlso (dtsBenutzer.GetString("BEN_PASSWORT") > "") AndAlso (String.IsNullOrEmpty(txtPasswort.Text)) AndAlso (Not btnReset.Visible) Then
                MessageBox.Show("Für diesen Benutzer wurde bereits ein Passwort festgelegt. Benutzer ohne Passwörter sind nicht möglich." & vbNewLine & _
                                "Das Passwort bleibt unverändert.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf (Not chkAutomatisch.Checked) AndAlso (dtsBenutzer.GetString("BEN_PASSWORT") = "Auto") AndAlso (String.IsNullOrEmpty(txtPasswort.Text)) Then
                dbcUpdatePasswort.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcUpdatePasswort.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcUpdatePasswort.GetParameter("@id").ValueObject = IndexValue
                dbcUpdatePasswort.GetParameter("@passwort").Value = ""
                dbcUpdatePasswort.Execute()
                MessageBox.Show("Das Passwort wurde zurückgesetzt. Der Benutzer kann bei der nächsten Anmeldung mit dem Kurznamen ein neues Passwort vergeben.",
                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                dbcUpdate.GetParameter("@passwort").Value = Common.Password.Encrypt(txtPasswort.Text)
            End If
        End If

        ' Builds the rights string exactly as Insert does, including the "*" collapse and the
        ' employee check for "E".
        Dim rechte As String = ""
        Dim i As Integer
        Dim c As Integer = 0

        For i = 0 To chkRechte.Items.Count - 1
            If chkRechte.GetItemChecked(i) Then
                c += 1
                rechte += chkRechte.Items(i).ToString()(0)
            End If
        Next

        If c = chkRechte.Items.Count Then
            rechte = "*"
        End If

        If rechte.IndexOf("E") >= 0 AndAlso (cboMitarbeiter.Value Is DBNull.Value) Then
            dbcUpdate.Rollback()
            cboMitarbeiter.ShowValidateMessage()
            Return False
        End If

        dbcUpdate.GetParameter("@rechte").Value = rechte
        dbcUpdate.GetParameter("@eindeutig").ValueObject = chkEindeutig.Checked
        dbcUpdate.GetParameter("@protokoll").ValueObject = chkProtokoll.Checked
        dbcUpdate.GetParameter("@text").Value = txtText.Text
        ' Writes back the value read by LoadDialog, since this dialog has no control for it.
        dbcUpdate.GetParameter("@kal_id").ValueObject = m_KalId
        dbcUpdate.Execute()

        If Not dbcUpdate.HasErrors Then
            dbcUpdate.Commit()

            ' Runs after Commit, so a failure here does not roll back the user row.
            If lstMandant.HasChanges Then
                lstMandant.Update()
            End If

            Return True
        Else
            dbcUpdate.Rollback()
            dbcUpdate.ShowError(True)
            Return False
        End If
    End Function

#End Region

#Region " KurzChanged "

    ''' <summary>
    ''' Keeps the window title in step with the short name. Typing "super" in any case locks the
    ''' short name, fills an empty last name with "Standardbenutzer", and checks and locks every
    ''' right.
    ''' </summary>
    Private Sub KurzChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKurzname.TextChanged
        If txtKurzname.Text > "" Then
            Me.Text = txtKurzname.Text + " - Benutzer"
            If txtKurzname.Text.ToUpper = "SUPER" Then
                txtKurzname.Enabled = False
                If txtNachname.Text = "" Then
                    txtNachname.Text = "Standardbenutzer"
                End If
                Dim i As Integer
                For i = 0 To chkRechte.Items.Count - 1
                    chkRechte.SetItemChecked(i, True)
                Next
                chkRechte.Enabled = False
            End If
        Else
            Me.Text = "Unbenannt - Benutzer"
        End If
    End Sub

#End Region

#Region " GetMitarbeiterGrid "

    ''' <summary>
    ''' Tells btnMitarbeiter which form to open, here a new MitarbeiterGrid.
    ''' </summary>
    Private Sub GetMitarbeiterGridHandler(ByRef form As Control.FormBase) Handles btnMitarbeiter.GetForm
        form = New MitarbeiterGrid
    End Sub

#End Region

#Region " FormInputChanged "

    ''' <summary>
    ''' Re-evaluates the visibility of the password controls whenever automatic login is toggled.
    ''' </summary>
    Private Sub FormInputChangedHandler(sender As Object, e As EventArgs) Handles chkAutomatisch.CheckedChanged
        CheckPassword()
    End Sub

#End Region

#Region " ResetClick "

    ''' <summary>
    ''' Blanks the stored password at once through dbcUpdatePasswort, independent of Update and of
    ''' any transaction. The confirmation appears only when the command reports no errors.
    ''' </summary>
    Private Sub ResetClickHandler(sender As Object, e As EventArgs) Handles btnReset.Click
        dbcUpdatePasswort.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdatePasswort.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdatePasswort.GetParameter("@id").ValueObject = IndexValue
        dbcUpdatePasswort.GetParameter("@passwort").Value = ""
        dbcUpdatePasswort.Execute()
        If Not dbcUpdatePasswort.HasErrors Then
            MessageBox.Show("Das Passwort wurde zurückgesetzt. Der Benutzer kann bei der nächsten Anmeldung mit dem Kurznamen ein neues Passwort vergeben.",
                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

End Class
