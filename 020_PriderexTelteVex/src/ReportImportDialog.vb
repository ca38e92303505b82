' Imports an ActiveReports template (.rpx) that the user picks into the ST_REPORT table.
' btnDatei_Click picks the file and fills m_FileName and the name fields. Validate insists that a
' file was picked, and OKButtonClickHandler turns the two checkboxes into an area string before
' calling ImportReport. ImportReport looks the name up with PRC_GET_REPORT: a new name is inserted
' directly, while an existing one is replaced only after the user agrees, by marking the old row
' 'I' and inserting a fresh 'A' row through InsertReport. The dialog's layout is stored and
' restored under the form name.
Imports System.Data
Imports System.Windows.Forms
Imports Priderex.Common
Imports Priderex.TelteVex.Database

''' <summary>
''' Zum Importieren von Druckvorlagen.
''' </summary>
Public Class ReportImportDialog
    ''' <summary>
    ''' Full path of the chosen template; it is reset to an empty string whenever the choice is
    ''' cancelled or rejected, and that empty value is what Validate checks for.
    ''' </summary>
    Private m_FileName As String

    ''' <summary>
    ''' Importiert einen Report.
    ''' </summary>
    Private Sub ImportReport(ByVal fileName As String, ByVal reportBereich As String, ByVal reportKommentar As String)
        Dim reportName As String = ""

        ' Only the part after the last backslash or slash is used as the report name, e.g.
        ' "C:\Vorlagen\kalender.rpx" or "/home/vorlagen/kalender.rpx" gives "kalender.rpx".
        Dim nPos As Integer = fileName.LastIndexOfAny("\/".ToCharArray())
        ' A path with neither separator leaves reportName empty, and then the lookup and import
        ' below are skipped without any message.
        If nPos >= 0 Then
            reportName = fileName.Substring(nPos + 1)
        End If

        'Report Daten holen.
        Dim cmd As New DbCommand(CommandType.StoredProcedure, "PRC_GET_REPORT")
        ' Errors are not shown to the user by the command itself; HasErrors is read after Fill
        ' instead.
        cmd.HasResult = False
        cmd.ShowErrors = False

        Dim prm As New DbParameter("@ben_kurz", GetType(String))
        prm.Value = DbConnection.UserName
        cmd.Parameters.Add(prm)

        prm = New DbParameter("@anm_zeit", GetType(DateTime))
        prm.ValueObject = DbConnection.LoginTime
        cmd.Parameters.Add(prm)

        ' @name is added without a value and is filled in only once a non-empty name is known.
        cmd.Parameters.Add(New DbParameter("@name", GetType(String)))


        If reportName > "" Then
            Dim dst As New DbDataSet()

            cmd.GetParameter("@name").Value = reportName
            cmd.Fill(dst.DataSet)
            ' A failed lookup is treated like an unknown name, so the file is inserted as a new
            ' template instead of asking whether to overwrite.
            If cmd.HasErrors OrElse dst.Rows.Count = 0 Then
                Dim fs1 As New IO.StreamReader(fileName)
                Dim reportText As String = fs1.ReadToEnd()
                fs1.Close()

                ' Without a description, the name is title-cased and cut before ".rpx": for
                ' "KALENDER.rpx" nPos is 8, Substring(1, 7) is "ALENDER", giving "Kalender".
                ' IndexOf is case-sensitive, so "KALENDER.RPX" keeps its extension and becomes
                ' "Kalender.rpx".
                If reportKommentar = "" Then
                    nPos = reportName.IndexOf(".rpx")
                    If nPos >= 0 Then
                        reportKommentar = reportName.Substring(0, 1).ToUpper() + reportName.Substring(1, nPos - 1).ToLower()
                    Else
                        reportKommentar = reportName.Substring(0, 1).ToUpper() + reportName.Substring(1).ToLower()
                    End If
                End If

                ' New templates get the current time as their date, whereas an overwrite uses the
                ' file's last write time.
                If Not InsertReport(reportName, reportText, Now, "A", reportKommentar, reportBereich) Then
                    MessageBox.Show("Fehler beim Einlesen von """ & fileName & """.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                Dim reportAnswer As DialogResult = MessageBox.Show("Die Druckvorlage " & reportName & " ist bereits vorhanden. Wollen Sie die Druckvorlage überschreiben?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If reportAnswer = DialogResult.Yes Then
                    'Soll die Druckvorlage überschrieben werden.
                    Dim fs1 As New IO.StreamReader(fileName)
                    Dim reportText As String = fs1.ReadToEnd()
                    fs1.Close()
                    Dim reportDate As Date = IO.File.GetLastWriteTime(fileName)
                    If reportKommentar = "" Then
                        ' An empty description keeps the stored one, and a non-empty stored area
                        ' replaces the one derived from the checkboxes.
                        reportKommentar = dst.GetString("REP_KOMMENTAR")
                    End If

                    If dst.GetString("REP_BEREICH") > "" Then
                        reportBereich = dst.GetString("REP_BEREICH")
                    End If

                    If dst.GetInteger("REP_VERSION") = 0 OrElse dst.GetBoolean("REP_KUNDE") = False Then
                        ' The old row is first set to status 'I' and the new one is inserted as
                        ' 'A'; if the insert fails, the old row is set back to 'A', so an active
                        ' row exists again for the name.
                        DbCommand.ExecuteNonQuery("update ST_REPORT set REP_STATUS = 'I' where REP_ID = " & DataConvert.Write(dst.GetInteger("REP_ID")), True)
                        If Not InsertReport(reportName, reportText, reportDate, "A", reportKommentar, reportBereich) Then
                            Dim restore As New DbCommand(CommandType.Text, "update ST_REPORT set REP_STATUS = 'A' where REP_ID = @id")
                            restore.Parameters.Add(New DbParameter("@id", GetType(Integer), dst.GetInteger("REP_ID")))
                            restore.Execute()
                            MessageBox.Show("Fehler beim Einlesen von """ & fileName & """.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        DbCommand.ExecuteNonQuery("update ST_REPORT set REP_STATUS = 'I' where REP_ID = " & DataConvert.Write(dst.GetInteger("REP_ID")), True)
                        If Not InsertReport(reportName, reportText, reportDate, "A", reportKommentar, reportBereich) Then
                            Dim restore As New DbCommand(CommandType.Text, "update ST_REPORT set REP_STATUS = 'A' where REP_ID = @id")
                            restore.Parameters.Add(New DbParameter("@id", GetType(Integer), dst.GetInteger("REP_ID")))
                            restore.Execute()
                            MessageBox.Show("Fehler beim Einlesen von """ & fileName & """.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Neue Druckvorlage einfügen.
    ''' </summary>
    Private Function InsertReport(ByVal reportName As String, ByVal reportText As String, ByVal reportDate As DateTime, ByVal reportStatus As String, ByVal reportKommentar As String, ByVal reportBereich As String) As Boolean
        ' Sends user, login time and all template fields to PRC_INSERT_REPORT. Errors are not
        ' displayed here but come back as False, so each caller shows its own message.
        Dim cmd As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_REPORT")
        cmd.HasResult = False
        cmd.ShowErrors = False

        Dim prm As New DbParameter("@ben_kurz", GetType(String))
        prm.Value = DbConnection.UserName
        cmd.Parameters.Add(prm)

        prm = New DbParameter("@anm_zeit", GetType(DateTime))
        prm.ValueObject = DbConnection.LoginTime
        cmd.Parameters.Add(prm)

        'Name, ReportText, ReportStatus, ReportKommentar, ReportBereich
        cmd.Parameters.Add(New DbParameter("@name", reportName))
        Dim prmText As New DbParameter("@text", GetType(String))
        prmText.BinaryText = True
        prmText.Value = reportText
        cmd.Parameters.Add(prmText)

        cmd.Parameters.Add(New DbParameter("@datum", reportDate))

        cmd.Parameters.Add(New DbParameter("@kommentar", reportKommentar))
        cmd.Parameters.Add(New DbParameter("@bereich", reportBereich))
        cmd.Parameters.Add(New DbParameter("@status", reportStatus))
        cmd.Execute()

        Return Not cmd.HasErrors
    End Function


    ''' <summary>
    ''' Lädt das gespeicherte Layout.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        ' The layout is keyed by the form name, so LoadLayout and SaveLayout share one stored
        ' entry per dialog.
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    ''' <summary>
    ''' Speichert das Layout.
    ''' </summary>
    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    ''' <summary>
    ''' Validiert den Inhalt der Steuerelemente.
    ''' </summary>
    Public Overrides Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
        ' Base validation runs first, and the file choice is checked only if it passes. In VB an
        ' uninitialised m_FileName compares equal to "", so a dialog where no file was ever chosen
        ' fails here.
        If MyBase.Validate(showMessage) Then
            If m_FileName = "" Then
                MessageBox.Show("Bitte wählen Sie eine Datei aus.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Nach einer Datei suchen.
    ''' </summary>
    Private Sub btnDatei_Click(sender As System.Object, e As System.EventArgs) Handles btnDatei.Click
        Dim dlg As New OpenFileDialog
        dlg.CheckFileExists = True
        dlg.Filter = "ActiveReports-Druckvorlage|*.rpx"
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            m_FileName = dlg.FileName
            ' The check looks for a dot anywhere in the full path, but the extension is taken
            ' after the last dot, so a path like "C:\a.b\vorlage" yields "b\vorlage" and is
            ' rejected.
            If m_FileName.IndexOf("."c) >= 0 Then
                Dim extension As String = ""
                Try
                    extension = m_FileName.Substring(m_FileName.LastIndexOf("."c) + 1)
                Catch
                End Try

                If extension.ToLower <> "rpx" Then
                    MessageBox.Show("Es können nur ActiveReports-Druckvorlagen (*.rpx) importiert werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    m_FileName = ""
                    Exit Sub
                Else
                    ' Shows the bare file name and proposes it without its extension as the
                    ' description: "C:\Vorlagen\kalender.rpx" gives "kalender.rpx" and "kalender".
                    txtDatei.Text = m_FileName.Substring(m_FileName.LastIndexOfAny("\/".ToCharArray()) + 1)
                    txtBeschreibung.Text = txtDatei.Text.Substring(0, txtDatei.Text.LastIndexOf("."c))
                End If
            Else
                MessageBox.Show("Es können nur ActiveReports-Druckvorlagen (*.rpx) importiert werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                m_FileName = ""
                Exit Sub
            End If
        Else
            ' Cancelling clears the selection, so Validate blocks OK until a new file is chosen.
            m_FileName = ""
            txtDatei.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Die Druckvorlage importieren.
    ''' </summary>
    Private Sub OKButtonClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Validate() Then
            ' Calendar maps to "Terminzettel", appointment list to "Termine", both to
            ' "Termine/Terminzettel", and neither to an empty area.
            If chkKalender.Checked Then
                If chkTerminliste.Checked Then
                    ImportReport(m_FileName, "Termine/Terminzettel", txtBeschreibung.Text)
                Else
                    ImportReport(m_FileName, "Terminzettel", txtBeschreibung.Text)
                End If
            Else
                If chkTerminliste.Checked Then
                    ImportReport(m_FileName, "Termine", txtBeschreibung.Text)
                Else
                    ImportReport(m_FileName, "", txtBeschreibung.Text)
                End If
            End If
            ' The dialog closes with OK whatever happened inside ImportReport, since that method
            ' reports failures only by message box.
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

End Class
