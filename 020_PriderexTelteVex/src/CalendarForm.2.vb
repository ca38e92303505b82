' Sets up and tears down the calendar form. Both constructors reset the same state fields, then
' run InitializeComponent and InitializeForm. The two-argument constructor then chooses patient
' mode or index mode, loads an embedded icon, shows e-mail only outside express mode when a mail
' server is configured, and scrolls the grid to the configured start hour. Dispose releases the
' header, grid, timer handler, tasks and datasets before the base form.
Imports Priderex.Control
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Priderex.TelteVex.Database
Imports Serilog

Partial Public Class CalendarForm
    Inherits Priderex.Control.FormBase

    Public Sub New()
        ' Defaults are assigned before the designer and form setup run; DBNull.Value marks that no
        ' order or group is selected yet.
        m_Auftrag = DBNull.Value
        m_AutoFillPatient = False
        m_DisposeQueue = New Queue()
        m_EmailVisible = False
        m_Gruppe = DBNull.Value
        m_MouseLocation = New Point(0, 0)
        m_Patient = 0
        InitializeComponent()
        InitializeForm()
    End Sub

    Public Sub New(value As Object, isPatient As Boolean)
        m_Auftrag = DBNull.Value
        m_AutoFillPatient = False
        m_DisposeQueue = New Queue()
        m_EmailVisible = False
        m_Gruppe = DBNull.Value
        m_MouseLocation = New Point(0, 0)
        m_Patient = 0
        InitializeComponent()
        InitializeForm()
        ' Only the bitmap copy is kept, because both the resource stream and the Icon are disposed
        ' when the Using blocks end.
        Using iconStream As IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Priderex.TelteVex.Zuzahlung.ico")
            Using zuzahlungIcon As New Icon(iconStream)
                icoZuzahlung.Icon = zuzahlungIcon.ToBitmap()
            End Using
        End Using
        CalendarGrid.CellRightBorder = setCellRightBorder.GetInteger()
        ' In patient mode the value is cast to an Integer patient number and the index is cleared;
        ' otherwise the value becomes the index and the patient is 0.
        If isPatient Then
            IndexValue = Nothing
            Patient = CInt(value)
        Else
            IndexValue = value
            Patient = 0
        End If
        If Not Config.Config.Express AndAlso DbMailSetting.Server > "" Then
            m_EmailVisible = True
        End If
        Dim beginn As DateTime = setBeginn.GetDateTime()
        ' The start hour is turned into a pixel offset; for example, 08:00 with an HourHeight of
        ' 40 scrolls 320 down.
        CalendarGrid.DefaultAutoScrollPosition = beginn.Hour * CalendarGrid.HourHeight
    End Sub

#Region " Designer Containers and Components "

    ' Required by the Windows Form Designer
    '''<summary>
    '''Clean up any resources being used.
    '''</summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            If CalendarHeader IsNot Nothing Then
                CalendarHeader.Dispose()
            End If
            If CalendarGrid IsNot Nothing Then
                CalendarGrid.Dispose(disposing)
            End If
            ' Detaching the tick handler stops the timer from calling back into a disposed form.
            RemoveHandler m_Timer.Tick, AddressOf TimerTickHandler

            AuftragTask = Nothing
            PatientTask = Nothing
            GruppeTask = Nothing
            TerminTask = Nothing

            CalendarHeader.Dispose()
            CalendarGrid.Dispose(disposing)

            dtsAuftrag.Dispose()
            dtsGrid.Dispose()
            dtsKalender.Dispose()
            dtsPatient.Dispose()
            dtsPlan.Dispose()

            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
