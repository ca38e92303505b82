' Dialog for a single tariff record. LoadDialog reads the row for IndexValue into dtsTarif and
' fills the controls. Insert, Update and Delete write through their own database commands, always
' passing the user name and login time. After a successful write, each may also send the record to
' the XML interface, but only when "default" is active and the configuration is not Express or has
' Schnittstelle set. A DllNotFoundException there is ignored, so the database result stands.
' Update needs LoadDialog to have run first, because it passes m_SaveKey, the key built from the
' values as they were loaded.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Database
Imports System.Text
Public Class TarifDialog

    ''' <summary>
    ''' XML declaration plus the key built from the loaded MAN_IK and TAR_KURZ. It is set only in
    ''' LoadDialog, so it stays Nothing for a dialog that never loaded a record.
    ''' </summary>
    Private m_SaveKey As String

    Public Sub New()
        InitializeComponent()

        ' The null value is set before Fill, so the combo knows its empty value when the entries
        ' arrive.
        cboMandant.NullValue = 0
        cboMandant.Fill()
        ' Called directly because the title would otherwise stay unset until the first
        ' TextChanged.
        KurzChangedHandler(txtKurzname, Nothing)

        StartControl = txtKurzname
    End Sub

    Public Overrides Sub Create()
        ' With Express or exactly two combo entries, the second entry is selected and the panel
        ' hidden, so the user never has to choose a Mandant.
        If Config.Config.Express OrElse cboMandant.Count = 2 Then
            cboMandant.SelectSecond()
            cboMandant.Required = False
            panMandant.Visible = False
        End If
    End Sub


    Public Overrides Function Delete() As Boolean
        Dim BenKurz As String
        Dim key As String

        ' Delete reloads the row from the database instead of trusting the dialog fields, so the
        ' status and key are current.
        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsTarif.DataSet)

        If Not dbcLoad.HasErrors AndAlso dtsTarif.Rows.Count <> 0 Then
            Dim status As String = dtsTarif.GetString("TAR_STATUS")


            ' A status of "D" returns True at once, with no reference check, prompt or delete
            ' command.
            If status = "D" Then
                Return True
            Else

                ' Load Data
                BenKurz = dtsTarif.GetString("MAN_IK")
                key = dtsTarif.GetString("TAR_KURZ")

                Dim dtsCheck As New DbDataSet()
                ' The check command gets the same user, login time and id as the delete. An error
                ' from it means the tariff is still in use, and ResultText holds the table name.
                dbcCheck.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcCheck.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcCheck.GetParameter("@id").ValueObject = IndexValue

                dbcCheck.Fill(dtsCheck.DataSet)
                If dbcCheck.HasErrors Then
                    Dim tablename As String = dtsCheck.GetString("ResultText")
                    ' "Patienten" is replaced with the configured display name before it is shown.
                    If tablename = "Patienten" Then
                        tablename = Config.Config.Patient.P1
                    End If
                    MessageBox.Show("Der Tarif """ & key & """ wird noch in " & tablename & " verwendet und kann daher nicht gelöscht werden.",
                                                            key & " löschen", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Return False
                End If

                ' Button2 (No) is the default, so pressing Enter does not delete.
                If MessageBox.Show("Wollen Sie den Tarif """ & key & """ löschen?",
                                                           key & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then


                    dbcDelete.GetParameter("@ben_kurz").Value = DbConnection.UserName
                    dbcDelete.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                    dbcDelete.GetParameter("@id").ValueObject = IndexValue
                    dbcDelete.Execute()

                    If Not dbcDelete.HasErrors Then
                        If XmlInterface.Active("default") Then
                            If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                                Try
                                    ' The key uses the MAN_IK and TAR_KURZ read from the database,
                                    ' not the current control values.
                                    Dim saveKey As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlTarif.FormatKey(BenKurz, key)

                                    ' The result is True only when DeleteXml returns 0. A missing
                                    ' DLL falls through to Return True.
                                    Return (XmlInterface.XmlDll.DeleteXml(saveKey) = 0)
                                Catch ex As DllNotFoundException
                                End Try
                            End If
                        End If

                        Return True

                    Else
                        Return False
                    End If

                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the new id on success, or Nothing if the insert failed or publishing reported
    ''' failure.
    ''' </summary>
    Public Overrides Function Insert() As Object
        Dim dtsInsert As New DbDataSet

        dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsert.GetParameter("@ik").ValueObject = cboMandant.GetValue("MAN_IK")
        dbcInsert.GetParameter("@kurz").Value = txtKurzname.Text
        dbcInsert.GetParameter("@privat").ValueObject = chkPrivat.Checked
        dbcInsert.GetParameter("@text").Value = txtText.Text
        dtsInsert.DataSet = dbcInsert.Execute()

        If Not dbcInsert.HasErrors Then
            ' IndexValue is set before publishing, so it holds the new id even when InsertXml
            ' returns 0 or less and Insert returns Nothing.
            IndexValue = dtsInsert.GetInteger("ResultId")

            ' Publish Data
            If XmlInterface.Active("default") Then
                If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                    Try
                        Dim ik As String = DataConvert.ReadString(cboMandant.GetValue("MAN_IK"))
                        Dim saveKey As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlTarif.FormatKey(ik, txtKurzname.Text)
                        Dim saveData As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlTarif.FormatData(ik, txtKurzname.Text)

                        ' The buffer's capacity (1000) is passed as its size to InsertXml.
                        Dim sb As New StringBuilder(1000)

                        If MainModule.XmlDll.InsertXml(saveKey, saveData, sb, sb.Capacity) > 0 Then
                            Return IndexValue
                        Else
                            Return Nothing
                        End If
                    Catch ex As DllNotFoundException
                    End Try
                End If
            End If

            Return IndexValue
        Else
            Return Nothing
        End If

    End Function

    Public Overrides Sub LoadDialog()
        ' Cleared first so rows from an earlier load cannot remain if this fill returns nothing.
        dtsTarif.Clear()

        dbcLoad.GetParameter("@id").ValueObject = IndexValue
        dbcLoad.Fill(dtsTarif.DataSet)

        ' The Mandant is fixed once a tariff exists: it is either hidden or disabled, and no
        ' longer required.
        cboMandant.Value = dtsTarif.GetInteger("TAR_MAN_ID")
        cboMandant.Required = False
        If Config.Config.Express OrElse cboMandant.Count = 2 Then
            panMandant.Visible = False
        Else
            cboMandant.Enabled = False
        End If

        txtKurzname.Text = dtsTarif.GetString("TAR_KURZ")
        chkPrivat.Checked = dtsTarif.GetBoolean("TAR_PRIVAT")
        txtText.Text = dtsTarif.GetString("TAR_TEXT")

        ' Save Data
        m_SaveKey = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlTarif.FormatKey(dtsTarif.GetString("MAN_IK"), txtKurzname.Text)
        ' Refreshes the title explicitly, in case the loaded short name equals the current text
        ' and no TextChanged fires.
        KurzChangedHandler(txtKurzname, Nothing)
    End Sub

    Protected Overrides Function LoadLayout() As String
        ' Layouts are stored under the dialog's Name.
        Return DbLayout.LoadLayout(Name)
    End Function

    Protected Overrides Sub SaveLayout(xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub

    ''' <summary>
    ''' Only short name, private flag and text are sent; the Mandant cannot change here.
    ''' </summary>
    Public Overrides Function Update() As Boolean

        dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcUpdate.GetParameter("@id").ValueObject = IndexValue
        dbcUpdate.GetParameter("@kurz").Value = txtKurzname.Text
        dbcUpdate.GetParameter("@privat").ValueObject = chkPrivat.Checked
        dbcUpdate.GetParameter("@text").Value = txtText.Text
        dbcUpdate.Execute()

        If Not dbcUpdate.HasErrors Then
            ' Publish Data
            If XmlInterface.Active("default") Then
                If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                    Try
                        Dim ik As String = DataConvert.ReadString(cboMandant.GetValue("MAN_IK"))

                        Dim saveKey As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlTarif.FormatKey(ik, txtKurzname.Text)
                        Dim saveData As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlTarif.FormatData(ik, txtKurzname.Text)

                        Dim sb As New StringBuilder(1000)

                        ' The buffer carries the new key while m_SaveKey carries the key as
                        ' loaded. Renaming "A" to "B" passes the key for "A" with data and buffer
                        ' for "B".
                        sb.Append(saveKey)

                        ' Success means UpdateInbox returned more than 0. A missing DLL falls
                        ' through to Return True.
                        Return (Database.Database.UpdateInbox(m_SaveKey, saveData, sb, sb.Capacity) > 0)
                    Catch ex As DllNotFoundException
                    End Try
                End If
            End If

            Return True
        Else
            Return False
        End If

    End Function
    Private Sub KurzChangedHandler(sender As Object, e As System.EventArgs) Handles txtKurzname.TextChanged
        ' String comparison with "" is true for any non-empty text. "ABC" gives "ABC - Tarif", and
        ' empty text gives "Unbenannt - Tarif".
        If txtKurzname.Text > "" Then
            Text = txtKurzname.Text & " - Tarif"
        Else
            Text = "Unbenannt - Tarif"
        End If
    End Sub

End Class
