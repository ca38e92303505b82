' Lets the user pick a report day (today, tomorrow or a custom date) and a set of employees, then
' prints an appointment list for that day. The constructor restores both choices from stored
' settings, loads the employee rows for the current login, and ticks those whose ID is in a
' pipe-separated list. The change handlers keep the calendar and the employee data in step with
' the controls. The OK handler writes both settings back in the same formats and passes the
' employee ID list to Print.
Imports Priderex.Common
Imports Priderex.Control
Public Class TerminlisteDialog

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' Standard Datum initialisieren
        Dim dtaDatum As New DataTable("DATUM")
        dtaDatum.Columns.Add(New DataColumn("ID", GetType(Integer)))
        dtaDatum.Columns.Add(New DataColumn("NAME", GetType(String)))
        Dim drwDatum As DataRow

        drwDatum = dtaDatum.NewRow
        drwDatum("ID") = 1
        drwDatum("Name") = "Heute"
        dtaDatum.Rows.Add(drwDatum)

        drwDatum = dtaDatum.NewRow
        drwDatum("ID") = 2
        drwDatum("Name") = "Morgen"
        dtaDatum.Rows.Add(drwDatum)

        drwDatum = dtaDatum.NewRow
        drwDatum("ID") = 3
        drwDatum("Name") = "Eigenes Datum..."
        dtaDatum.Rows.Add(drwDatum)

        Dim dstDatum As New DataSet
        dstDatum.Tables.Add(dtaDatum)
        dtsDatum.DataSet = dstDatum

        cboDatum.DataSource = dtsDatum.DataSet

        ' Any stored value other than "Heute" or "Morgen", including an empty one, selects the
        ' custom-date entry, which matches the empty string the OK handler saves for that choice.
        Select Case setTerminlisteTag.GetString
            Case "Heute"
                cboDatum.Value = 1
            Case "Morgen"
                cboDatum.Value = 2
            Case Else
                cboDatum.Value = 3
        End Select

        dtsMitarbeiter.Clear()
        ' Suchparameter füllen
        dbcMitarbeiter.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcMitarbeiter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcMitarbeiter.Fill(dtsMitarbeiter.DataSet)
        If Not dbcMitarbeiter.HasErrors Then
            grdMitarbeiter.DataSource = dtsMitarbeiter.DataSet
            grdMitarbeiter.SelectFirst()
        End If

        ' Rows cannot be added, but editing stays on so the CheckMember checkboxes can be toggled.
        grdMitarbeiter.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
        grdMitarbeiter.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True

        ' If any piece of the stored list is not a number, CInt throws and the empty Catch skips
        ' the marking loop entirely.
        Try
            Dim strRessourcen As String = setTerminlisteRessourcen.GetString()
            If strRessourcen > "" Then
                ' For example, "3|7" gives 3 and 7, so only rows with MIT_ID 3 or 7 are ticked.
                Dim arrRessourcen As String() = strRessourcen.Split(New Char() {"|"c})
                Dim lstRessourcen As New ArrayList
                For Each strRessource As String In arrRessourcen
                    lstRessourcen.Add(CInt(strRessource))
                Next
                For Each drwMitarbeiter As DataRow In dtsMitarbeiter.Rows
                    drwMitarbeiter!CheckMember = lstRessourcen.Contains(DataConvert.ReadInteger(drwMitarbeiter!MIT_ID))
                Next
            Else
                For Each drwMitarbeiter As DataRow In dtsMitarbeiter.Rows
                    drwMitarbeiter!CheckMember = False
                Next
            End If
        Catch
        End Try

        Me.StartControl = cboDatum

    End Sub

#Region " Layout "

    Protected Overrides Function LoadLayout() As String

        Return Database.DbLayout.LoadLayout(Me.Name)

    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)

        Database.DbLayout.SaveLayout(Me.Name, xml)

    End Sub

#End Region

    Private Sub DatumChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboDatum.ValueChanged

        ' Required is reset first so only the custom choice leaves the calendar mandatory; choices
        ' 1 and 2 overwrite the date.
        calDatum.Required = False
        Select Case DataConvert.ReadInteger(cboDatum.Value)
            Case 1
                calDatum.Value = Today.Date
            Case 2
                calDatum.Value = Today.Date.AddDays(1)
            Case Else
                calDatum.Required = True
                ' A date already entered is kept when switching to the custom choice; today is
                ' used only when none is set.
                If calDatum.Value = Nothing Then
                    calDatum.Value = Today.Date
                End If
        End Select

        ' The calendar is editable only for the custom choice.
        calDatum.Enabled = calDatum.Required

    End Sub

    Private Sub MitarbeiterCellChangedHandler(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
        Handles grdMitarbeiter.CellValueChanged

        ' The grid's check value is copied into the matching dtsMitarbeiter row, found by MIT_ID,
        ' because the OK handler reads the ticks from those rows.
        If e.Column.Key = "CheckMember" Then
            Dim isCheck As Boolean = DataConvert.ReadBoolean(grdMitarbeiter.GetValue("CheckMember"))
            dtsMitarbeiter.IndexValue = grdMitarbeiter.GetValue("MIT_ID")
            dtsMitarbeiter.SetValue("CheckMember", isCheck)
        End If

    End Sub

    Private Sub OKButtonClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If Validate(True) Then

            ' Tag Ausdruck
            Dim TERMINLISTETAG As Integer
            TERMINLISTETAG = DataConvert.ReadInteger(cboDatum.Value)
            Select Case TERMINLISTETAG
                Case 1
                    setTerminlisteTag.SetValue("Heute")
                Case 2
                    setTerminlisteTag.SetValue("Morgen")
                Case Else
                    setTerminlisteTag.SetValue("")
            End Select

            ' Ressourcen Liste
            Dim Ressourcen As String = ""
            ' Each checked ID is prefixed with "|", for example "|3|7", and the leading pipe is
            ' then removed, giving "3|7", the format the constructor parses.
            For Each drwMitarbeiter As DataRow In dtsMitarbeiter.Rows
                If DataConvert.ReadBoolean(drwMitarbeiter!CheckMember) Then
                    Ressourcen = Ressourcen & "|" & DataConvert.ReadInteger(drwMitarbeiter!MIT_ID).ToString
                End If
            Next
            If Ressourcen > "" Then
                Ressourcen = Ressourcen.Substring(1)
            End If
            setTerminlisteRessourcen.SetValue(Ressourcen)

            ' The report opens before the dialog closes, and the settings are already saved at
            ' that point.
            Print(Ressourcen)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Public Sub Print(ByVal mitarbeiter As String)

        Dim strFilename As String = setTerminliste.GetString()

        Dim Ansicht As ReportViewer
        Ansicht = New ReportViewer()
        Ansicht.Text &= " - Termine"

        Ansicht.ReportName = strFilename

        ' The date format follows the server session language, so day 5 of month 3 becomes 03/05
        ' plus the year for English, and 05.03 plus the year otherwise.
        Dim Lang As String = DataConvert.ReadString(Priderex.Common.DbCommand.ExecuteScalar("SELECT @@LANGUAGE", False))
        Dim Format As String
        If Lang.ToLower.Contains("english") = True Then
            Format = "MM/dd/yyyy"
            ' Begin and end get the same date, so the report covers one day.
            Ansicht.Parameters.Add("@BEGINN", calDatum.Value.ToString(Format))
            Ansicht.Parameters.Add("@ENDE", calDatum.Value.ToString(Format))
        Else
            Format = "dd.MM.yyyy"
            Ansicht.Parameters.Add("@BEGINN", calDatum.Value.ToString(Format))
            Ansicht.Parameters.Add("@ENDE", calDatum.Value.ToString(Format))
        End If

        Ansicht.Parameters.Add("@STATUS", Database.TerminStatus.Verfügbar.ToString())
        Ansicht.Parameters.Add("@MITARBEITER", mitarbeiter)
        Ansicht.Parameters.Add("@BEN_KURZ", DbConnection.UserName)
        Ansicht.Parameters.Add("@ANM_ZEIT", DbConnection.LoginTime.ToString())
        Ansicht.ShowDialog()
        ' The viewer is disposed only after its modal window closes.
        Ansicht.Dispose()

    End Sub

End Class
