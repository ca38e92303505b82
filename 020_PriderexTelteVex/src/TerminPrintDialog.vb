' Shows a preview of the appointment-slip report ("Terminzettel") and prints it from a custom
' toolbar button. A configuration flag can route ShowDialog to TerminPrint2Dialog instead.
' Otherwise OnLoad builds the report: it looks up the report name, loads the layout from the
' database or from a file, and fits the data source to the active provider. It then passes on Id,
' Parameters and a few user variables, applies printer settings kept in the connection INI file,
' and runs the report into the viewer. CloseHandler stores the window size, and OnLoad restores it
' on the next opening.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Forms
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.DataSources
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Viewer
Imports Priderex.Control.PrintSettings
Imports Priderex.Common


Public Class TerminPrintDialog
    Inherits Control.FormBase

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The default print tool at toolbar position 2 is replaced by a button with Id 99 in the same
    ''' slot. PrintHandler reacts only to that Id, so printing goes through this form's own logic.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Standard Button "Print" entfernen
        ' an der Postion 2 war "Print" in der Dialogbox  

        Viewer1.Toolbar.Tools.RemoveAt(2)

        Dim scbPrint As DataDynamics.ActiveReports.Toolbar.Button
        scbPrint = New DataDynamics.ActiveReports.Toolbar.Button()
        scbPrint.Caption = "&Drucken..."
        scbPrint.ToolTip = "Drucken"
        scbPrint.ImageIndex = 1
        scbPrint.ButtonStyle = DataDynamics.ActiveReports.Toolbar.ButtonStyle.TextAndIcon
        scbPrint.Id = 99
        Viewer1.Toolbar.Tools.Insert(2, scbPrint)
    End Sub

#End Region

#Region " Properties "

    Private m_Id As Object = Nothing
    Public Property Id() As Object
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Object)
            m_Id = Value
        End Set
    End Property


    Private m_Parameters As New Hashtable()
    Public ReadOnly Property Parameters() As Hashtable
        Get
            Return m_Parameters
        End Get
    End Property


    ''' <summary>
    ''' If a caller sets this before the form loads, OnLoad skips loading a layout and uses the
    ''' given report as is.
    ''' </summary>
    Private m_Report As ActiveReport = Nothing
    Public Property Report() As ActiveReport
        Get
            Return m_Report
        End Get
        Set(ByVal Value As ActiveReport)
            m_Report = Value
        End Set
    End Property


    Private m_ReportDate As Date
    Public Property ReportDate() As Date
        Get
            Return m_ReportDate
        End Get
        Set(ByVal Value As Date)
            m_ReportDate = Value
        End Set
    End Property


    Private m_ReportName As String = ""
    Public Property ReportName() As String
        Get
            Return m_ReportName
        End Get
        Set(ByVal Value As String)
            m_ReportName = Value
        End Set
    End Property

#End Region

#Region " Layout "

    ' Layout laden
    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Me.Name)
    End Function

    ' Layout speichern
    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Me.Name, xml)
    End Sub

#End Region

#Region " Methods "

    Public Overrides Function ShowDialog() As DialogResult
        ' Terminzettel Standard ?
        If setTerminzettelStandard.GetBoolean Then

            Dim dlg As New TerminPrint2Dialog

            dlg.TopMost = Me.TopMost

            For Each de As DictionaryEntry In Parameters

                If de.Key.ToString = "@PAT_ID" Then
                    dlg.Patient = de.Value
                    Exit For
                End If

            Next

            Return dlg.ShowDialog

        Else
            Return MyBase.ShowDialog
        End If

    End Function

    ''' <summary>
    ''' The order matters: the report must exist before its data source, variables and parameters
    ''' are set, and printer settings must be applied before Run so the layout uses them.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Zuletzt benutzte Größe wiederherstellen
        If setWidth.GetValue IsNot DBNull.Value Then Width = setWidth.GetInteger
        If setHeight.GetValue IsNot DBNull.Value Then Height = setHeight.GetInteger

        MyBase.OnLoad(e)

        ReportName = GetReportName()

        If Report Is Nothing Then

            ' Load report
            Report = New ActiveReport
            Dim data As New DbDataSet

            ' The lookup is keyed by user short name, login time and report name.
            dbcLoad.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcLoad.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcLoad.GetParameter("@name").Value = ReportName

            dbcLoad.Fill(data.DataSet)

            ' Only exactly one matching row counts as a database layout; zero or several rows fall
            ' back to a layout file.
            If Not dbcLoad.HasErrors AndAlso data.Rows.Count = 1 Then
                ReportDate = data.GetDateTime("REP_DATUM")

                ' The layout text is turned into UTF-16 bytes so LoadLayout can read it as a
                ' stream.
                Dim memstream As New IO.MemoryStream(System.Text.Encoding.Unicode.GetBytes(data.GetString("REP_TEXT")))
                memstream.Position = 0
                Report.LoadLayout(memstream)
            Else

                ' DataBase has no fitting report
                Try
                    Report.LoadLayout(GetFileName(ReportName))
                    ReportDate = System.IO.File.GetLastWriteTime(GetFileName(ReportName))

                Catch ex As Exception
                    ' After this message the empty ActiveReport stays in place and loading goes on
                    ' with it.
                    MessageBox.Show("Die Druckvorlage """ & ReportName & """ konnte nicht geöffnet werden.", ReportName & " drucken", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If

        End If

        ' set appropriate data source
        Dim ds As Object = Nothing

        ' A stored source is rebuilt when it does not match the provider. For example, an
        ' SqlDBDataSource under OleDB becomes a new OleDBDataSource with the same SQL. Sources
        ' that already match are reused.
        If Report.DataSource IsNot Nothing Then
            If TypeOf Report.DataSource Is SqlDBDataSource Then
                If DbConnection.Provider = DataProvider.OleDB Then
                    ds = New OleDBDataSource()
                    CType(ds, OleDBDataSource).SQL = CType(Report.DataSource, SqlDBDataSource).SQL
                Else
                    ds = Report.DataSource
                End If
            ElseIf DbConnection.Provider = DataProvider.SqlClient Then
                ds = New SqlDBDataSource()
                CType(ds, SqlDBDataSource).SQL = CType(Report.DataSource, OleDBDataSource).SQL
            Else
                ds = Report.DataSource
            End If
        Else
            ' With no stored source, an empty one for the current provider is created; for any
            ' other provider ds stays Nothing.
            Select Case DbConnection.Provider
                Case DataProvider.OleDB
                    ds = New OleDBDataSource()
                Case DataProvider.SqlClient
                    ds = New SqlDBDataSource()
            End Select
        End If

        ' append parameters
        Dim append As String = "Password=""" & DbCommand.DefaultConnection.Password & """"

        Select Case DbConnection.Provider
            Case DataProvider.OleDB
                CType(ds, OleDBDataSource).ConnectionString = DbCommand.DefaultConnection.ConnectionString
                If CType(ds, OleDBDataSource).ConnectionString.ToLower.IndexOf("password=") < 0 Then
                    CType(ds, OleDBDataSource).ConnectionString = CType(ds, OleDBDataSource).ConnectionString.TrimEnd(";"c) & ";" & append
                End If
                ' A timeout of 0 is set only for the OleDB source; the SqlClient source keeps its
                ' default.
                CType(ds, OleDBDataSource).CommandTimeout = 0
            Case DataProvider.SqlClient
                CType(ds, SqlDBDataSource).ConnectionString = DbCommand.DefaultConnection.ConnectionString
                If CType(ds, SqlDBDataSource).ConnectionString.ToLower.IndexOf("password=") < 0 Then
                    CType(ds, SqlDBDataSource).ConnectionString = CType(ds, SqlDBDataSource).ConnectionString.TrimEnd(";"c) & ";" & append
                End If
        End Select

        ' save data source
        Report.DataSource = ds

        ' Attach variables
        Dim vars As New Hashtable

        ' These values go to Report.UserData, where report scripts can read them.
        vars.Add("ReportName", ReportName)
        vars.Add("ReportDate", ReportDate)

        ' get product and assembly information
        vars.Add("ProductName", Application.ProductName)

        Dim ProductVersion As String = Application.ProductVersion
        Dim dot = ProductVersion.IndexOf(".", 4)
        If dot >= 0 Then
            ProductVersion = ProductVersion.Substring(0, dot)

            dot = ProductVersion.LastIndexOf(".")
            If dot >= 0 Then
                ProductVersion = ProductVersion.Substring(0, dot) & ProductVersion.Substring(dot + 1)
            End If
        End If

        vars.Add("ProductVersion", ProductVersion)

        ' Store variables
        Report.UserData = vars

        ' Store global parameters
        Try
            ' Errors are ignored here, e.g. when the report has no "@ID" parameter.
            If Id IsNot Nothing Then
                Report.Parameters("@ID").Value = Id.ToString
            End If
        Catch
        End Try

        ' Each entry is tried on its own, so a missing report parameter or a Nothing value skips
        ' only that entry.
        For Each de As DictionaryEntry In Parameters
            Try
                Report.Parameters(de.Key.ToString).Value = de.Value.ToString
            Catch
            End Try
        Next

        Dim File = Database.Database.GetConnectionFile

        ' Einstellungen laden
        Dim sb As New StringBuilder(1000)

        ' Printer settings are read from section "Printer", key "Terminzettel", with an empty
        ' default; the 1000-character builder serves as the buffer.
        GetPrivateProfileString("Printer", "Terminzettel", "", sb, 1000, File)

        ' NoPrinter, ShouldSave and IsValid, checked below, reflect the result of this parsing.
        ParsePrinterSettings(sb.ToString, False, True)

        If Not NoPrinter Then

            ' Drucker-Basiseinstellungen speichern (wenn gewünscht)
            If ShouldSave Then
                ' Printer and page settings are written back under two keys, and the loaded
                ' settings are then treated as valid.
                WritePrivateProfileString("Printer", "Terminzettel", PrinterSettings.ToString, File)
                WritePrivateProfileString("Printer", "Terminzettel_Page", PrinterSettings.DefaultPageSettings.ToString, File)

                IsValid = True
            End If

            ' Drucker-Basiseinstellungen laden
            If IsValid Then

                Report.Document.Printer.PrinterName = PrinterName
                Report.Document.Printer.PrinterSettings = PrinterSettings

                ' Seiteneinstellungen laden
                Dim value As String

                ' The same builder is reused as the buffer for the page-settings key.
                GetPrivateProfileString("Printer", "Terminzettel_Page", "", sb, 1000, File)

                value = sb.ToString

                ' In string comparison any non-empty value is greater than "", so page settings
                ' are parsed only when the key has content.
                If value > "" Then
                    ParsePageSettings(value)
                End If

                ' The printer is cast to PrintDocument so the parsed default page settings can be
                ' assigned.
                CType(Report.Document.Printer, Printing.PrintDocument).DefaultPageSettings = PrinterSettings.DefaultPageSettings

            End If

            ' run report
            Try
                ' If the first run fails, the data source is assigned again, the report script is
                ' cleared, and the report runs once more. A second failure shows a message and
                ' leaves the viewer without a document.
                Report.Run()
            Catch ex As Exception
                Try
                    ' Do not halt on errors
                    Report.DataSource = Report.DataSource
                    Report.Script = ""
                    Report.Run()
                Catch ex2 As Exception
                    MessageBox.Show("Beim Drucken ist folgender Fehler aufgetreten:" & ControlChars.NewLine & ControlChars.NewLine & ex2.Message, ReportName & " drucken", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
            End Try

            ' This is reached only when a printer is available and a run succeeded.
            Viewer1.Document = Report.Document

        End If

    End Sub

    ''' <summary>
    ''' The sizes stored here are the ones OnLoad restores.
    ''' </summary>
    Private Sub CloseHandler(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing

        setWidth.SetValue(Me.Width)
        setHeight.SetValue(Me.Height)

    End Sub

    ''' <summary>
    ''' Only the custom button from the constructor (Id 99) is handled; the form closes after
    ''' printing.
    ''' </summary>
    Private Sub PrintHandler(ByVal sender As Object, ByVal e As DataDynamics.ActiveReports.Toolbar.ToolClickEventArgs) Handles Viewer1.ToolClick
        If e.Tool.Id <> 99 Then Exit Sub

        Report.Document.Print(False, False)
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' A non-empty "Report"/"Terminzettel" entry in the connection file wins over the setting
    ''' value.
    ''' </summary>
    Private Function GetReportName() As String
        Dim sb As New StringBuilder(1000)

        GetPrivateProfileString("Report", "Terminzettel", "", sb, 1000, Database.Database.GetConnectionFile)

        If sb.Length = 0 Then
            sb.Append(setTerminzettel.GetString)
        End If

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Looks in the working directory, then in "./reports/". If neither has the file, the name is
    ''' returned unchanged, so LoadLayout fails and OnLoad shows its message.
    ''' </summary>
    Private Function GetFileName(ByVal fileName As String) As String
        ' search in current directory
        If IO.File.Exists(fileName) Then Return fileName

        ' search in reports directory
        If IO.File.Exists("./reports/" & fileName) Then Return "./reports/" & fileName

        ' not found
        Return fileName
    End Function

    ' Reads settings
    Public Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" ( _
        ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As System.Text.StringBuilder, _
        ByVal nSize As Int32, _
        ByVal lpFileName As String) _
    As Int32

    ' Updates settings
    Public Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" ( _
        ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) _
    As Int32

End Class
