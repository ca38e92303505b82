''' <summary>
''' Shows the rows of table ST_BERUFSGRUPPE in a grid on top of the shared grid base class. The
''' constructor sets the grid control, table name, column prefix BER, status column and edit-rights
''' code M that drive the inherited behaviour. Fill always passes the current user name and login
''' time to dbcSelect and reads the per-user deleted-rows setting only when there is no caller. It
''' binds the result only if the query reported no errors. Printing goes from the report chosen in
''' OnPrintReport to Print, which defaults to berufsgruppen.rpx and opens a ReportViewer with the
''' same login parameters, and layouts are stored by control name.
''' </summary>
Public Class BerufsgruppeGrid

	Public Overrides Sub Fill()
        Dim tblData As New DataSet

        dbcSelect.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime

    If Me.Caller Is Nothing Then
            If Common.DbConnection.UserName > "" Then
				setShowDeleted.SettingName = "ShowDeleted" & "." & Common.DbConnection.UserName
			End If
			setShowDeleted.Read()
      dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean
    End If

    dbcSelect.Fill(tblData)

    If Not dbcSelect.HasErrors Then
      Me.grdBerufsgruppe.DataSource = tblData
    End If
  End Sub

	Public Overrides Function GetDialog() As Control.DialogBase
		Return New BerufsgruppeDialog
	End Function

	Protected Overrides Function LoadLayout() As String
		Return Database.DbLayout.LoadLayout(Me.Name)
	End Function

	Public Overrides Sub OnPrintReport()
		Dim dlgReport As New ReportGrid

		dlgReport.ReportBereich = "Berufsgruppen"
		dlgReport.Caller = Me
		If dlgReport.ShowDialog = Windows.Forms.DialogResult.OK Then
			Me.Print(dlgReport.ReportName)
		End If
	End Sub

	Public Overrides Sub Print(Optional ByVal reportName As String = "")
		If reportName = "" Then reportName = "berufsgruppen.rpx"
		With New ReportViewer
			.Text &= " - Berufsgruppen"
			.ReportName = reportName
			.Parameters.Add("@BEN_KURZ", Common.DbConnection.UserName)
			.Parameters.Add("@ANM_ZEIT", Common.DbConnection.LoginTime.ToString)
			.Show()
		End With
	End Sub

	Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Designer.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Me.GridControl = Me.grdBerufsgruppe
		Me.TableName = "ST_BERUFSGRUPPE"
		Me.TablePrefix = "BER"
		Me.StatusMember = "BER_STATUS"
		Me.EditRights = "M"
	End Sub

	Protected Overrides Sub SaveLayout(ByVal xml As String)
		Database.DbLayout.SaveLayout(Me.Name, xml)
	End Sub

End Class
