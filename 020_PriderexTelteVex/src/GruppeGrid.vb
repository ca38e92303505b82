Public Class GruppeGrid

  ''' <summary>
  ''' Initialisiert eine neue Instanz der <see cref="GruppeGrid"/> Klasse.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    GridControl = grdGruppe
    TableName = "ST_GRUPPE"
    TablePrefix = "GRU"
    StatusMember = "GRU_STATUS"
    EditRights = "G"

    ' Dispose removes this handler with a new delegate to the same OnTimer; that matches because
    ' delegates compare by target and method, so keep both sides pointing at OnTimer.
    Common.DataSetFactory.[AddHandler](TableName, New Common.DataSetFactory.DataSetFactoryChangeHandler(AddressOf OnTimer))

  End Sub

  Public Overrides Sub Fill()

    dbcSelect.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
    dbcSelect.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime

    ' With a Caller set, deleted groups are never listed, whatever the user's setting.
    If Caller Is Nothing Then
      ' An empty or Nothing user name keeps the shared "ShowDeleted" setting name.
      If Common.DbConnection.UserName > "" Then
        setShowDeleted.SettingName = "ShowDeleted." & Common.DbConnection.UserName
      End If
      setShowDeleted.Read()
      dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean
    Else
      dbcSelect.GetParameter("@deleted").ValueObject = False
    End If

    Dim dtsData As DataSet = New DataSet
    dbcSelect.Fill(dtsData)

    ' On a failed load the grid keeps its previous data.
    If Not dbcSelect.HasErrors Then
      grdGruppe.DataSource = dtsData
    End If

  End Sub

  ''' <summary>
  ''' Gibt <see cref="GruppeDialog"/> zurück.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function GetDialog() As Control.DialogBase
    Return New GruppeDialog
  End Function

  ''' <summary>
  ''' Lädt das Layout.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Overrides Function LoadLayout() As String
    Return Database.DbLayout.LoadLayout(Name)
  End Function

  ''' <summary>
  ''' Zeigt den Report-Dialog 'ReportGrid' an.
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides Sub OnPrintReport()

    Dim dlgReport As New ReportGrid()
    dlgReport.ReportBereich = "Gruppen"
    dlgReport.Caller = Me
    If dlgReport.ShowDialog() = Windows.Forms.DialogResult.OK Then
      Print(dlgReport.ReportName)
    End If
    dlgReport.Dispose()

  End Sub

  ''' <summary>
  ''' Druckt die Gruppen.
  ''' </summary>
  ''' <param name="reportName"> Berichtsname, default = "" </param>
  ''' <remarks></remarks>
  Public Overrides Sub Print(Optional ByVal reportName As String = "")

    ' An empty name falls back to the standard group report.
    If reportName = "" Then
      reportName = "gruppen.rpx"
    End If

    Dim frmViewer As ReportViewer = New ReportViewer
    frmViewer.Text &= " - Gruppen"
    frmViewer.ReportName = reportName
    frmViewer.Parameters.Add("@BEN_KURZ", Common.DbConnection.UserName)
    frmViewer.Parameters.Add("@ANM_ZEIT", Common.DbConnection.LoginTime.ToString)
    frmViewer.Show()

  End Sub

  ''' <summary>
  ''' Speichert das Layout.
  ''' </summary>
  ''' <param name="xml"></param>
  ''' <remarks></remarks>
  Protected Overrides Sub SaveLayout(ByVal xml As String)
    Database.DbLayout.SaveLayout(Name, xml)
  End Sub

#Region "Timer"

  Public Overrides Sub OnTimer()

    Try
      ' With deleted rows shown, refresh goes through the base class; otherwise the grid takes the
      ' factory's set, and only when it reports changes.
      If setShowDeleted.GetBoolean Then
        MyBase.OnTimer()
      Else
        If Common.DataSetFactory.HasChanges(TableName, Name) Then
          grdGruppe.DataSource = Common.DataSetFactory.Get(TableName, Name)
        End If
      End If
    Catch

    End Try
  End Sub

#End Region

End Class
