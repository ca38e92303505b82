' Handles part of a calendar form: reloading it, keeping its scroll position after a resize, and
' printing a Zuzahlungsaufforderung. Both print paths build a key from the tenant's MAN_IK and an
' order number with XmlAuftrag.FormatKey, then pass it to
' XmlInterface.XmlDll.PrintZuzahlungsaufforderung.
Imports System.Text
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Priderex.Control

Partial Public Class CalendarForm
    Inherits FormBase

#Enable Warning BC42309 ' XML-Kommentare: Tag 'param' weist mehr Parameter auf, als die entsprechende Sprachkonstruktion

#Enable Warning BC42309 ' XML-Kommentare: Tag 'param' weist mehr Parameter auf, als die entsprechende Sprachkonstruktion

#Enable Warning BC42309 ' XML-Kommentare: Tag 'param' weist mehr Parameter auf, als die entsprechende Sprachkonstruktion
    Public Overridable Sub OnFill()
#Enable Warning BC42309 ' XML-Kommentare: Tag 'param' weist mehr Parameter auf, als die entsprechende Sprachkonstruktion

        ' The database date is stored in m_Timestamp before Fill runs, not after.
        Me.Activated = False
        m_Timestamp = DbCommand.GetDate

        Fill()
    End Sub
    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)

        If Not Me.CalendarGrid Is Nothing Then
            Dim x As Integer = Me.CalendarGrid.StartPoint
            ' Negative start points are skipped, so ScrollSet only ever receives values of zero or
            ' more.
            If (x >= 0) Then Me.ScrollSet(x)
        End If
    End Sub
#Enable Warning BC42309 ' XML-Kommentare: Tag 'param' weist mehr Parameter auf, als die entsprechende Sprachkonstruktion

    Private Sub CheckZuzahlungsaufforderung(ByVal id As Object)
        Dim status As String = ""
        Dim nummer As Integer = 0
        Dim auf_nummer As String = ""
        Dim voranschlag As Decimal = 0
        Dim zz_status As Integer = 0
        Dim ik As String = ""
        ' Errors are not shown. If the query fails or finds no row, every local keeps its default
        ' and the check below prints nothing.
        Dim cmd As New DbCommand("SELECT TER_STATUS, TER_NUMMER, AUF_NUMMER, AUF_VORANSCHLAG, AUF_ZUZ_STATUS, MAN_IK " & _
        "FROM ST_TERMIN INNER JOIN ST_AUFTRAG ON AUF_ID = TER_AUF_ID INNER JOIN ST_MANDANT ON MAN_ID = TER_MAN_ID " & _
        "WHERE TER_ID = " & DataConvert.Write(id)) With {.ShowErrors = False}
        Dim ds As New DbDataSet
        cmd.Fill(ds.DataSet)

        If Not cmd.HasErrors AndAlso ds.Rows.Count > 0 Then
            status = ds.GetString("TER_STATUS")
            nummer = ds.GetInteger("TER_NUMMER")
            auf_nummer = ds.GetString("AUF_NUMMER")
            voranschlag = ds.GetDecimal("AUF_VORANSCHLAG")
            zz_status = ds.GetInteger("AUF_ZUZ_STATUS")
            ik = ds.GetString("MAN_IK")
        End If

        ' Printing needs an estimate above zero, a zz_status below 3, the setting turned on, and
        ' status Kostenvoranschlag41 with TER_NUMMER 2. For example, an estimate of 120 with
        ' zz_status 2 prints, while zz_status 3 does not.
        If voranschlag > 0 AndAlso zz_status < 3 AndAlso setIconZuzahlung.GetBoolean() Then
            If status = TerminStatus.Kostenvoranschlag41.ToString() AndAlso nummer = 2 Then
                Dim key As String = XmlAuftrag.FormatKey(ik, auf_nummer)
                XmlInterface.XmlDll.PrintZuzahlungsaufforderung(key)
            End If
        End If
    End Sub


    Private Sub PrintZuzahlungsaufforderung(ByVal cell As CalendarCell)
        ' Unlike CheckZuzahlungsaufforderung, this path prints without checks. The order number
        ' comes from the cell's display column, and MAN_IK is looked up by the cell's TER_ID.
        Dim row As DataRow = SelectedCalendar.GetCellInfo(cell.IndexValue)
        Dim nummer As String = DataConvert.ReadString(row(cell.OrderDisplayMember))
        Dim ik As String = DataConvert.ReadString(New DbCommand("SELECT MAN_IK FROM ST_TERMIN INNER JOIN ST_MANDANT ON MAN_ID = TER_MAN_ID WHERE TER_ID = " & DataConvert.Write(row(cell.IndexMember))).ExecuteScalar())
        Dim key As String = XmlAuftrag.FormatKey(ik, nummer)

        XmlInterface.XmlDll.PrintZuzahlungsaufforderung(key)
    End Sub
End Class
