' Loads ST_POSITION rows into grdPosition through dbcSelect, filtered by the current user name and
' login time, and offers no edit dialog. Grid layout is saved and loaded under the control's name
' through DbLayout, and printing first asks for a report in a ReportGrid dialog.
Imports Priderex.Common

Public Class PositionGrid
	Inherits Priderex.Control.GridBase

#Region "Constructor"
	Public Sub New()
		InitializeComponent()

    Me.GridControl = grdPosition
    Me.TableName = "ST_POSITION"
    Me.TablePrefix = "POS"
    Me.StatusMember = "POS_STATUS"
    Me.EditRights = "K"
	End Sub
#End Region

#Region "Property"
  Public Overrides ReadOnly Property HasDialog As Boolean
    Get
      Return False
    End Get
  End Property
#End Region

#Region "Method"
  Public Overrides Sub Fill()
    Dim dst As DataSet = New DataSet

    Me.dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
    Me.dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
    ' Only when there is no Caller is the ShowDeleted setting read and passed as @deleted;
    ' otherwise @deleted is not set here.
    If (Caller Is Nothing) Then
      ' An empty user name leaves SettingName as it was before Read.
      If (DbConnection.UserName > "") Then
        Me.setShowDeleted.SettingName = "ShowDeleted." + DbConnection.UserName
      End If
      Me.setShowDeleted.Read()
      Me.dbcSelect.GetParameter("@deleted").ValueObject = Me.setShowDeleted.GetBoolean()
    End If
    Me.dbcSelect.Fill(dst)

    ' When the fill reports errors, the grid keeps its previous data source.
    If (Not Me.dbcSelect.HasErrors) Then
		  Me.grdPosition.DataSource = dst

    End If
  End Sub

  Public Overrides Function GetDialog() As Priderex.Control.DialogBase
    Return Nothing
  End Function

  Protected Overrides Function LoadLayout() As String
    Return Database.DbLayout.LoadLayout(Me.Name)
  End Function
  Public Overrides Sub OnPrintReport()
    Using dlg = New ReportGrid
      dlg.ReportBereich = "Positionen"
      dlg.Caller = Me
      ' Print runs only on OK, with the report name chosen in the dialog.
      If (dlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
        Print(dlg.ReportName)
      End If
    End Using
  End Sub
  Public Overrides Sub Print(Optional reportName As String = "")
    MyBase.Print(reportName)
  End Sub

  Protected Overrides Sub SaveLayout(ByVal xml As String)
    Database.DbLayout.SaveLayout(Me.Name, xml)
  End Sub
#End Region
End Class
