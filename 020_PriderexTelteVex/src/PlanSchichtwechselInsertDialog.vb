' A dialog that fills its weekday combo box from an in-memory table, presets a date and a start
' time, and accepts only after validation passes. Its layout is loaded and saved through DbLayout
' under the form's name.
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Priderex.Control

Public Class PlanSchichtwechselInsertDialog
    Inherits FormBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Dim dstTemp As New DataSet

        Dim table As New DataTable("WOCHENTAG")
        table.Columns.Add(New DataColumn("ID", GetType(Integer)))
        table.Columns.Add(New DataColumn("NAME", GetType(String)))

        Dim row As DataRow = table.NewRow

        ' ID -1 with the name "Alle" is an extra entry ahead of the seven days, and SelectFirst
        ' below picks it by default.
        row("ID") = -1
        row("Name") = "Alle"
        table.Rows.Add(row)

        For i As Integer = 1 To 7
            row = table.NewRow

            row("ID") = i
            ' The name comes from casting the number to the Wochentag enum.
            row("Name") = CType(i, Wochentag).ToString
            table.Rows.Add(row)
        Next
        dstTemp.Tables.Add(table)
        dtsWochentag.DataSet = dstTemp
        cboWochentag.DataSource = dtsWochentag.DataSet

        cboWochentag.SelectFirst()

        ' The start time is rounded down to the hour, so at 14:37 it becomes today at 14:00.
        calBeginn.Value = Today.Date.Add(New TimeSpan(Now.Hour, 0, 0))
        calDatum.Value = Today.Date
    End Sub

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    Private Sub OKButtonClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' If validation fails, the dialog stays open and DialogResult is left unchanged.
        If (Me.Validate(True)) Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
