' Shows report templates from ST_REPORT for one area so that another form, such as RaumgruppeGrid,
' can let the user pick one. The constructor hides the insert, change, delete and print buttons
' and their menu entries, which leaves a selection-only grid. Fill passes the user name, login
' time and ReportBereich to the dbcSelect query, so ReportBereich has to be set before Fill runs.
' Select stores the REP_NAME of the current row in ReportName before the base selection runs, and
' the caller reads it from there afterwards.
Imports Priderex.Common
Imports Priderex.TelteVex.Database

Public Class ReportGrid
    Inherits Priderex.Control.GridBase

#Region " Properties "

    Private m_ReportBereich As String = ""
    Public Property ReportBereich() As String
        Get
            Return m_ReportBereich
        End Get
        Set(ByVal value As String)
            m_ReportBereich = value
            ' An empty area leaves the designer caption unchanged.
            If value > "" Then
                Me.Text = "Vorlage auswählen - " & value
            End If
        End Set
    End Property

    Private m_ReportName As String = ""
    ''' <summary>
    ''' Only Select sets this value, so it stays "" until a row has been selected.
    ''' </summary>
    Public ReadOnly Property ReportName() As String
        Get
            Return m_ReportName
        End Get
    End Property

#End Region

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        GridControl = grdReport

        TableName = "ST_REPORT"
        TablePrefix = "REP"

        StatusMember = "REP_STATUS"
        EditRights = "A"

        btnInsert.Visible = False
        btnChange.Visible = False
        btnDelete.Visible = False
        btnPrint.Visible = False

        menBreak1.Visible = False
        menInsert.Visible = False
        menChange.Visible = False
        menDelete.Visible = False
        menBreak2.Visible = False
        menPrint.Visible = False
    End Sub

    Public Overrides Sub Fill()
        Dim dst As DataSet = New DataSet()
        Dim anmZeit As Date = DbConnection.LoginTime
        dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcSelect.GetParameter("@anm_zeit").ValueObject = anmZeit
        ' If the caller never set ReportBereich, the query receives "" here.
        dbcSelect.GetParameter("@bereich").Value = ReportBereich

        ' When a Caller opens this grid as a picker, as RaumgruppeGrid does, @deleted is not taken
        ' from the user setting.
        If Me.Caller Is Nothing Then
            If DbConnection.UserName > "" Then
                setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            End If
            setShowDeleted.Read()
            dbcSelect.GetParameter("@deleted").ValueObject = setShowDeleted.GetBoolean()
        End If

        dbcSelect.Fill(dst)

        If Not dbcSelect.HasErrors Then
            grdReport.DataSource = dst
        End If
    End Sub

    Public Overrides Function GetDialog() As Priderex.Control.DialogBase
        ' There is no edit dialog, because templates are only chosen here and never edited.
        Return Nothing
    End Function

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Public Overrides Function [Select]() As Object
        ' The name is read first so that ReportName is already filled when the base Select runs
        ' and returns.
        m_ReportName = DataConvert.ReadString(grdReport.GetValue("REP_NAME"))
        Return MyBase.Select()
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub
End Class
