''' <summary>
''' Returns Yes after a successful backup, No or Cancel otherwise.
''' </summary>
Public Class SicherungDialog

#Region "Überschriebene Methoden"
    ''' <summary>
    ''' Lädt die Position und Größe des Fensters aus den Einstellungen.
    ''' </summary>
    ''' <returns>Die Informationen über die Position und Größe des
    ''' Fensters.</returns>
    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function

    ''' <summary>
    ''' Initialisiert das Fenster. 
    ''' </summary>
    ''' <param name="e">Die Parameter des OnLoad-Ereignisses.</param>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        setBackupFolder.Read()
        txtOrdner.Text = setBackupFolder.GetString()
        ' With no stored setting, the program folder is offered.
        If txtOrdner.Text = "" Then txtOrdner.Text = Application.StartupPath
    End Sub

    ''' <summary>
    ''' Speichert die Position und Größe des Fensters in den Einstellungen.
    ''' </summary>
    ''' <param name="xml">Die Informationen über die Position und Größe des
    ''' Fensters.</param>
    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub
#End Region

#Region "Ereignismethoden"
    ''' <summary>
    ''' Öffnet den Ordnerdialog für die Auswahl des Sicherungsordners.
    ''' </summary>
    ''' <param name="sender">Wird ignoriert.</param>
    ''' <param name="e">Wird ignoriert.</param>
    Private Sub btnDatei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDatei.Click
        dlgFolder.Description = "Wählen Sie den Ordner für die Sicherung aus"
        If dlgFolder.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtOrdner.Text = dlgFolder.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Wenn die Sicherung abgebrochen wird.
    ''' </summary>
    ''' <param name="sender">Wird ignoriert.</param>
    ''' <param name="e">Wird ignoriert.</param>
    Private Sub btnNo_Click( _
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnNo.Click
        DialogResult = Windows.Forms.DialogResult.No
    End Sub

    ''' <summary>
    ''' Wenn die Datenbanksicherung erstellt werden soll.
    ''' </summary>
    ''' <param name="sender">Wird ignoriert.</param>
    ''' <param name="e">Wird ignoriert.</param>
    Private Async Sub btnYes_Click( _
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnYes.Click
        ' A failed validation exits before any control is disabled.
        If Validate(True) = False Then Exit Sub
        Try
            barProgress.Visible = True
            lblProzent.Visible = True
            ' The Await hands the UI thread back while the backup runs, so every input is disabled
            ' to prevent a second start or a change of folder mid-run.
            btnYes.Enabled = False
            btnNo.Enabled = False
            btnCancel.Enabled = False
            btnDatei.Enabled = False
            txtOrdner.Enabled = False
            lblProzent.Text = "Wird ausgeführt"
            ' Refresh paints the label at once, before the backup starts.
            lblProzent.Refresh()
            ControlBox = False ' Verhindert schließen
            Cursor = Cursors.WaitCursor

            ' The database backed up is the catalog of the default connection; the progress bar is
            ' passed on so the backup can update it.
            Dim backup As Backup = New Backup(Priderex.Common.DbCommand.DefaultConnection.InitialCatalog, txtOrdner.Text, barProgress)
            Await backup.RunAsync()

            MessageBox.Show("Die Sicherung wurde erfolgreich durchgeführt.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The folder is only remembered after a successful backup, so a failing folder is not
            ' offered again next time.
            setBackupFolder.SetValue(txtOrdner.Text)
            DialogResult = Windows.Forms.DialogResult.Yes
            Close()
        Catch ex As System.InvalidOperationException
            MessageBox.Show("Bei der Sicherung ist ein Fehler aufgetreten." & vbNewLine & vbNewLine & ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As System.UnauthorizedAccessException
            Dim attr = New System.IO.FileInfo(txtOrdner.Text).Attributes
            MessageBox.Show("Sie haben keine Schreibberechtigung auf diesen Ordner.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As System.IO.DirectoryNotFoundException
            MessageBox.Show("Der Zielordner für die Datensicherung konnte nicht gefunden werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As System.IO.IOException
            MessageBox.Show("Bei der Sicherung ist ein Fehler aufgetreten." & vbNewLine & vbNewLine & ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Finally also runs after success, just after Close.
            barProgress.Visible = False
            lblProzent.Visible = False
            btnYes.Enabled = True
            btnNo.Enabled = True
            btnCancel.Enabled = True
            btnDatei.Enabled = True
            txtOrdner.Enabled = True
            ControlBox = True
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region
End Class
