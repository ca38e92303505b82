' Lists device records from table ST_GERAET, optionally narrowed to one device group. Setting
' Geraetegruppe normalizes the value, sets the window title and looks up the group's name. Fill
' then passes that group, the user and the login time to the select query and binds the result.
' Printing goes from a report chooser dialog into Print, and the grid layout is loaded and saved
' under the form's name.
Imports Priderex.Common
Imports Priderex.Control

Public Class GeraetGrid
  Inherits GridBase

#Region " Layout "

  Public Sub New()
    MyBase.New()

    InitializeComponent()

    MyBase.GridControl = grdGeraet
    MyBase.TableName = "ST_GERAET"
    MyBase.TablePrefix = "GER"
    MyBase.StatusMember = "GER_STATUS"
    MyBase.EditRights = "K"
  End Sub

  Private m_Geraetegruppe As Object = DBNull.Value
  Public Property Geraetegruppe As Object
    Get
      Return m_Geraetegruppe
    End Get
    Set(value As Object)
      m_Geraetegruppe = value

      ' A value whose text is "0" is stored as DBNull, so an Integer 0 means no group, and both
      ' the title lookup and the group filter are skipped.
      If m_Geraetegruppe IsNot Nothing AndAlso m_Geraetegruppe.ToString = "0" Then
        m_Geraetegruppe = DBNull.Value
      End If

      ' The title depends on Caller, so Caller must be set before this property for the selection
      ' title to show.
      If Caller IsNot Nothing Then
        Text = "Gerät auswählen"
      Else
        Text = "Geräte"
      End If

      ' Only when a group is set is its name fetched and appended, giving for example "Geräte: "
      ' followed by the name.
      If Me.Geraetegruppe IsNot DBNull.Value Then
        dtsGeraetegruppe.Clear()
        dbcGeraetegruppe.GetParameter("@id").ValueObject = Geraetegruppe
        dbcGeraetegruppe.Fill(dtsGeraetegruppe.DataSet)

        Text = Text & ": " & dtsGeraetegruppe.GetString("GGR_NAME")
      End If

    End Set
  End Property

  Public Overrides Sub Fill()
    Dim dts As New DataSet
    dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
    dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

    ' The show-deleted setting is read only when there is no caller. Its name is keyed per user
    ' when a user name is known.
    If Caller Is Nothing Then
      If DbConnection.UserName > "" Then
        setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
      End If
      setShowDeleted.Read()
      dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
    End If

    dbcSelect.GetParameter("@ggr_id").ValueObject = Geraetegruppe
    dbcSelect.Fill(dts)

    ' If the query reports errors, the grid keeps its previous data source.
    If Not dbcSelect.HasErrors Then
      grdGeraet.DataSource = dts
    End If

  End Sub

  Public Overrides Function GetDialog() As DialogBase
    Return New GeraetDialog
  End Function

  Protected Overrides Function LoadLayout() As String
    Return TelteVex.Database.DbLayout.LoadLayout(Name)
  End Function


#End Region

  Public Overrides Sub OnPrintReport()
    Dim GridReport As New ReportGrid
    GridReport.ReportBereich = "Geräte"
    GridReport.Caller = Me
    ' The report is printed only when the dialog is confirmed. The dialog is disposed either way.
    If GridReport.ShowDialog = Windows.Forms.DialogResult.OK Then
      Me.Print(GridReport.ReportName)
    End If
    GridReport.Dispose()
  End Sub

  Public Overrides Sub Print(Optional reportName As String = "")
    ' An empty report name falls back to the default device report.
    If reportName = "" Then reportName = "geräte.rpx"
    Dim Viewer As New ReportViewer
    With Viewer
      .Text = .Text & " - Geräte"
      .ReportName = reportName
      ' Parameter
      .Parameters.Add("@BEN_KURZ", DbConnection.UserName)
      .Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString)
      .Show()
    End With
  End Sub


  Protected Overrides Sub SaveLayout(xml As String)
    TelteVex.Database.DbLayout.SaveLayout(Name, xml)
  End Sub

End Class
