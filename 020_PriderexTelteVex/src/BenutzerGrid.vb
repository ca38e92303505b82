' Shows the rows of table ST_BENUTZER in a grid and routes editing, inserting and printing through
' the shared grid base class. The constructor gives the base class the grid control, table name,
' column prefix, status column and edit-rights code that the overrides rely on. Fill loads data
' through dbcSelect. Change and Insert open the dialog built by GetDialog at the grid's centre and
' dispose of it afterwards. OnPrintReport lets the user pick a report and passes its name on to
' Print, and grid layouts are loaded and saved by control name.
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel

Public Class BenutzerGrid

  Public Sub New()
    MyBase.New()

    'Dieser Aufruf ist für den Designer.
    InitializeComponent()

    'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Me.GridControl = Me.grdBenutzer
    Me.TableName = "ST_BENUTZER"
    Me.TablePrefix = "BEN"
    Me.StatusMember = "BEN_STATUS"
    Me.EditRights = "A"
  End Sub

	Public Overrides Function Change() As System.Windows.Forms.DialogResult
		' The cast holds because GetDialog below always returns a BenutzerDialog.
		Dim dlgBenutzer As BenutzerDialog = CType(Me.GetDialog(), BenutzerDialog)

		dlgBenutzer.StartPosition = FormStartPosition.Manual
		dlgBenutzer.Location = Me.GetCenter()
		dlgBenutzer.IndexValue = Me.SelectedIndex
		' Without rights the dialog opens restricted; CheckRights(False) is the same check Fill
		' uses to limit rows.
		dlgBenutzer.Restricted = Not CheckRights( False)

		Try
			Return dlgBenutzer.ShowDialog
		Finally
			dlgBenutzer.Dispose()
		End Try
	End Function

	Public Overrides Sub Fill()
    Dim tblData As New DataSet

    ' The deleted-rows setting is read only when the grid was opened without a caller; otherwise
    ' @deleted keeps its current value.
    If Me.Caller Is Nothing Then
      ' A blank user name leaves the setting name unchanged, so no per-user key is built.
      If Common.DbConnection.UserName > "" Then
				setShowDeleted.SettingName = "ShowDeleted" & "." & Common.DbConnection.UserName
      End If
			setShowDeleted.Read()
      dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean
    End If
		' Without rights, @ben_kurz carries the logged-in user name; with rights it is blank.
		If Not CheckRights(false) Then
      dbcSelect.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
		Else
			dbcSelect.GetParameter("@ben_kurz").Value = ""
		End If
    dbcSelect.Fill(tblData)

    ' On a query error the grid keeps its previous data source.
    If Not dbcSelect.HasErrors Then
      Me.grdBenutzer.DataSource = tblData
    End If
  End Sub

	Public Overrides Function GetDialog() As Control.DialogBase
		Return New BenutzerDialog
	End Function

	Public Overrides Function Insert() As Object
		If Not CheckRights( True) Then Return Nothing

		Dim dlgBenutzer As Control.DialogBase = Me.GetDialog

		dlgBenutzer.StartPosition = FormStartPosition.Manual
		dlgBenutzer.Location = Me.GetCenter()
		dlgBenutzer.InsertMode = True

		Try
			If dlgBenutzer.ShowDialog = Windows.Forms.DialogResult.OK Then
				' The new record's index value is returned only on OK; cancelling yields Nothing,
				' as does lacking rights above.
				Return dlgBenutzer.IndexValue
			Else
				Return Nothing
			End If
		Finally
			dlgBenutzer.Dispose()
		End Try
  End Function

  Protected Overrides Function LoadLayout() As String
    Return Database.DbLayout.LoadLayout(Me.Name)
  End Function

  Public Overrides Sub OnPrintReport()
    Dim dlgReport As New ReportGrid

    dlgReport.ReportBereich = "Benutzer"
    dlgReport.Caller = Me
    Try
      If dlgReport.ShowDialog = Windows.Forms.DialogResult.OK Then
        Me.Print(dlgReport.ReportName)
      End If
    Finally
      dlgReport.Dispose()
    End Try
  End Sub

	Public Overrides Sub Print(Optional ByVal reportName As String = "")
		' An empty name falls back to benutzer.rpx.
		If reportName = "" Then reportName = "benutzer.rpx"
		With New ReportViewer
			.Text &= " - Benutzer"
			.ReportName = reportName
			.Parameters.Add("@BEN_KURZ", Common.DbConnection.UserName)
			.Parameters.Add("@ANM_ZEIT", Common.DbConnection.LoginTime.ToString)
			.Show()
		End With
	End Sub

  Protected Overrides Sub SaveLayout(ByVal xml As String)
    Database.DbLayout.SaveLayout(Me.Name, xml)
  End Sub

End Class
