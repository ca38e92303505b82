' Edits a weekly shift-change plan filtered by device, employee and room for the logged-in user.
' LoadDialog fills the local dataset dtsPlan through dbcFillPlan. AddPlan and RemovePlan change
' only that local copy. Update then writes it back by deleting the stored plan with ClearPlan and
' inserting every local row. The three filter properties must be set before LoadDialog and Update,
' because every command reads them together with the user name and login time.
Imports Priderex.TelteVex.Database
Imports Priderex.Common

Public Class PlanSchichtwechselDialog
    Inherits Priderex.Control.DialogBase

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu
        barCommand.Buttons.Remove(btnDelete)

        grdPlan.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
    End Sub

#End Region


#Region " Properties "

    ''' <summary>
    ''' Defaults to DBNull.Value, so an unset filter reaches the command parameters as a database
    ''' null rather than Nothing.
    ''' </summary>
    Public Property Geraet() As Object = DBNull.Value

    Public Property Mitarbeiter() As Object = DBNull.Value

    Public Property Raum() As Object = DBNull.Value

#End Region


#Region " Implementation "
    ''' <summary>
    ''' Opens the insert dialog centred on this one with the same TopMost setting. Nothing changes
    ''' unless it returns OK.
    ''' </summary>
    Private Sub AddPlan()
        Dim dlgInsert As New PlanSchichtwechselInsertDialog
        dlgInsert.TopMost = Me.TopMost
        dlgInsert.StartPosition = FormStartPosition.Manual
        dlgInsert.Location = Me.GetCenter()
        If dlgInsert.ShowDialog() = DialogResult.OK Then

            Dim row As DataRow
            ' A weekday value of -1 means all days. In that case one row is added for each weekday
            ' 1 to 7, all with the same date and start time.
            If DataConvert.ReadInteger(dlgInsert.cboWochentag.Value) = -1 Then
                For i As Integer = 1 To 7
                    row = dtsPlan.NewRow()
                    ' The new key is the current largest PLA_ID plus one, so a plan whose highest
                    ' key is 4 gets 5 for the next row.
                    row("PLA_ID") = CInt(dtsPlan.GetMaxValue("PLA_ID")) + 1
                    row("DATUM") = dlgInsert.calDatum.Value
                    row("PLA_WOCHENTAG") = i
                    ' The start is the date part of calDatum plus only the hour and minute of
                    ' calBeginn, so a time picked as 07:30:45 is stored as 07:30:00 on that date.
                    row("PLA_BEGINN") = dlgInsert.calDatum.Value.Date.Add(New TimeSpan(dlgInsert.calBeginn.Value.Hour, dlgInsert.calBeginn.Value.Minute, 0))
                    ' The display text comes from the Wochentag enum name for the day number.
                    row("WOCHENTAG") = CType(i, Priderex.Common.Wochentag).ToString()
                    dtsPlan.Add(row)
                Next
                grdPlan.DataSource = dtsPlan.DataSet
                grdPlan.SelectFirst()
            Else
                row = dtsPlan.NewRow()
                row("PLA_ID") = CInt(dtsPlan.GetMaxValue("PLA_ID")) + 1
                row("DATUM") = dlgInsert.calDatum.Value
                row("PLA_WOCHENTAG") = dlgInsert.cboWochentag.Value
                row("PLA_BEGINN") = dlgInsert.calDatum.Value.Date.Add(New TimeSpan(dlgInsert.calBeginn.Value.Hour, dlgInsert.calBeginn.Value.Minute, 0))
                row("WOCHENTAG") = dlgInsert.cboWochentag.Text
                dtsPlan.Add(row)
                grdPlan.DataSource = dtsPlan.DataSet
                ' The new key is placed in SelectedIndex, which RemovePlan reads back as a PLA_ID.
                grdPlan.SelectedIndex = row("PLA_ID")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the delete command for the same user, login and filter scope that LoadDialog reads. It
    ''' returns True only when the command reports no errors.
    ''' </summary>
    Private Function ClearPlan() As Boolean
        dbcClearPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClearPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClearPlan.GetParameter("@mit_id").ValueObject = Mitarbeiter
        dbcClearPlan.GetParameter("@rau_id").ValueObject = Raum
        dbcClearPlan.GetParameter("@ger_id").ValueObject = Geraet

        dbcClearPlan.Execute()

        Return Not dbcClearPlan.HasErrors
    End Function

#End Region


#Region " Base Class Implementation "

    Public Overrides Sub LoadDialog()
        ' Clearing first stops a reload from appending duplicate rows.
        dtsPlan.Clear()
        dbcFillPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcFillPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcFillPlan.GetParameter("@mit_id").ValueObject = Mitarbeiter
        dbcFillPlan.GetParameter("@rau_id").ValueObject = Raum
        dbcFillPlan.GetParameter("@ger_id").ValueObject = Geraet
        dbcFillPlan.Fill(dtsPlan.DataSet)
        grdPlan.DataSource = dtsPlan.DataSet
    End Sub

    Protected Overrides Function LoadLayout() As String
        ' The grid layout is stored under the form's Name, so each dialog class keeps its own
        ' layout.
        Return Database.DbLayout.LoadLayout(Name)
    End Function

    Protected Overrides Sub SaveLayout(xml As String)
        Database.DbLayout.SaveLayout(Name, xml)
    End Sub

    ''' <summary>
    ''' Replaces the stored plan as a whole. If an insert fails, ClearPlan runs again so that a
    ''' partly written plan is removed, and False is returned.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim bRes As Boolean = ClearPlan()

        If bRes Then
            dbcInsertPlan.GetParameter("@ben_kurz").Value = DbConnection.UserName
            dbcInsertPlan.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            dbcInsertPlan.GetParameter("@mit_id").ValueObject = Mitarbeiter
            dbcInsertPlan.GetParameter("@rau_id").ValueObject = Raum
            dbcInsertPlan.GetParameter("@ger_id").ValueObject = Geraet

            Dim row As DataRow

            For Each row In dtsPlan.Rows
                dbcInsertPlan.GetParameter("@wochentag").ValueObject = row("PLA_WOCHENTAG")
                dbcInsertPlan.GetParameter("@beginn").ValueObject = row("PLA_BEGINN")
                dbcInsertPlan.GetParameter("@ende").ValueObject = row("PLA_BEGINN")
                dbcInsertPlan.Execute()
                If dbcInsertPlan.HasErrors Then
                    ClearPlan()
                    Return False
                End If
            Next

            Return True
        End If

        Return False
    End Function

    Private Sub RemovePlan()
        ' The check on RowCount keeps an empty grid from trying a removal.
        If grdPlan.RowCount > 0 Then
            Dim key As Object = grdPlan.SelectedIndex
            If key IsNot Nothing Then
                dtsPlan.RemoveValue("PLA_ID", key)
                grdPlan.DataSource = dtsPlan.DataSet
                grdPlan.SelectFirst()
            End If
        End If
    End Sub
#End Region


#Region " Event Handlers "

    ''' <summary>
    ''' The button and the menu entry share one handler, so both add rows in the same way.
    ''' </summary>
    Private Sub AddPlanHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click, menAdd.Click
        AddPlan()
    End Sub

    Private Sub RemovePlanHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click, menRemove.Click
        RemovePlan()
    End Sub

#End Region

End Class
