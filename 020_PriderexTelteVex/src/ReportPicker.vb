' A dialog that lists reports for the logged-in user and session in a given report area,
' optionally preselects an active report by name, and returns the chosen report name. Callers set
' ReportBereich, and optionally ReportName, before showing it, then read ReportName after a
' DialogResult of OK.
Imports Priderex.Common

Public Class ReportPicker

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie beliebigen Initialisierungscode nach dem InitializeComponent()-Aufruf hinzu.
        cboReport.NullValue = 0

    End Sub

#End Region

#Region " Properties "

    Private m_ReportBereich As String
    Public Property ReportBereich() As String
        Get
            Return m_ReportBereich
        End Get
        Set(ByVal Value As String)
            m_ReportBereich = Value
        End Set
    End Property

    Private m_ReportName As String
    Public Property ReportName() As String
        Get
            Return m_ReportName
        End Get
        Set(ByVal Value As String)
            m_ReportName = Value
        End Set
    End Property

#End Region

#Region " Form Events "

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        ' Parameters must be set before cboReport.Fill so the list query is filtered by user,
        ' login time and area.
        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcSelect.GetParameter("@bereich").Value = ReportBereich

        cboReport.Fill()

        ' Preselection runs only when a non-empty name was supplied; Nothing compares as empty
        ' here.
        If ReportName > "" Then
            ' Picks the first active row with that name.
            cboReport.Value = DbCommand.ExecuteScalar("select top 1 REP_ID" & _
                " from ST_REPORT" & _
                " where REP_NAME = " & DataConvert.Write(ReportName) & _
                " and REP_STATUS = 'A'", True)
        End If

    End Sub

#End Region

#Region " Control Events "

    Private Sub SelectClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelect.Click

        ' If validation fails, the dialog stays open and ReportName keeps its earlier value.
        If cboReport.Validate(True) Then

            ' Overwrites the caller's preset name with the selected row's REP_NAME.
            ReportName = CStr(cboReport.GetValue("REP_NAME"))
            DialogResult = DialogResult.OK
            Close()

        End If

    End Sub

#End Region

End Class
