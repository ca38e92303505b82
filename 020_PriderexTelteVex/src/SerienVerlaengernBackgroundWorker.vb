Imports System.ComponentModel
Imports Priderex.Common

''' <summary>
''' Extends the series as MainModule.SerienVerlaengern does, but on a background thread. The caller
''' holds the series lock and releases it on WorkerCompleted.
''' </summary>
Public Class SerienVerlaengernBackgroundWorker

    ''' <summary>
    ''' Raised from the worker thread, once per row of UDF_FILL_SERIE_INIT after PRC_INIT_SERIE ran
    ''' for it, so handlers that touch controls must pass the call on to the UI thread.
    ''' </summary>
    Public Event SerieVerlaengert(ser_id As Integer, ser_sms As Boolean, ser_maxbeginn As DateTime)
    Public Event WorkerCompleted()

    Private WithEvents _worker As New BackgroundWorker()

    Public Sub Start()
        _worker.RunWorkerAsync()
    End Sub

    Private Sub DoWork(sender As Object, e As DoWorkEventArgs) Handles _worker.DoWork
        Dim cmdSerie As New DbCommand("SELECT * FROM dbo.UDF_FILL_SERIE_INIT(?)")
        cmdSerie.Parameters.Add(New DbParameter("@datum", Today.Date))
        ' A timeout of 0 lets this query and each later procedure call run without a time limit.
        cmdSerie.CommandTimeout = 0
        Dim ds As New DataSet()
        cmdSerie.Fill(ds)
        ' An empty result ends the work early; RunWorkerCompleted still follows.
        If ds.Tables.Count = 0 Then Return

        Dim cmdInitSerie As New DbCommand("PRC_INIT_SERIE")
        cmdInitSerie.Parameters.Add(New DbParameter("@ben_kurz", DbConnection.UserName))
        cmdInitSerie.Parameters.Add(New DbParameter("@anm_zeit", DbConnection.LoginTime))
        cmdInitSerie.Parameters.Add(New DbParameter("@ser_id", GetType(Integer)))
        cmdInitSerie.Parameters.Add(New DbParameter("@ser_maxbeginn", GetType(Date)))
        cmdInitSerie.CommandType = CommandType.StoredProcedure
        cmdInitSerie.CommandTimeout = 0
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim ser_id As Integer = DataConvert.ReadInteger(dr("SER_ID"))
            cmdInitSerie.GetParameter("@ser_id").ValueObject = ser_id
            cmdInitSerie.GetParameter("@ser_maxbeginn").ValueObject = dr("SER_MAXBEGINN")
            cmdInitSerie.ExecuteNonQuery()
            RaiseEvent SerieVerlaengert(ser_id, DataConvert.ReadBoolean(dr("SER_SMS")), DataConvert.ReadDateTime(dr("SER_MAXBEGINN")))
        Next
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this after DoWork ends in any way, including an early return or an
    ''' exception, and on the starting thread when Start was called on a WinForms UI thread, so the
    ''' caller can release the series lock here.
    ''' </summary>
    Private Sub RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles _worker.RunWorkerCompleted
        RaiseEvent WorkerCompleted()
    End Sub

End Class
