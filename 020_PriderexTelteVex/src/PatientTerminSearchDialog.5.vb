' Runs the appointment search for the selected patient and trims its results in the dialog. Search
' copies the dialog's inputs into the dbcFind parameters, runs the search behind a wait form,
' loads the result into dtsTermin, binds it to grdTermin and collapses the date groups.
' FilterSearchResults works on the rows in dtsTermin and shares TrefferCollection and btnTermin
' with Search. It rejects whole hits (all rows sharing a TREFFER value), deletes their rows, and
' leaves btnTermin enabled only while rows remain.
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports System.Windows.Forms
Imports Janus.Windows.GridEX

#Region "Imports"

#End Region

Partial Public Class PatientTerminSearchDialog
  Inherits Priderex.Control.DialogBase

#Region "Members"
#End Region

#Region "Methods"

  ''' <summary>
  ''' Bereinigt die unerwünschten Treffer der Suche
  ''' - Ausschluss von weiteren Terminen, die sich zwischen dem Termin des Patienten und dem gesuchten
  '''   Datum befinden und für den Mitarbeiter sind.
  ''' - Reduzierung der gefundenen Patienten-Termine, so daß nur die nächstliegenden erhalten bleiben.
  ''' </summary>
  Private Sub FilterSearchResults()
    Dim rows As ArrayList = New ArrayList
    Dim row As DataRow
    Dim termin_id As Object
    Dim leistung As Object
    Dim beginn As Date
    Dim mitarbeiter As Integer
    Dim treffer As Integer
    Dim anzahl As Integer

    ' TrefferCollection is rebuilt here: the first loop adds each distinct TREFFER, the second
    ' removes the rejected ones.
    Me.TrefferCollection.Clear()

    'PERFORMANCE: Es soll nur noch einmal abgefragt werden, ob da ein Termin existiert
    Dim Logs As Hashtable = New Hashtable

    ' rows collects rejected TREFFER values rather than row indexes, so one failing row rejects
    ' every row of that hit.
    For i As Integer = Me.dtsTermin.Rows.Count - 1 To 0 Step -1
      row = Me.dtsTermin.Rows.Item(i)

      termin_id = row.Item("LGR_ID")
      leistung = row.Item("LGR_ID")

      beginn = DataConvert.ReadDateTime(row.Item("TER_BEGINN"))

      treffer = DataConvert.ReadInteger(row.Item("TREFFER"))

      anzahl = 0
      If Logs.Contains(beginn.ToShortDateString) Then
        anzahl = Logs.Item(beginn.ToShortDateString)

      Else
        ' Counts the patient's non-deleted appointments on the row's calendar day by comparing
        ' TER_BEGINN truncated to midnight with beginn.Date.
        Using dbcAnzahl As New DbCommand
          dbcAnzahl.CommandText = "SELECT COUNT(TER_ID) " &
                                  "FROM ST_TERMIN " &
                                  "WHERE TER_DELETED <> 1 AND " &
                                  "CONVERT(datetime, DATEDIFF(DAY, 0, TER_BEGINN)) = ? AND " &
                                  "TER_PAT_ID = ?"
          dbcAnzahl.Parameters.Add(New DbParameter("@beginn", beginn.Date))
          dbcAnzahl.Parameters.Add(New DbParameter("@pat_id", Me.cboPatient.Value))

          anzahl = DataConvert.ReadInteger(dbcAnzahl.Execute)
        End Using
      End If

      ' -> Bereits ein Termin vorhanden?
      If (anzahl > 0) AndAlso Not rows.Contains(treffer) Then
        ' Example: the patient already has two appointments that day (anzahl = 2) and hit 7 is not
        ' yet listed; 7 is added, and the second loop drops every row of hit 7.
        rows.Add(treffer)

      Else
        ' -1 stands for no employee filter, used when cboMitarbeiter holds DBNull.
        mitarbeiter = -1
        If Not cboMitarbeiter.Value Is DBNull.Value Then
          mitarbeiter = cboMitarbeiter.Value
        End If

        ' -> Folgetermin und kein Termin vorhanden?
        If DataConvert.ReadInteger(row.Item("FOLGE")) = 1 AndAlso Not DayTimeSelector.Available(beginn) OrElse
           (mitarbeiter > -1 And Not DataConvert.ReadInteger(row.Item("TER_MIT_ID")) = mitarbeiter And Not row.Item("TER_MIT_ID") Is DBNull.Value) OrElse
           rows.Contains(treffer) Then
          ' AndAlso binds tighter than OrElse, so the hit is rejected in three cases. The first is
          ' a follow-up row (FOLGE = 1) on a day DayTimeSelector reports unavailable. The second
          ' is an employee filter combined with a different, non-null TER_MIT_ID. The third is a
          ' hit that is already listed.
          rows.Add(treffer)
        End If
      End If

      If Not Me.TrefferCollection.Contains(treffer) Then
        Me.TrefferCollection.Add(treffer)
      End If
    Next

    ' Runs backwards so RemoveAt does not shift rows still to be visited.
    For j As Integer = Me.dtsTermin.Rows.Count - 1 To 0 Step -1
      treffer = DataConvert.ReadInteger(Me.dtsTermin.Rows.Item(j).Item("TREFFER"))

      If rows.Contains(treffer) Then
        Me.dtsTermin.Rows.RemoveAt(j)
        Me.TrefferCollection.Remove(treffer)
      End If
    Next

    ' Tells the user when filtering left no rows.
    If (Me.dtsTermin.Rows.Count = 0) Then
      MessageBox.Show("Für den angegebenen Zeitpunkt konnten keine freien Termine gefunden werden.",
                      "Termine suchen",
                      MessageBoxButtons.OK,
                      MessageBoxIcon.Asterisk)
    End If

    Me.btnTermin.Enabled = (Me.dtsTermin.Rows.Count > 0)
  End Sub

  Private Function Search() As Boolean
    Dim frm As WaitForm

    ' On Azure the session language is set to German, which affects how SQL Server parses and
    ' names dates for that session.
    If Database.Database.AzureFlag = 1 Then
      DbCommand.ExecuteNonQuery("SET LANGUAGE Deutsch", True)
    End If

    Me.btnTermin.Enabled = False

    Me.dbcFind.GetParameter("@ben_kurz").Value = DbConnection.UserName
    Me.dbcFind.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    Me.dbcFind.GetParameter("@guid").ValueObject = m_TaskList.GetGuids()
    Me.dbcFind.GetParameter("@beginn").ValueObject = Me.calDatum.Value
    Me.dbcFind.GetParameter("@dauer").ValueObject = 30
    Me.dbcFind.GetParameter("@anzahl").ValueObject = 1
    Me.dbcFind.GetParameter("@hausbesuch").ValueObject = Me.chkHausbesuch.Checked

    ' -> Besuchszeit ermitteln
    If Me.chkHausbesuch.Checked Then
      ' Travel time comes from the selected order's AUF_WEGEZEIT. If no order is selected or the
      ' value is 0, setWegezeit is used instead.
      Dim intWegezeit As Integer = 0

      Using dbcAdress As New DbCommand

      If Not Me.cboAuftrag.Value Is DBNull.Value Then
        dbcAdress.CommandText = "select AUF_WEGEZEIT from ST_AUFTRAG where AUF_ID = ?"
        dbcAdress.Parameters.Add(New DbParameter("@auf_id", Me.cboAuftrag.Value))

        intWegezeit = DataConvert.ReadInteger(dbcAdress.Execute)
      End If
      End Using

      ' -> Wegezeit vom Auftrag vorhanden?
      If intWegezeit = 0 Then
        intWegezeit = Me.setWegezeit.GetInteger
      End If

      Me.dbcFind.GetParameter("@wegezeit").ValueObject = intWegezeit

    Else
      Me.dbcFind.GetParameter("@wegezeit").ValueObject = 0
    End If

    Me.dbcFind.GetParameter("@horizont").ValueObject = Me.numTage.Value

    If Not Me.cboMitarbeiter.Value Is DBNull.Value Then
      Me.dbcFind.GetParameter("@mit_id").ValueObject = Me.cboMitarbeiter.Value
    Else
      Me.dbcFind.GetParameter("@mit_id").ValueObject = DBNull.Value
    End If

    ' The wait form is given dbcFind and supplies the result DataSet. TopMost is copied so it is
    ' not hidden behind this dialog.
    frm = New WaitForm(Me.dbcFind, "Termine werden gesucht, bitte haben Sie einen Moment Geduld.")
    frm.TopMost = Me.TopMost
    frm.ShowDialog()

    ' The result is read before the form is disposed.
    Me.dtsTermin.DataSet = frm.DataSet

    frm.Dispose()

    ' On a failed search the old hits in the grid's SUCHE table are cleared so none stay
    ' selectable.
    If Me.dbcFind.HasErrors Then
      If Me.grdTermin.DataSource IsNot Nothing Then
        DirectCast(Me.grdTermin.DataSource, DataSet).Tables("SUCHE").Rows.Clear()
      End If

      Return False
    End If

    'PERFORMANCE: Für die Untersuchung des Folgetermins wird extra eine Spalte erstellt
    '             Zu faul um i.-eine Abfrage das hier zu ermitteln
    '             (folgetermin kann man auch gleich berechnen und trefferindex gleich abarbeiten)
    Me.dtsTermin.DataTable.Columns.Add(New DataColumn("Selected", GetType(Integer)))

    ' Every row starts with Selected = 0; any failure here is ignored.
    Try
      For Each Row As DataRow In Me.dtsTermin.DataTable.Rows
        Row("Selected") = 0
      Next
    Catch
    End Try

    Me.grdTermin.DataSource = Me.dtsTermin.DataSet
    Me.btnTermin.Enabled = (Me.dtsTermin.Rows.Count > 0)

    '
    ' Alle Gruppen zuklappen
    '
    Try
      ' Collapsing only happens when the first grouping is captioned Datum; if no group exists,
      ' the outer Catch skips it.
      Dim gr As GridEXGroup = Me.grdTermin.RootTable.Groups(0)

      If gr.HeaderCaption = "Datum" Then
        ' Starts at row 1: the first date stays open, so SelectFirst below selects the first hit.
        For i As Integer = 1 To Me.grdTermin.RowCount - 1
          Try
            Dim row As GridEXRow = Me.grdTermin.GetRow(i)

            If row.RowType = RowType.GroupHeader AndAlso row.Group Is gr Then
              row.Expanded = False
            End If

          Catch
            ' Stops at the first row the grid cannot return.
            Exit For
          End Try
        Next
      End If

    Catch
    End Try

    ' The first date group is still expanded, so this selects the first hit.
    Me.grdTermin.SelectFirst()

    Return True
  End Function
#End Region

End Class
