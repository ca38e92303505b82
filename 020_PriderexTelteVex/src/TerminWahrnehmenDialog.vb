''' <summary>
''' A dialog that lists the appointments of one calendar day and marks them as attended. OnLoad
''' reads the appointment selected in Calendar to find the day and sets the day's query parameters.
''' Fill then loads the appointments of every calendar column of that day, drops blockers and
''' decides how the grid is grouped. The OK handler walks the grid records and opens a group dialog
''' for group appointments. It then runs the status command on each record and on its GUID siblings
''' and syncs each one through DbTermin.Update. Calendar must be assigned before the form loads,
''' because OnLoad and Fill both read it.
''' </summary>
Public Class TerminWahrnehmenDialog
  Inherits Priderex.Control.FormBase

#Region "Private Class Members"
  Private m_Calendar As Control.CalendarBase

  ''' <summary>
  ''' Day of the appointment selected in the calendar; Fill keeps only calendar columns whose
  ''' KSP_DATUM equals it.
  ''' </summary>
  Private m_Datum As Date
  Private m_GroupMitarbeiter As Boolean
  Private m_GroupRaum As Boolean
  Private m_GroupGeraet As Boolean
  ''' <summary>
  ''' Number of calendar columns on that day; OnLoad applies grouping only when it is greater than
  ''' one.
  ''' </summary>
  Private m_Spalten As Integer
#End Region

#Region "Constructor"
  Public Sub New()
    MyBase.New()

    Me.InitializeComponent()

    Dim pat_s1 As String = Config.Config.Patient.S1
    ' The " / Gruppe" suffix matches Fill, which copies the group name into TER_PAT_NAME when the
    ' patient name is empty.
    If Not Config.Config.Express Then pat_s1 &= " / Gruppe"
    Me.grdTermine.RootTable.Columns("TER_PAT_NAME").Caption = pat_s1

  End Sub
#End Region

#Region "Public Properties"
  Public Property Calendar() As Control.CalendarBase
    Get
      Return m_Calendar
    End Get
    Set(ByVal Value As Control.CalendarBase)
      m_Calendar = Value
    End Set
  End Property
#End Region

#Region "Public Member Functions"
  ''' <summary>
  ''' After OK the grid is refilled, which rebinds it and loses the selection, so the row is
  ''' reselected by the dialog's IndexValue.
  ''' </summary>
  Public Sub Change()
    If Me.grdTermine.SelectedItems.Count > 0 Then
      Dim dlgTermin As New Priderex.TelteVex.TerminDialog
      dlgTermin.StartPosition = FormStartPosition.Manual
      dlgTermin.Location = Me.GetCenter
      dlgTermin.IndexValue = Me.grdTermine.SelectedIndex
      dlgTermin.AllowSerie = False
      If dlgTermin.ShowDialog() = DialogResult.OK Then
        Me.Fill()
        Me.grdTermine.SelectedIndex = dlgTermin.IndexValue
      End If
    End If
  End Sub

  Public Overrides Sub Fill()
    ' Stays True while at most one resource kind appears among the day's columns. For example, an
    ' employee column followed by a room column sets it False, and the flags are cleared below, so
    ' no grouping happens.
    Dim blnEinzeln As Boolean = True

    m_GroupMitarbeiter = False
    m_GroupRaum = False
    m_GroupGeraet = False
    m_Spalten = 0

    ' A fresh dataset per Fill, because dbcKalender.Fill appends rows and a refill would otherwise
    ' duplicate them.
    Me.dtsTermin = New Common.DbDataSet()

    For Each sRow As DataRow In DirectCast(Me.Calendar.DataSource, DataSet).Tables("ST_KALENDERSPALTE").Rows
      If DataConvert.ReadDateTime(sRow("KSP_DATUM")) = m_Datum Then
        m_Spalten += 1
        If blnEinzeln Then
          If sRow("KSP_MIT_ID") IsNot DBNull.Value Then
            m_GroupMitarbeiter = True
            If m_GroupRaum OrElse m_GroupGeraet Then blnEinzeln = False
          End If
          If sRow("KSP_RAU_ID") IsNot DBNull.Value Then
            m_GroupRaum = True
            If m_GroupMitarbeiter OrElse m_GroupGeraet Then blnEinzeln = False
          End If
          If sRow("KSP_GER_ID") IsNot DBNull.Value Then
            m_GroupGeraet = True
            If m_GroupMitarbeiter OrElse m_GroupRaum Then blnEinzeln = False
          End If
        End If

        ' One query per column; the other dbcKalender parameters are set once in OnLoad, so Fill
        ' depends on OnLoad having run first.
        Me.dbcKalender.GetParameter("@ksp_id").ValueObject = sRow("KSP_ID")
        Me.dbcKalender.Fill(Me.dtsTermin.DataSet)
      End If
    Next

    If Not blnEinzeln Then
      m_GroupMitarbeiter = False
      m_GroupRaum = False
      m_GroupGeraet = False
    End If

    ' Blocker rows are collected and removed after the loop, because removing rows while
    ' enumerating them would break the For Each.
    Dim lstRows As New ArrayList()
    For Each sRow As DataRow In Me.dtsTermin.Rows
      Select Case DataConvert.ReadInteger(sRow("TER_TYP"))
        Case Database.TerminTyp.Blocker, Database.TerminTyp.GeraeteBlocker, Database.TerminTyp.RaumBlocker, Database.TerminTyp.MitarbeiterBlocker
          lstRows.Add(sRow)
        Case Else
          ' With a string comparison this holds only for an empty name, so the group name is shown
          ' instead.
          If DataConvert.ReadString(sRow("TER_PAT_NAME")) <= "" Then sRow("TER_PAT_NAME") = sRow("TER_GRU_NAME")
      End Select
    Next

    For Each sRow As DataRow In lstRows
      Me.dtsTermin.Rows.Remove(sRow)
    Next

    lstRows = Nothing

    ' With nothing left the form closes, and Exit Sub keeps the empty dataset from being bound.
    If Me.dtsTermin.Rows Is Nothing OrElse Me.dtsTermin.Rows.Count = 0 Then
      MessageBox.Show("Es sind keine Termine mit dem Status ""TERMINIERT"" vorhanden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Me.Close()
      Exit Sub
    End If

    Me.grdTermine.DataSource = Me.dtsTermin.DataSet

  End Sub

  Protected Overrides Function LoadLayout() As String
    Return Database.DbLayout.LoadLayout(Me.Name)
  End Function

  Protected Overrides Sub SaveLayout(ByVal xml As String)
    Database.DbLayout.SaveLayout(Me.Name, xml)
  End Sub

#End Region

#Region "Overrides"
  Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
    MyBase.OnLoad(e)

    ' Loads only the selected appointment, to learn its date; on error the form closes before
    ' anything else is set.
    Me.dbcTermin.GetParameter("@id").ValueObject = Me.Calendar.SelectedIndex
    Me.dbcTermin.Fill(Me.dtsTermin.DataSet)
    If Me.dbcTermin.HasErrors Then
      Me.Close()
      Exit Sub
    End If

    m_Datum = Me.dtsTermin.GetDateTime("TER_BEGINN").Date
    Me.Text = "Termine " & m_Datum.ToShortDateString & " wahrnehmen"

    Me.dbcKalender.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
    Me.dbcKalender.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
    Me.dbcKalender.GetParameter("@datum").ValueObject = m_Datum

    Me.Fill()

    ' Grouping is added after Fill has set the flags, one group per resource kind found.
    If m_Spalten > 1 Then
      If m_GroupMitarbeiter Then Me.grdTermine.RootTable.Groups.Add(New Janus.Windows.GridEX.GridEXGroup(Me.grdTermine.RootTable.Columns("TER_MIT_KURZ")))
      If m_GroupRaum Then Me.grdTermine.RootTable.Groups.Add(New Janus.Windows.GridEX.GridEXGroup(Me.grdTermine.RootTable.Columns("TER_RAU_KURZ")))
      If m_GroupGeraet Then Me.grdTermine.RootTable.Groups.Add(New Janus.Windows.GridEX.GridEXGroup(Me.grdTermine.RootTable.Columns("TER_GER_KURZ")))
    End If

    Me.grdTermine.SelectFirst()
  End Sub
#End Region

#Region "Event Handler"
  Private Sub ChangeClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnChange.Click
    Me.Change()
  End Sub

  Private Sub OKClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
    Dim conflict As Boolean = False

    If Me.dtsTermin.Rows Is Nothing Then
      'Do Nothing
    Else
      Me.dbcStatus.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
      Me.dbcStatus.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
      Me.dbcStatus.GetParameter("@init").ValueObject = Me.setInit.GetBoolean()

      Me.Cursor = Cursors.WaitCursor

      Dim guid As String
      Dim sql As String
      Dim dsDeleted As DataSet = Nothing

      guid = String.Empty
      sql = String.Empty

      ' Walks the rows in grid order and skips group header rows, handling only records.
      For z As Integer = 0 To Me.grdTermine.RowCount - 1
        Dim row As Janus.Windows.GridEX.GridEXRow = Me.grdTermine.GetRow(z)
        If row.RowType = Janus.Windows.GridEX.RowType.Record Then

          Dim drSource As DataRow = DirectCast(row.DataRow, DataRowView).Row
          Dim tid As Object = drSource("TER_ID")

          Me.grdTermine.SelectRow("TER_ID", tid)

          ' Group appointments get their own dialog first; its result is not checked.
          If CInt(drSource("TER_TYP")) = Database.TerminTyp.Gruppe Then
            Dim dlgGruppe As New Priderex.TelteVex.TerminGruppeWahrnehmenDialog
            dlgGruppe.StartPosition = FormStartPosition.Manual
            dlgGruppe.Location = Me.GetCenter
            dlgGruppe.IndexValue = tid
            dlgGruppe.ShowDialog()
          End If

          dsDeleted = New DataSet

          ' Other appointments sharing this GUID, without an employee, not deleted and not this
          ' one, are processed together with it. The table is renamed so that the Merge below adds
          ' the current row to the same table.
          guid = Common.DbCommand.ExecuteScalar("select TER_GUID from ST_TERMIN where TER_ID = " & CStr(tid), True).ToString()
          If guid <> String.Empty Then
            sql = "select TER_ID from ST_TERMIN where TER_GUID = '" & guid.Replace("'", "''") & "' and TER_MIT_ID is null and not TER_ID = " & CStr(tid) & " and not TER_STATUS = '" & Database.TerminStatus.GELOESCHT.ToString & "' and TER_DELETED = 0"
            Common.DbCommand.Fill(dsDeleted, sql, True)
            dsDeleted.Tables(0).TableName = Me.dtsTermin.DataTable.TableName
          End If

          dsDeleted.Merge(New DataRow() {drSource})

          ' On a status error the cursor is reset, the grid is refilled and the handler exits
          ' without setting DialogResult, while rows already processed keep their new status.
          For Each dr As DataRow In dsDeleted.Tables(0).Rows
            Me.dbcStatus.GetParameter("@id").ValueObject = dr("TER_ID")

            Me.dbcStatus.Execute()
            If Me.dbcStatus.HasErrors Then
              Me.Cursor = Cursors.Default
              Me.Fill()
              Exit Sub
            End If

            ' A failed update only sets the flag, so the remaining appointments are still
            ' processed.
            If Not Database.DbTermin.Update(dr("TER_ID"), Nothing) Then conflict = True
          Next

        End If
      Next

      Me.Cursor = Cursors.Default
    End If

    ' The result is OK even with conflicts; the message only informs the user before closing.
    Me.DialogResult = DialogResult.OK

    If conflict Then MessageBox.Show("Einer oder mehrere Termine wurden nicht in Starke Praxis übertragen. Bitte überprüfen Sie, ob die Termine weiterhin als ""Wahrgenommen"" gekennzeichnet sein sollen.", "Termine wahrnehmen", MessageBoxButtons.OK, MessageBoxIcon.Information)
    Me.Close()
  End Sub

#End Region

End Class
