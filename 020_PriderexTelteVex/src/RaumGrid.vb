Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Janus.Windows.GridEX


''' <summary>
''' Zeigt die Übersicht einer Tabelle an.
''' </summary>
Partial Public Class RaumGrid

#Region "Constructor"

    ''' <summary>
    ''' Initialisiert alle Eigenschaften auf Ihre Anfangswerte.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.GridControl = Me.grdRaum
        Me.TableName = "ST_RAUM"
        Me.TablePrefix = "RAU"
        Me.StatusMember = "RAU_STATUS"
        Me.EditRights = "K"
    End Sub

#End Region

#Region "Public properties"

    Private m_Raumgruppe As Object = DBNull.Value
    ''' <summary>
    ''' Übergeben der Raumgruppe.
    ''' </summary>
    Public Property Raumgruppe() As Object
        Get
            Return Me.m_Raumgruppe
        End Get
        Set(value As Object)
            Me.m_Raumgruppe = value
            ' A group id whose text is "0" means no group and is stored as DBNull, so the room
            ' list is not filtered by group and the title gets no group name. Nothing is not
            ' converted.
            If Not Me.m_Raumgruppe Is Nothing AndAlso Me.m_Raumgruppe.ToString() = "0" Then
                Me.m_Raumgruppe = DBNull.Value
            End If

            ' With a caller the form is used to pick a room, so the title asks for a selection.
            If Not Me.Caller Is Nothing Then
                Me.Text = "Raum auswählen"
            Else
                Me.Text = "Räume"
            End If

            If Me.Raumgruppe IsNot DBNull.Value Then
                Me.dtsRaumgruppe.Clear()
                Me.dbcRaumgruppe.GetParameter("@id").ValueObject = Me.Raumgruppe
                Me.dbcRaumgruppe.Fill(Me.dtsRaumgruppe.DataSet)
                Me.Text += ": " & Me.dtsRaumgruppe.GetString("RGR_NAME")
            End If
        End Set
    End Property

#End Region

#Region "OnEvent subs"

    ''' <summary>
    ''' Initialisiert die Daten, die das Grid anzeigen soll.
    ''' </summary>
    Public Overrides Sub Fill()
        Dim dtsSelect As New System.Data.DataSet

        ' Übergeben der Parameter für das Stored Procedure und füllen der Daten.
        Me.dbcSelect.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcSelect.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' @deleted is only set when the grid is opened without a caller. When choosing a room for
        ' a caller, the parameter keeps whatever value it already had.
        If Me.Caller Is Nothing Then
            If DbConnection.UserName > "" Then
                ' Each user gets their own setting. With an empty user name, the shared
                ' "ShowDeleted" setting in group "Global" is read.
                Me.setShowDeleted.SettingName = "ShowDeleted." & DbConnection.UserName
            End If
            Me.setShowDeleted.Read()
            Me.dbcSelect.GetParameter("@deleted").ValueObject = Me.setShowDeleted.GetBoolean
        End If
        Me.dbcSelect.GetParameter("@rgr_id").ValueObject = Me.Raumgruppe
        Me.dbcSelect.Fill(dtsSelect)

        ' On a database error the grid keeps its previous data source.
        If Not Me.dbcSelect.HasErrors Then
            ' Datenset dem Grid zuordnen.
            Me.grdRaum.DataSource = dtsSelect
        End If
    End Sub

    ''' <summary>
    ''' Liefert den Dialog zum Bearbeiten oder Anlegen der Daten
    ''' </summary>
    ''' <returns>Gibt eine neue Instanz von RaumDialog zurück.</returns>
    Public Overrides Function GetDialog() As Priderex.Control.DialogBase
        Return New RaumDialog
    End Function

    ''' <summary>
    ''' Initialisieren des Layouts, wird auch von Kindformularen benötigt
    ''' </summary>
    ''' <returns>Layout als XML-String</returns>
    Protected Overrides Function LoadLayout() As String
        ' Layouts are stored per form Name, so forms sharing a Name share one layout.
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Public Overrides Sub OnPrintReport()
        Dim dlgReportGrid As New ReportGrid
        dlgReportGrid.ReportBereich = "Räume"
        dlgReportGrid.Caller = Me
        If dlgReportGrid.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.Print(dlgReportGrid.ReportName)
        End If
        dlgReportGrid.Dispose()
    End Sub

    Public Overrides Sub Print(Optional reportName As String = "")
        ' With no report chosen, the default rooms report file is used.
        If reportName = "" Then
            reportName = "räume.rpx"
        End If

        Dim viewer As New ReportViewer
        With viewer
            .Text &= " - Räume"
            .ReportName = reportName
            .Parameters.Add("@BEN_KURZ", DbConnection.UserName)
            .Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString())
            .Show()
        End With
    End Sub


    ''' <summary>
    ''' Speichern des Layouts, wird auch in Kindformularen benötigt
    ''' </summary>
    ''' <param name="xml">Layout als XML-String</param>
    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub


#End Region


End Class
