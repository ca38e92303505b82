Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

''' <summary>
''' Books the appointments of a newly defined series and lists them. Serie is the SER_ID that
''' PRC_INSERT_SERIE_DEFINITION returned; series sharing its SER_GUID (one per participant) are
''' booked with it. OK keeps the series; Cancel leaves it to the caller to remove it again.
''' </summary>
Public Class SerieBuchenDialog
    Inherits FormBase

    Private m_Serie As Integer

    Public Sub New()
        InitializeComponent()
        Me.grdTermin.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
    End Sub

    Public Property Serie() As Integer
        Get
            Return m_Serie
        End Get
        Set(ByVal value As Integer)
            m_Serie = value
        End Set
    End Property

    Public Property Betreff() As String
        Get
            Return lblBetreff.Text
        End Get
        Set(ByVal value As String)
            lblBetreff.Text = value
        End Set
    End Property

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        Dim dtsSerie As New DbDataSet
        dbcSerie.GetParameter("@ser_id").ValueObject = Serie
        dbcSerie.Fill(dtsSerie.DataSet)
        If dbcSerie.HasErrors OrElse dtsSerie.Rows.Count = 0 Then
            btnOK.Enabled = False
            Return
        End If

        ' The pattern control reads the stored pattern and describes it in words.
        Dim pattern As New AppointmentPattern
        pattern.SetValues(dtsSerie.GetString("SER_MUSTER"))
        lblInfo.Text = pattern.Info
        pattern.Dispose()

        Buchen(dtsSerie)
        FillTermine()
    End Sub

    ''' <summary>
    ''' Books every series of the group up to its SER_MAXBEGINN, the same way the series are
    ''' extended at start-up.
    ''' </summary>
    Private Sub Buchen(ByVal dtsSerie As DbDataSet)
        Dim ids As New List(Of Integer)
        Dim guid As Guid = dtsSerie.GetGuid("SER_GUID")
        If guid.Equals(System.Guid.Empty) Then
            ids.Add(Serie)
        Else
            Dim dtsGruppe As New DbDataSet
            dbcSerieGuid.GetParameter("@ser_guid").ValueObject = guid
            dbcSerieGuid.Fill(dtsGruppe.DataSet)
            For Each row As DataRow In dtsGruppe.Rows
                ids.Add(DataConvert.ReadInteger(row("SER_ID")))
            Next
        End If

        Cursor = Cursors.WaitCursor
        dbcInitSerie.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInitSerie.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        For Each id As Integer In ids
            dbcInitSerie.GetParameter("@ser_id").ValueObject = id
            dbcInitSerie.GetParameter("@ser_maxbeginn").ValueObject = DbCommand.ExecuteScalar("select SER_MAXBEGINN from ST_SERIE where SER_ID = " & DataConvert.Write(id), True)
            dbcInitSerie.ExecuteNonQuery()
            If dbcInitSerie.HasErrors Then Exit For
        Next
        Cursor = Cursors.Default
    End Sub

    Private Sub FillTermine()
        Dim dtsTermin As New DbDataSet
        dbcTermin.GetParameter("@ser_id").ValueObject = Serie
        dbcTermin.Fill(dtsTermin.DataSet)
        If Not dbcTermin.HasErrors Then
            grdTermin.DataSource = dtsTermin.DataSet
            lblAnzahl.Text = dtsTermin.Rows.Count.ToString & " Termine gebucht"
            ' A series without any booked appointment cannot be kept.
            btnOK.Enabled = dtsTermin.Rows.Count > 0
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
