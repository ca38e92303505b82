' Edits one category record in a dialog, backed by database commands for loading, checking,
' inserting, updating and deleting by IndexValue. When the "default" XML interface is active and
' the program is not in Express mode without an interface, each successful insert, update or
' delete is also written to an XML inbox. The key for that inbox is an XML declaration followed by
' XmlKategorie.FormatKey(mandant IK, name). LoadDialog keeps the loaded key in m_SaveKey so Update
' can find the inbox entry under its old name. The window title follows the name field, and a
' chosen icon file is stored as a string through DataConvert.
Public Partial Class KategorieDialog
    Inherits Control.DialogBase

#Region " Windows Form Designer generated Methods "

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Text = Config.Kategorie.S1
        Me.cboMandant.NullValue = 0
        Me.cboMandant.Fill()

        ' Called directly so the title is set before any typing; with an empty name it reads
        ' "Unbenannt - " plus the singular label.
        NameChangedHandler(Me.txtName, Nothing)
        Me.StartControl = Me.txtName
        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Inbox key of the record as it was loaded. It is set only by LoadDialog and passed by Update
    ''' as the key of the entry to replace.
    ''' </summary>
    Private m_SaveKey As String

    Public Overrides Sub Create()
        ' In Express mode, or when the combo holds exactly two entries, the second entry is
        ' selected and the mandant panel is hidden, so the user never picks one.
        If Config.Express OrElse Me.cboMandant.Count = 2 Then
            Me.cboMandant.SelectSecond()
            Me.cboMandant.Required = False
            Me.panMandant.Visible = False
        End If
    End Sub

    Public Overrides Function Delete() As Boolean
        Dim strMandantIK As String
        Dim strKatName As String
        Dim rc As DialogResult

        ' The record is reloaded here rather than read from the fields, because MAN_IK and
        ' KAT_NAME are needed for the messages and for the XML key.
        dbcLoad.GetParameter("@id").ValueObject = Me.IndexValue
        dbcLoad.Fill(dtsKategorie.DataSet)

        ' A load error or a missing row means there is nothing to delete, so the result is False.
        If dbcLoad.HasErrors OrElse dtsKategorie.Rows.Count = 0 Then
            Return False
        End If

        ' Status "D" counts as already deleted, so True is returned without asking or running
        ' dbcDelete.
        If dtsKategorie.GetString("KAT_STATUS") = "D" Then
            Return True
        End If

        strMandantIK = dtsKategorie.GetString("MAN_IK")
        strKatName = dtsKategorie.GetString("KAT_NAME")

        Dim dbsResult As New Common.DbDataSet

        dbcCheck.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcCheck.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        dbcCheck.GetParameter("@id").ValueObject = Me.IndexValue
        ' dbcCheck reports through HasErrors that the category is still in use. ResultText then
        ' names where it is used, and "Patienten" is replaced by the configured patient plural.
        dbcCheck.Fill(dbsResult.DataSet)

        If dbcCheck.HasErrors Then
            Dim strMsg As String = dbsResult.GetString("ResultText")
            If strMsg = "Patienten" Then strMsg = Config.Patient.P1
            MessageBox.Show(Config.Kategorie.Full1 & " """ & strKatName & """ wird noch in " & strMsg & " verwendet und kann daher nicht gelöscht werden.", strKatName & " löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' Button2 makes "No" the default, so pressing Enter cancels the delete.
        rc = MessageBox.Show("Wollen Sie " & Config.Kategorie.A4 & " " & Config.Kategorie.S4 & " """ & strKatName & """ löschen?", Database.License.Kurz & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If rc <> DialogResult.Yes Then
            Return False
        End If

        dbcDelete.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcDelete.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        dbcDelete.GetParameter("@id").ValueObject = Me.IndexValue
        dbcDelete.Execute()

        ' Stays True when the inbox is inactive. It becomes False if DeleteXml returns non-zero or
        ' the DLL is missing, even though the database delete has already run.
        Dim blnOK As Boolean = True
        If Not dbcDelete.HasErrors Then
            ' Inbox-Eintrag löschen
            If XmlInterface.Active("default") Then
                If Not Config.Express OrElse Config.Schnittstelle Then
                    Try
                        Dim strKey As String
                        strKey = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlKategorie.FormatKey(strMandantIK, strKatName)

                        blnOK = XmlInterface.XmlDll.DeleteXml(strKey) = 0
                    Catch ex As DllNotFoundException
                        blnOK = False
                    End Try
                End If
            End If

            MainWindow.SetPatientKatgorieVisible()
            Return blnOK
        End If
        Return False
    End Function

    ''' <summary>
    ''' The image is detached before it is disposed, so the picture box never holds a disposed
    ''' image.
    ''' </summary>
    Private Sub DisposeImage()
        If Not Me.boxIcon.Image Is Nothing Then
            Dim img As Image = Me.boxIcon.Image
            Me.boxIcon.Image = Nothing
            img.Dispose()
        End If
    End Sub

    Public Overrides Function Insert() As Object
        Dim dbsResult As New Common.DbDataSet

        dbcInsert.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        dbcInsert.GetParameter("@name").Value = Me.txtName.Text
        dbcInsert.GetParameter("@text").Value = Me.txtText.Text
        dbcInsert.GetParameter("@icon").ValueObject = Common.DataConvert.ImageToString(Me.boxIcon.Image)
        dbcInsert.GetParameter("@ik").ValueObject = Me.cboMandant.GetValue("MAN_IK")

        ' Execute returns the result set, which carries the new record's ResultId.
        dbsResult.DataSet = dbcInsert.Execute()

        If Not dbcInsert.HasErrors Then
            Me.IndexValue = dbsResult.GetInteger("ResultId")
            MainWindow.SetIcons()
            MainWindow.SetPatientKatgorieVisible()

            If XmlInterface.Active("default") Then
                If Not Config.Express OrElse Config.Schnittstelle Then
                    Try
                        Dim strMandantIK As String = Common.DataConvert.ReadString(Me.cboMandant.GetValue("MAN_IK"))
                        Dim strKey As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlKategorie.FormatKey(strMandantIK, Me.txtName.Text)
                        Dim strData As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlKategorie.FormatData(strMandantIK, Me.txtName.Text)
                        Dim strError As New System.Text.StringBuilder(1000)

                        ' A positive return from InsertXml counts as success, and the
                        ' 1000-character buffer receives any error text. On failure Nothing is
                        ' returned, although the database row already exists.
                        If XmlInterface.XmlDll.InsertXml(strKey, strData, strError, strError.Capacity) > 0 Then
                            Return Me.IndexValue
                        Else
                            Return Nothing
                        End If
                    Catch ex As DllNotFoundException
                    End Try
                End If
            End If
            ' Also reached when the XML DLL is missing, because that exception is swallowed.
            Return Me.IndexValue
        End If
        Return Nothing
    End Function

    Public Overrides Sub LoadDialog()
        Dim strMandantIK As String
        Dim strKatName As String

        ' Clearing first keeps rows from an earlier load from mixing with the new one.
        Me.dtsKategorie.Clear()
        Me.dbcLoad.GetParameter("@id").ValueObject = Me.IndexValue
        Me.dbcLoad.Fill(Me.dtsKategorie.DataSet)

        Me.cboMandant.Value = Me.dtsKategorie.GetInteger("KAT_MAN_ID")
        ' The mandant of an existing category is fixed. The combo is either hidden or disabled,
        ' and Update does not send a mandant.
        Me.cboMandant.Required = False

        If Config.Express OrElse Me.cboMandant.Count = 2 Then
            Me.panMandant.Visible = False
        Else
            Me.cboMandant.Enabled = False
        End If

        strKatName = dtsKategorie.GetString("KAT_NAME")
        Me.txtName.Text = strKatName
        Me.txtText.Text = dtsKategorie.GetString("KAT_TEXT")

        Me.boxIcon.Image = Common.DataConvert.StringToImage(Me.dtsKategorie.GetString("KAT_ICON"))

        strMandantIK = Me.dtsKategorie.GetString("MAN_IK")
        ' The key is built from the name as loaded, before any edit, so Update can still address
        ' the old inbox entry after a rename.
        m_SaveKey = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlKategorie.FormatKey(strMandantIK, Me.txtName.Text)

        ' Setting the same text may not raise TextChanged, so the title is refreshed explicitly.
        NameChangedHandler(Me.txtName, Nothing)
    End Sub

    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    Public Overrides Function Update() As Boolean
        dbcUpdate.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        dbcUpdate.GetParameter("@id").ValueObject = Me.IndexValue
        dbcUpdate.GetParameter("@name").Value = Me.txtName.Text
        dbcUpdate.GetParameter("@text").Value = Me.txtText.Text
        dbcUpdate.GetParameter("@icon").ValueObject = Common.DataConvert.ImageToString(Me.boxIcon.Image)
        dbcUpdate.Execute()

        If dbcUpdate.HasErrors Then Return False

        ' Patientenliste updaten
        MainWindow.SetIcons()
        ' The grid is refreshed so that changed names and icons show in the patient list.
        MainWindow.PatientTask.grdPatient.Refresh()

        If XmlInterface.Active("default") Then
            If Not Config.Express OrElse Config.Schnittstelle Then
                Try
                    Dim strMandantIK As String = Common.DataConvert.ReadString(Me.cboMandant.GetValue("MAN_IK"))
                    Dim strKey As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlKategorie.FormatKey(strMandantIK, Me.txtName.Text)
                    Dim strData As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlKategorie.FormatData(strMandantIK, Me.txtName.Text)
                    Dim strError As New System.Text.StringBuilder(1000)
                    ' The buffer is pre-filled with the key for the new name, while m_SaveKey, the
                    ' old key, is passed as the first argument.
                    strError.Append(strKey)
                    ' The result is True only if UpdateInbox returns a positive value.
                    Return (Database.Database.UpdateInbox(m_SaveKey, strData, strError, strError.Capacity) > 0)
                Catch ex As DllNotFoundException
                End Try
            End If
        End If
        Return True
    End Function

    Private Sub NameChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles txtName.TextChanged
        ' Any non-empty string compares greater than "". For example, "Diabetes" gives "Diabetes -
        ' " plus the singular label.
        If Me.txtName.Text > "" Then
            Me.Text = Me.txtName.Text & " - " & Config.Kategorie.S1
        Else
            Me.Text = "Unbenannt - " & Config.Kategorie.S1
        End If
    End Sub

    Private Sub SelectIconHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectIcon.Click
        Dim dlg As New System.Windows.Forms.OpenFileDialog
        dlg.CheckFileExists = True
        dlg.CheckPathExists = True
        dlg.DefaultExt = "ico"
        dlg.Filter = "Symboldateien|*.ico|Alle Dateien(*.*)|*.*"
        dlg.InitialDirectory = Application.StartupPath
        dlg.Multiselect = False
        dlg.Title = "Symboldatei auswählen..."

        If dlg.ShowDialog() = DialogResult.OK Then
            ' The command bar is disabled while the old image is disposed and the new one is
            ' loaded.
            Me.barCommand.Enabled = False
            DisposeImage()
            ' Image.FromFile keeps the file open for as long as the image lives. DisposeImage
            ' releases it.
            Me.boxIcon.Image = Drawing.Image.FromFile(dlg.FileName)
            Me.barCommand.Enabled = True
        End If
        dlg.Dispose()
    End Sub

    Private Sub RemoveIconHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveIcon.Click
        ' This leaves boxIcon empty, so the next save stores ImageToString of Nothing.
        DisposeImage()
    End Sub

End Class
