Imports System.Runtime.InteropServices
Imports Priderex.Common

''' <summary>
''' Shown by XmlAuftrag.SyncLeistung for a prescription that came in through the interface: lists
''' the patient's appointments without prescription (DataTable, rows of
''' PRC_FILL_TERMIN_PATIENT_LEISTUNG) and collects in Termine the TER_IDs to link to it.
''' Yes takes the selected rows. Outside SingleMode two more answers are offered for the rest of
''' the import: Ignore takes all appointments now and later without asking, Abort takes none.
''' </summary>
<ComVisible(False)>
Public Class PatientTerminImportDialog
  Inherits Form

  Public SingleMode As Boolean
  Public Auftrag As Object
  Public DataTable As DataTable
  Public Leistungen As String = ""
  Public Letzter As Date
  Public Mandant As String = ""
  Public ReadOnly Termine As New List(Of Integer)

  Public WithEvents CheckAlleTerminieren As New CheckBox With {.Text = "Reservierte Termine beim Übernehmen auf ""Terminiert"" setzen.", .Checked = True, .AutoSize = True, .Dock = DockStyle.Bottom}
  Private WithEvents chkSkipEmpty As New CheckBox With {.Text = "Termine ohne Leistung nicht übernehmen", .AutoSize = True, .Dock = DockStyle.Bottom}
  Private lblPrompt As New Label With {.Dock = DockStyle.Top, .Height = 40}
  Private grdTermin As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = True}
  Private panButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
  Private WithEvents btnYes As New Button With {.Text = "Übernehmen", .AutoSize = True}
  Private WithEvents btnIgnore As New Button With {.Text = "Immer alle übernehmen", .AutoSize = True}
  Private WithEvents btnAbort As New Button With {.Text = "Nie übernehmen", .AutoSize = True}
  Private btnCancel As New Button With {.Text = "Abbrechen", .AutoSize = True, .DialogResult = DialogResult.Cancel}

  Public Sub New()
    Text = "Termine übernehmen"
    Size = New Size(600, 400)
    StartPosition = FormStartPosition.CenterScreen
    panButtons.Controls.AddRange(New Control() {btnCancel, btnAbort, btnIgnore, btnYes})
    Controls.AddRange(New Control() {grdTermin, lblPrompt, CheckAlleTerminieren, chkSkipEmpty, panButtons})
    CancelButton = btnCancel
  End Sub

  Public Property SkipEmpty As Boolean
    Get
      Return chkSkipEmpty.Checked
    End Get
    Set(value As Boolean)
      chkSkipEmpty.Checked = value
    End Set
  End Property

  Protected Overrides Sub OnLoad(e As EventArgs)
    MyBase.OnLoad(e)
    btnIgnore.Visible = Not SingleMode
    btnAbort.Visible = Not SingleMode
    lblPrompt.Text = "Es sind Termine ohne Verordnung vorhanden (Leistungen: " & Leistungen.Trim & ")." & _
      If(Letzter > Date.MinValue, " Letzte Behandlung: " & Letzter.ToString("dd.MM.yyyy") & ".", "") & _
      " Markieren Sie die Termine, die in die Verordnung übernommen werden sollen."
    grdTermin.DataSource = DataTable
    grdTermin.SelectAll()
  End Sub

  ''' <summary>
  ''' Fills Termine with the TER_IDs of all rows (all) or of the selected rows; with SkipEmpty,
  ''' rows without service (TER_LEI_KURZ) are left out.
  ''' </summary>
  Public Sub LoadData(all As Boolean)
    Termine.Clear()
    For Each row As DataRow In DataTable.Rows
      If Not all AndAlso Not grdTermin.Rows.Cast(Of DataGridViewRow).Any(Function(r) r.Selected AndAlso r.DataBoundItem IsNot Nothing AndAlso CType(r.DataBoundItem, DataRowView).Row Is row) Then Continue For
      If SkipEmpty AndAlso DataConvert.ReadString(row("TER_LEI_KURZ")).Trim = "" Then Continue For
      Termine.Add(DataConvert.ReadInteger(row("TER_ID")))
    Next
  End Sub

  Private Sub btnYes_Click(sender As Object, e As EventArgs) Handles btnYes.Click
    LoadData(False)
    DialogResult = DialogResult.Yes
  End Sub

  Private Sub btnIgnore_Click(sender As Object, e As EventArgs) Handles btnIgnore.Click
    LoadData(True)
    DialogResult = DialogResult.Ignore
  End Sub

  Private Sub btnAbort_Click(sender As Object, e As EventArgs) Handles btnAbort.Click
    DialogResult = DialogResult.Abort
  End Sub

End Class
