Imports System.IO
Imports Priderex.Common
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Database
Imports Priderex.TelteVex.XmlInterface

Public Class InfoDialog

    Public Sub New()
        InitializeComponent()
        ' The end year comes from the running executable's last write time, not from the current
        ' clock.
        Dim copyrightyear As Integer = Directory.GetLastWriteTime(Process.GetCurrentProcess.MainModule.FileName).Year
        lblCopyright.Text = "(c) 2004-" & copyrightyear.ToString() & " Beispielhaus AG"

        ' Hours 22 through 4 match no case, so picLogo keeps the image the designer assigned.
        Select Case Now.TimeOfDay.Hours
            Case 5 To 9
                picLogo.Image = My.Resources.Startscreen_Morgen
            Case 10 To 17
                picLogo.Image = My.Resources.Startscreen_Tag
            Case 18 To 21
                picLogo.Image = My.Resources.Startscreen_Abend
        End Select

        Dim strVersion As String = Application.ProductVersion
        Dim ind As Integer = strVersion.LastIndexOf(".")
        If (ind >= 0) Then
            strVersion = strVersion.Substring(0, ind)
        End If
        ind = strVersion.LastIndexOf(".")
        If (ind >= 0) Then
            strVersion = strVersion.Substring(0, ind) & " (Build " & strVersion.Substring(ind + 1) & ")"
        End If
        lblVersion.Text = "Version: " & strVersion

        txtInterface.Text = "Microsoft SQL Server, Version: "
        ' Each server property is a separate scalar query, converted to text by ReadString.
        txtInterface.Text &= DataConvert.ReadString(Priderex.Common.DbCommand.ExecuteScalar("select serverproperty('ProductVersion')", True)) & " "
        txtInterface.Text &= DataConvert.ReadString(Priderex.Common.DbCommand.ExecuteScalar("select serverproperty('ProductLevel')", True)) & ", "
        txtInterface.Text &= DataConvert.ReadString(Priderex.Common.DbCommand.ExecuteScalar("select serverproperty('Edition')", True)) & vbNewLine

        ' The combined entry needs the "default" XML interface to be active and either a
        ' non-Express setup or Schnittstelle set; the web sync test relies on the enum's order, so
        ' modes at or above Extern count.
        If XmlInterface.Active("default") AndAlso
            (Config.Config.Express = False OrElse Config.Config.Schnittstelle = True) Then
            If Priderex.Common.DbConnection.WebSyncActive >= Priderex.Common.DbConnection.WebSyncMode.Extern Then
                txtInterface.Text &= "Aktive Schnittstellen: Starke Praxis, TERMINHELD"
            Else
                txtInterface.Text &= "Aktive Schnittstelle: Starke Praxis"
            End If
        Else
            If Priderex.Common.DbConnection.WebSyncActive >= Priderex.Common.DbConnection.WebSyncMode.Extern Then
                txtInterface.Text &= "Aktive Schnittstelle: TERMINHELD"
            Else
                txtInterface.Text &= "Keine Schnittstelle zu anderen Programmen aktiv"
            End If
        End If

        txtInterface.Text &= vbNewLine & Database.Database.GetConnectionFile() & vbNewLine & XmlInterface.IniFileName
        ' Puts the caret at the start with nothing selected, so the text is not shown highlighted.
        txtInterface.Select(0, 0)

    End Sub

    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Name, xml)
    End Sub

    Private Sub ClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLogo.Click, lblEmail.Click, lblTelefon.Click, lblStrasse.Click, lblCopyright.Click, panData.Click, lblVersion.Click
        Close()
    End Sub

    ''' <summary>
    ''' While AzureFlag is nonzero the dialog stays open when focus moves away, e.g. to a process
    ''' started by the buttons below.
    ''' </summary>
    Private Sub DeactivateHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If Database.Database.AzureFlag = 0% Then
            Close()
        End If
    End Sub

#Region "Magie Azure Konfig"

    ''' <summary>
    ''' Holds the prefix of "magie" typed so far with Alt; an empty string means no progress.
    ''' </summary>
    Private m_Magic As String


    '
    ' https://stackoverflow.com/questions/7306725/how-do-i-detect-alt-key-event-in-vb-net/38949242
    '
    Protected Overrides Function ProcessDialogChar(charCode As System.Char) As Boolean
        ' Only Alt on its own counts. The expected next letter extends the prefix, and any of
        ' these letters out of order resets it, e.g. "ma" followed by Alt+e gives "". A repeated
        ' Alt+m also resets rather than restarts, and other characters leave the prefix as it is.
        ' The base call always runs, so normal mnemonics still work.
        If System.Windows.Forms.Control.ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "a"c
                    If m_Magic = "m" Then
                        m_Magic &= charCode
                    Else
                        m_Magic = ""
                    End If
                Case "g"c
                    If m_Magic = "ma" Then
                        m_Magic &= charCode
                    Else
                        m_Magic = ""
                    End If
                Case "i"c
                    If m_Magic = "mag" Then
                        m_Magic &= charCode
                    Else
                        m_Magic = ""
                    End If
                Case "m"c
                    If m_Magic = "" Then
                        m_Magic = "m"
                    Else
                        m_Magic = ""
                    End If
                Case "e"c
                    If m_Magic = "magi" Then
                        m_Magic &= charCode
                    Else
                        m_Magic = ""
                    End If
            End Select
        End If
        Return MyBase.ProcessDialogChar(charCode)
    End Function

    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True consumes Escape so the base dialog handling is skipped; the prefix resets
        ' even when AzureFlag is not 1.
        If keyData = Keys.Escape And m_Magic = "magie" Then
            m_Magic = ""
            DoMagic()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub DoMagic()
        ' Nothing here hides the buttons again once they are shown.
        If Database.Database.AzureFlag = 1% Then
            btnSpIni.Visible = True
            btnConnectIni.Visible = True
            btnSSMS.Visible = True
            btnPowershell.Visible = True
        End If
    End Sub

    Private Sub ConnectIni() Handles btnConnectIni.Click
        ' Opens the file with its associated program, then tries a sibling INI named by the text
        ' before the last "_", e.g. "conn_abc.xml" -> "conn.ini".
        Dim connectFile As String = Database.Database.GetConnectionFile()
        Dim p As New Process()
        p.StartInfo = New ProcessStartInfo(connectFile)
        p.Start()

        connectFile = connectFile.Substring(0, connectFile.LastIndexOf("_")) & ".ini"
        If File.Exists(connectFile) Then
            p = New Process()
            p.StartInfo = New ProcessStartInfo(connectFile)
            p.Start()
        End If

    End Sub

    Private Sub Powershell() Handles btnPowershell.Click
        Dim p As New Process()
        p.StartInfo = New ProcessStartInfo("Powershell.exe")
        p.Start()
    End Sub

    Private Sub SpIni() Handles btnSpIni.Click
        Dim p As New Process()
        p.StartInfo = New ProcessStartInfo(XmlInterface.IniFileName)
        p.Start()

        ' Same pattern as ConnectIni, applied to the interface INI file.
        Dim spFile As String = XmlInterface.IniFileName.Substring(0, XmlInterface.IniFileName.LastIndexOf("_")) & ".ini"
        If File.Exists(spFile) Then
            p = New Process()
            p.StartInfo = New ProcessStartInfo(spFile)
            p.Start()
        End If
    End Sub

    Private Sub SSMS() Handles btnSSMS.Click
        Dim p As New Process()
        ' Uses a fixed install path; Start fails if the file is not there.
        p.StartInfo = New ProcessStartInfo("C:\Program Files (x86)\Microsoft SQL Server\140\Tools\Binn\ManagementStudio\Ssms.exe")
        p.Start()
    End Sub

#End Region

End Class
