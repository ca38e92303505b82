Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

''' <summary>
''' Marks which participants of a group appointment attended: ticked participants get the status
''' Wahrgenommen, the others Ausgefallen. IndexValue is the TER_ID of the group appointment.
''' </summary>
Public Class TerminGruppeWahrnehmenDialog
    Inherits DialogBase

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.StartControl = grdTeilnehmer
    End Sub

    Public Overrides Sub LoadDialog()
        dtsTeilnehmer.Clear()
        dbcLoad.GetParameter("@ter_id").ValueObject = IndexValue
        dbcLoad.Fill(dtsTeilnehmer.DataSet)
        If Not dbcLoad.HasErrors Then
            ' Participants not yet marked Ausgefallen or Abgesagt are ticked, so confirming at
            ' once marks the whole group as present.
            dtsTeilnehmer.DataTable.Columns.Add("CheckMember", GetType(Boolean))
            For Each row As DataRow In dtsTeilnehmer.Rows
                Dim status As String = DataConvert.ReadString(row("TER_STATUS")).ToUpper
                row("CheckMember") = status <> TerminStatus.AUSGEFALLEN.ToString AndAlso status <> TerminStatus.ABGESAGT.ToString
            Next
            grdTeilnehmer.DataSource = dtsTeilnehmer.DataSet
            grdTeilnehmer.SelectFirst()
        End If
    End Sub

    Public Overrides Function Update() As Boolean
        dbcUpdate.GetParameter("@ter_id").ValueObject = IndexValue
        For Each row As DataRow In dtsTeilnehmer.Rows
            Dim status As TerminStatus = If(DataConvert.ReadBoolean(row("CheckMember")), TerminStatus.WAHRGENOMMEN, TerminStatus.AUSGEFALLEN)
            dbcUpdate.GetParameter("@pat_id").ValueObject = row("TER_PAT_ID")
            dbcUpdate.GetParameter("@status").Value = status.ToString
            dbcUpdate.Execute()
            If dbcUpdate.HasErrors Then Return False
        Next
        Return True
    End Function

    Private Sub TeilnehmerCellChangedHandler(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdTeilnehmer.CellValueChanged
        If e.Column.Key = "CheckMember" Then
            ' The tick is stored in the data row, which Update reads.
            dtsTeilnehmer.IndexValue = grdTeilnehmer.GetValue("TER_PAT_ID")
            dtsTeilnehmer.SetValue("CheckMember", DataConvert.ReadBoolean(grdTeilnehmer.GetValue("CheckMember")))
            Dirty = True
        End If
    End Sub

End Class
