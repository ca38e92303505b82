' Loads an ActiveReports layout, binds it to data and parameters, runs it and shows the resulting
' document in Viewer1, which gets an extra toolbar button for PDF export. OnLoad reads Report,
' ReportName, ReportDataSource, ReportDataMember, Id, Parameters and PreviewMode once, so callers
' must set them before the form loads. The layout comes from a database row matched by user, login
' time and report name. If no single row matches, ReportName is treated as a layout file path.
' After the run, the viewer's document is what the PDF button exports.
Imports System.IO
Imports System.Collections
Imports System.Data.SqlClient
Imports System.Text
Imports Priderex.Common


Public Class ReportViewer


  Private m_Id As Object = Nothing
  ''' <summary>
  ''' Each entry is copied into UserData and into the report parameter with the same key. A key such
  ''' as "ReportName" clashes with a UserData key, so Add throws and that parameter is never set.
  ''' </summary>
  Private m_Parameters As New Hashtable
  ''' <summary>
  ''' Stays Nothing until OnLoad creates a report and loads its layout, unless a caller assigns one
  ''' first.
  ''' </summary>
  Private m_Report As DataDynamics.ActiveReports.ActiveReport = Nothing
  ''' <summary>
  ''' Holds REP_DATUM or the layout file's last write time, but UserData gets Today instead.
  ''' </summary>
  Private m_ReportDate As DateTime
  Private m_ReportName As String = ""
  Private m_ReportDataSource As Object
  Private m_ReportDataMember As String = ""

  Public Property Id() As Object
    Get
      Return m_Id
    End Get
    Set(ByVal Value As Object)
      m_Id = Value
    End Set
  End Property

  Public ReadOnly Property Parameters() As Hashtable
    Get
      Return m_Parameters
    End Get
  End Property

  Public Property PreviewMode() As Boolean = False

  Public Property Report() As DataDynamics.ActiveReports.ActiveReport
    Get
      Return m_Report
    End Get
    Set(ByVal Value As DataDynamics.ActiveReports.ActiveReport)
      m_Report = Value
    End Set
  End Property

  Public Property ReportDataSource() As Object
    Get
      Return m_ReportDataSource
    End Get
    Set(ByVal Value As Object)
      m_ReportDataSource = Value
      ' The value is only forwarded when a report already exists. OnLoad assigns DataSource again
      ' in any case.
      If Report Is Nothing = False Then Report.DataSource = ReportDataSource
    End Set
  End Property

  Public Property ReportDataMember() As String
    Get
      Return m_ReportDataMember
    End Get
    Set(ByVal Value As String)
      m_ReportDataMember = Value
      If Report Is Nothing = False Then Report.DataMember = Value
    End Set
  End Property

  Public Property ReportDate() As DateTime
    Get
      Return m_ReportDate
    End Get
    Set(ByVal Value As DateTime)
      m_ReportDate = Value
    End Set
  End Property

  Public Property ReportName() As String
    Get
      Return m_ReportName
    End Get
    Set(ByVal Value As String)
      m_ReportName = Value
    End Set
  End Property

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    ' Id 100 is the value Viewer1_ToolClick matches to start the PDF export.
    Dim tButton As New DataDynamics.ActiveReports.Toolbar.Button
    With tButton
      .Id = 100
      .Caption = "Als PDF-Dokument speichern"
      Viewer1.Toolbar.Tools.Add(CType(tButton, DataDynamics.ActiveReports.Toolbar.Tool))
    End With
    With Viewer1.Toolbar.Tools.GetEnumerator
      Do While .MoveNext
        With CType(.Current, DataDynamics.ActiveReports.Toolbar.Tool)
          ' The annotations tool is matched by its German or English caption, so either UI
          ' language hides it.
          If .Caption = "Anmerkungen" OrElse .Caption = "Annotations" Then
            .Visible = False
          End If
        End With
      Loop
    End With
    If Report Is Nothing Then
      Report = New DataDynamics.ActiveReports.ActiveReport
      With New DbDataSet
        ' The stored layout is used only when the query has no errors and returns exactly one row.
        ' Zero rows or several rows both fall back to loading from a file.
        dbcLoad.GetParameter("@ben_kurz").Value = Common.DbConnection.UserName
        dbcLoad.GetParameter("@anm_zeit").ValueObject = Common.DbConnection.LoginTime
        dbcLoad.GetParameter("@name").Value = ReportName
        dbcLoad.Fill(.DataSet)
        If Not dbcLoad.HasErrors AndAlso (.Rows.Count = 1) Then
          ReportDate = .GetDateTime("REP_DATUM")
          ' REP_TEXT is encoded as UTF-16 bytes and the stream is rewound, so LoadLayout reads
          ' from the start.
          Dim tStream As New IO.MemoryStream(Encoding.Unicode.GetBytes(.GetString("REP_TEXT")))
          tStream.Position = 0
          Report.LoadLayout(tStream)
        Else
          Try
            ' If this fails, the form closes and leaves the sub, so no data binding or run is
            ' tried on an empty report.
            Report.LoadLayout(ReportName)
            ReportDate = File.GetLastWriteTime(ReportName)
          Catch ex As Exception
            MessageBox.Show("Die Druckvorlage """ + ReportName + """ konnte nicht geöffnet werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Close()
            Exit Sub
          End Try
        End If
      End With
    End If
    Dim tDS As Object = Nothing
    If ReportDataSource Is Nothing = False Then
      Report.DataSource = ReportDataSource
      Report.DataMember = ReportDataMember
      ' With no member given, the member becomes a table name: the DataSet's first table, the
      ' DataTable itself or the DataView's table. Other source types leave it empty, and errors
      ' such as a DataSet without tables are ignored.
      If Report.DataMember = "" Then
        'assign DataMember to DataTable if used (in WebApi)
        Try
          Dim tTbl As DataTable = Nothing
          If TypeOf Report.DataSource Is DataSet Then
            tTbl = CType(Report.DataSource, DataSet).Tables(0)
          ElseIf TypeOf Report.DataSource Is DataTable Then
            tTbl = CType(Report.DataSource, DataTable)
          ElseIf TypeOf Report.DataSource Is DataView Then
            tTbl = CType(Report.DataSource, DataView).Table
          End If
          If tTbl Is Nothing = False Then Report.DataMember = tTbl.TableName
        Catch
        End Try
      End If
    ElseIf Report.DataSource Is Nothing = False Then
      If TypeOf Report.DataSource Is DataDynamics.ActiveReports.DataSources.SqlDBDataSource Then
        If DbConnection.Provider = DataProvider.OleDb Then
          tDS = New DataDynamics.ActiveReports.DataSources.OleDBDataSource() With
                  {
                    .SQL = CType(Report.DataSource, DataDynamics.ActiveReports.DataSources.SqlDBDataSource).SQL
                  }
        Else
          tDS = Report.DataSource
        End If
      ElseIf DbConnection.Provider = DataProvider.SqlClient Then
        tDS = New DataDynamics.ActiveReports.DataSources.SqlDBDataSource() With
                {
                  .SQL = CType(Report.DataSource, DataDynamics.ActiveReports.DataSources.OleDBDataSource).SQL
                }
      Else
        tDS = Report.DataSource
      End If
    Else
      ' With no source anywhere, an empty one is made for the provider. Any other provider leaves
      ' tDS Nothing, so no connection is set.
      Select Case DbConnection.Provider
        Case DataProvider.OleDb
          tDS = New DataDynamics.ActiveReports.DataSources.OleDBDataSource
        Case DataProvider.SqlClient
          tDS = New DataDynamics.ActiveReports.DataSources.SqlDBDataSource
      End Select
    End If
    If tDS Is Nothing = False Then
      ' The password is appended only when the connection string has no "password=" text, matched
      ' without regard to case. A trailing ";" is trimmed first, so exactly one separator comes
      ' before it.
      Dim tPasswordText As String = "Password=""" + DbCommand.DefaultConnection.Password + """"
      Select Case DbConnection.Provider
        Case DataProvider.OleDb
          With CType(tDS, DataDynamics.ActiveReports.DataSources.OleDBDataSource)
            .ConnectionString = DbCommand.DefaultConnection.ConnectionString
            If .ConnectionString.ToLower.IndexOf("password=") < 0 Then
              .ConnectionString = .ConnectionString.TrimEnd(";"c) + ";" + tPasswordText
            End If
            ' For OleDb, 0 means the command never times out. The SqlClient branch allows 60 * 60
            ' = 3600 seconds.
            .CommandTimeout = 0
          End With
        Case DataProvider.SqlClient
          With CType(tDS, DataDynamics.ActiveReports.DataSources.SqlDBDataSource)
            .ConnectionString = DbCommand.DefaultConnection.ConnectionString
            If .ConnectionString.ToLower.IndexOf("password=") < 0 Then
              .ConnectionString = .ConnectionString.TrimEnd(";"c) + ";" + tPasswordText
            End If
            .CommandTimeout = 60 * 60
          End With
      End Select
      Report.DataSource = tDS
    End If
    Dim tUserData As New Hashtable
    With tUserData
      .Add("ReportName", ReportName)
      .Add("ReportDate", Today)
      Dim tS As String = Application.ProductName
      Dim tI As Int32 = 0
      ' A space goes before the first capital letter from index 2 on that does not already follow
      ' a space. For example, "TelteVex" finds "T" at 6 and becomes "TelteVex".
      For S As Int32 = 2 To tS.Length - 1
        If Char.IsUpper(tS, S) AndAlso tS.Substring(S - 1, 1) <> " " Then
          tI = S
          Exit For
        End If
      Next
      If tI > 0 Then
        tS = tS.Substring(0, tI) + " " + tS.Substring(tI)
      End If
      .Add("ProductName", tS)
      tS = Application.ProductVersion
      tI = tS.IndexOf(".", 4)
      If tI >= 0 Then
        tS = tS.Substring(0, tI)
      End If
      .Add("ProductVersion", tS)
      Try
        ' A report without an "@ID" parameter throws here, and the error is ignored.
        If Id Is Nothing = False Then Report.Parameters("@ID").Value = Id.ToString
      Catch
      End Try
      For Each hsEntry As DictionaryEntry In Parameters
        Try
          .Add(hsEntry.Key.ToString, hsEntry.Value.ToString)
          Report.Parameters(hsEntry.Key.ToString).Value = hsEntry.Value.ToString
        Catch
        End Try
      Next

      Report.UserData = tUserData
    End With
    ' Preview mode runs the report directly on this thread. Otherwise the WaitForm runs it while
    ' showing a message.
    If PreviewMode Then
      RunPreview()
    Else
      RunWait()
    End If
    ' After a failed run, this still hands over whatever document the report holds.
    Viewer1.Document = Report.Document
  End Sub

  Private Sub RunPreview()
    Try
      Report.Run()
    Catch ex As Exception
      Try
        ' The retry reassigns the data source and clears the report script, so an error raised by
        ' the script no longer stops the run. A second failure only shows a message.
        Report.DataSource = Report.DataSource
        Report.Script = ""
        Report.Run()
      Catch ex2 As Exception
        MessageBox.Show("Beim Drucken ist folgender Fehler aufgetreten:" + vbCrLf + vbCrLf + ex2.Message, ReportName + " drucken", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End Try
    End Try
  End Sub

  Private Sub RunWait()
    Dim tWaitForm As New WaitForm(Report, "Die Daten werden vorbereitet, bitte haben Sie einen Moment Geduld.")
    tWaitForm.TopMost = Me.TopMost
    tWaitForm.ShowDialog()
    ' When the WaitForm's run fails, the report is run again through RunPreview, which has its own
    ' retry.
    If tWaitForm.ReportException Is Nothing = False Then
      RunPreview()
    End If
  End Sub

  Private Sub Viewer1_ToolClick(ByVal sender As Object, ByVal e As DataDynamics.ActiveReports.Toolbar.ToolClickEventArgs) Handles Viewer1.ToolClick
    Select Case e.Tool.Id
      Case 100 ' Save as PDF
        Dim tExport As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
        Try
          With New System.Windows.Forms.SaveFileDialog
            .Filter = "PDF-Dokumente (.pdf)|*.pdf|Alle Dateien (*.*)|*.*"
            .FilterIndex = 1
            Dim tFilename As String = String.Empty
            ' The dialog result is not checked. Cancelling leaves FileName empty, so nothing is
            ' exported.
            .ShowDialog()
            tFilename = .FileName
            If tFilename <> String.Empty Then
              tExport.Export(Viewer1.Document, tFilename)
              MessageBox.Show("Der Report wurde erfolgreich gespeichert.", ReportName + " speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
          End With
        Catch objException As Exception
          MessageBox.Show("Beim Speichern als PDF-Dokument ist folgender Fehler aufgetreten:" + vbCrLf + vbCrLf + objException.Message, ReportName + " speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Select
  End Sub
End Class
