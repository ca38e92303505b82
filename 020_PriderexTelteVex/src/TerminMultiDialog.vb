' Moves a group of appointments that share a GUID with the selected appointment: each one is
' shifted by the same number of minutes, and resources are swapped where an appointment used the
' selected appointment's employee, room or device. ShowDialog moves a manually placed form
' off-screen, and Create calls LoadDialog. LoadDialog checks its inputs and calls FillOriginTable,
' which loads the group and passes it to CalculateNewAppointments. That method builds the shifted
' copy m_dtsZiel, binds it to grdZiel and runs CheckConstellationAvailability, which colours
' conflicts and sets m_HasConflict. With no conflict LoadDialog saves at once; otherwise the form
' is shown again, and Update writes every target row after the user confirms.
Imports Priderex.Common

Public Class TerminMultiDialog
    Inherits Control.DialogBase

    ''' <summary>
    ''' The group as loaded from the database, never shifted. CheckConstellationAvailability uses it
    ''' to tell bookings the group already held at a start time apart from outside ones.
    ''' </summary>
    Private m_dtsUrsprung As DataSet
    ''' <summary>
    ''' The shifted and reassigned copy shown in grdZiel. It holds ST_TERMIN plus the
    ''' ST_MITARBEITER, ST_RAUM and ST_GERAET lists, and Update writes its ST_TERMIN rows.
    ''' </summary>
    Private m_dtsZiel As DataSet
    ''' <summary>
    ''' Set by CheckConstellationAvailability. It decides whether LoadDialog saves without user
    ''' input and whether Update asks for confirmation first.
    ''' </summary>
    Private m_HasConflict As Boolean = False
    ''' <summary>
    ''' Location the caller set before ShowDialog moved the form off-screen. LoadDialog restores it
    ''' when conflicts need the user.
    ''' </summary>
    Private m_OriginalLocation As Point
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.grdZiel.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        ' Row focus with empty focus and selection colours, so the per-cell background colours set
        ' by CheckConstellationAvailability are not hidden by a selected or focused row.
        Me.grdZiel.FocusStyle = Janus.Windows.GridEX.FocusStyle.Row
        Me.grdZiel.FocusCellFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.grdZiel.FocusCellFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.grdZiel.SelectedFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.grdZiel.SelectedFormatStyle.ForeColor = System.Drawing.Color.Empty

        Me.grdUrsprung.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdUrsprung.FocusStyle = Janus.Windows.GridEX.FocusStyle.Row
        Me.grdUrsprung.FocusCellFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.grdUrsprung.FocusCellFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.grdUrsprung.SelectedFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.grdUrsprung.SelectedFormatStyle.ForeColor = System.Drawing.Color.Empty
    End Sub

#End Region

#Region " Private Properties "
    ''' <summary>
    ''' Backing fields for the requested changes. An id of 0 means that resource is not changed,
    ''' because LoadDialog and CalculateNewAppointments only act on values above 0.
    ''' </summary>
    Private m_Mitarbeiter As Integer
    Private m_Raum As Integer
    Private m_Geraet As Integer
    ''' <summary>
    ''' DateTime.MinValue means no new start time, so the time shift stays 0.
    ''' </summary>
    Private m_Zeit As DateTime
#End Region

#Region " Public Properties "
    Public Property NeuerMitarbeiter() As Integer
        Get
            Return m_Mitarbeiter
        End Get
        Set(ByVal value As Integer)
            m_Mitarbeiter = value
        End Set
    End Property
    Public Property NeuerRaum() As Integer
        Get
            Return m_Raum
        End Get
        Set(ByVal value As Integer)
            m_Raum = value
        End Set
    End Property
    Public Property NeuesGeraet() As Integer
        Get
            Return m_Geraet
        End Get
        Set(ByVal value As Integer)
            m_Geraet = value
        End Set
    End Property
    Public Property NeueZeit() As Date
        Get
            Return m_Zeit
        End Get
        Set(ByVal value As Date)
            m_Zeit = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Expects ds.Tables(0) to be named ST_TERMIN, because the copy is later looked up by that
    ''' name. The copy leaves the origin data in grdUrsprung and m_dtsUrsprung unchanged.
    ''' </summary>
    Private Sub CalculateNewAppointments(ByVal ds As DataSet)
        Dim OriginalBegin As DateTime

        grdZiel.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Dim dtsZiel As DataSet = New DataSet
        dtsZiel.Tables.Add(ds.Tables(0).Copy)

        Dim MitarbeiterId, RaumId, GeraetId As Integer
        MitarbeiterId = 0 : RaumId = 0 : GeraetId = 0
        Dim Row As DataRow
        ' Finds the selected appointment (IdValue) in the group and takes its start and resources
        ' as the reference. If it is missing, OriginalBegin stays DateTime.MinValue and no shift
        ' is applied.
        For Each Row In ds.Tables(0).Rows
            If DataConvert.ReadInteger(Row("TER_ID")) = DataConvert.ReadInteger(Me.IdValue) Then
                OriginalBegin = DataConvert.ReadDateTime(Row("TER_BEGINN"))
                MitarbeiterId = DataConvert.ReadInteger(Row("TER_MIT_ID"))
                RaumId = DataConvert.ReadInteger(Row("TER_RAU_ID"))
                GeraetId = DataConvert.ReadInteger(Row("TER_GER_ID"))
                Exit For
            End If
        Next
        ' -1 can never equal the positive id of a row, so a resource the reference appointment
        ' lacks is never reassigned in any row.
        If MitarbeiterId = 0 Then MitarbeiterId = -1
        If RaumId = 0 Then RaumId = -1
        If GeraetId = 0 Then GeraetId = -1

        Dim Vector As Double = 0
        ' Example: reference start 09:00 and NeueZeit 10:30 give a vector of +90. Every row's
        ' begin and end move by 90 minutes, so each duration is kept.
        If OriginalBegin > DateTime.MinValue AndAlso Me.NeueZeit > DateTime.MinValue Then Vector = CalculateTimeVector(OriginalBegin, Me.NeueZeit)
        ' Alle neuen Termine in MultiDialog berechnen
        For Each Row In dtsZiel.Tables(0).Rows
            Row("TER_BEGINN") = CDate(Row("TER_BEGINN")).AddMinutes(Vector)
            Row("TER_ENDE") = CDate(Row("TER_ENDE")).AddMinutes(Vector)
        Next

        ' Ressourcen-Tabellen laden
        Dim dtsMitarbeiter As DataSet = New DataSet
        Dim dtsRaeume As DataSet = New DataSet
        Dim dtsGeraete As DataSet = New DataSet
        ' The resource lists are renamed so the code below can find them by name and bind the grid
        ' drop-downs to them.
        dbcGetMitarbeiter.Fill(dtsMitarbeiter)
        dbcGetRaum.Fill(dtsRaeume)
        dbcGetGeraet.Fill(dtsGeraete)
        dtsMitarbeiter.Tables(0).TableName = "ST_MITARBEITER"
        dtsRaeume.Tables(0).TableName = "ST_RAUM"
        dtsGeraete.Tables(0).TableName = "ST_GERAET"

        dtsZiel.Tables.Add(dtsMitarbeiter.Tables(0).Copy)
        dtsZiel.Tables.Add(dtsRaeume.Tables(0).Copy)
        dtsZiel.Tables.Add(dtsGeraete.Tables(0).Copy)

        ' Both start as no flags. RessourcenMulti holds the requested changes; RessourcenOriginal
        ' collects every resource type that at least one group row uses.
        Dim RessourcenMulti As Ressourcentyp = CType(0, Ressourcentyp)
        Dim RessourcenOriginal As Ressourcentyp = CType(0, Ressourcentyp)
        ' Bestimmen, ob die Ressourcen im Dialoge bearbeitet werden sollen
        If Me.NeuerMitarbeiter > 0 Then RessourcenMulti = RessourcenMulti Or Ressourcentyp.Mitarbeiter
        If Me.NeuerRaum > 0 Then RessourcenMulti = RessourcenMulti Or Ressourcentyp.Raum
        If Me.NeuesGeraet > 0 Then RessourcenMulti = RessourcenMulti Or Ressourcentyp.Geraet

        ' Each row is reassigned only if a change is requested for that resource, the row uses the
        ' same id as the reference appointment, and that id differs from the new one. Example:
        ' reference employee 5, NeuerMitarbeiter 8: rows with 5 become 8, rows with 7 stay.
        For Each Row In dtsZiel.Tables("ST_TERMIN").Rows
            ' Bestimmen, ob Ressourcen in den Originaldaten bearbeitet werden sollen
            If DataConvert.ReadInteger(Row("TER_MIT_ID")) > 0 Then RessourcenOriginal = RessourcenOriginal Or Ressourcentyp.Mitarbeiter
            If DataConvert.ReadInteger(Row("TER_RAU_ID")) > 0 Then RessourcenOriginal = RessourcenOriginal Or Ressourcentyp.Raum
            If DataConvert.ReadInteger(Row("TER_GER_ID")) > 0 Then RessourcenOriginal = RessourcenOriginal Or Ressourcentyp.Geraet
            ' Mitarbeiterdaten kopieren
            If RessourcenMulti.ToString.IndexOf(Ressourcentyp.Mitarbeiter.ToString) > -1 AndAlso _
                DataConvert.ReadInteger(Row("TER_MIT_ID")) > 0 AndAlso _
                DataConvert.ReadInteger(Row("TER_MIT_ID")) = MitarbeiterId AndAlso _
                DataConvert.ReadInteger(Row("TER_MIT_ID")) <> Me.NeuerMitarbeiter Then
                ' Searches the shifted group itself for another row at the same start that already
                ' has the new employee. If one exists, this row keeps its employee, so the group
                ' does not book the new employee twice at one time.
                Dim Filter As String = "TER_BEGINN = '" & DataConvert.ReadDateTime(Row("TER_BEGINN"))
                Filter &= "' and TER_MIT_ID = " & Me.NeuerMitarbeiter
                If Row.Table.Select(Filter).Length = 0 Then
                    Row("TER_MIT_ID") = Me.NeuerMitarbeiter
                    ' Copies the short code from the resource list so the grid shows the new
                    ' employee in the display column.
                    Row("TER_MIT_KURZ") = dtsZiel.Tables("ST_MITARBEITER").Select("MIT_ID = " & Me.NeuerMitarbeiter)(0)("MIT_KURZ")
                End If
            End If
            ' Raumdaten kopieren
            If RessourcenMulti.ToString.IndexOf(Ressourcentyp.Raum.ToString) > -1 AndAlso _
                DataConvert.ReadInteger(Row("TER_RAU_ID")) > 0 AndAlso _
                DataConvert.ReadInteger(Row("TER_RAU_ID")) = RaumId AndAlso _
                DataConvert.ReadInteger(Row("TER_RAU_ID")) <> Me.NeuerRaum Then
                ' Same duplicate check as for employees, applied to the new room.
                Dim Filter As String = "TER_BEGINN = '" & DataConvert.ReadDateTime(Row("TER_BEGINN"))
                Filter &= "' and TER_RAU_ID = " & Me.NeuerRaum
                If Row.Table.Select(Filter).Length = 0 Then
                    Row("TER_RAU_ID") = Me.NeuerRaum
                    Row("TER_RAU_KURZ") = dtsZiel.Tables("ST_RAUM").Select("RAU_ID = " & Me.NeuerRaum)(0)("RAU_KURZ")
                End If
            End If
            ' Geraetedaten kopieren
            If RessourcenMulti.ToString.IndexOf(Ressourcentyp.Geraet.ToString) > -1 AndAlso _
                DataConvert.ReadInteger(Row("TER_GER_ID")) > 0 AndAlso _
                DataConvert.ReadInteger(Row("TER_GER_ID")) = GeraetId AndAlso _
                DataConvert.ReadInteger(Row("TER_GER_ID")) <> Me.NeuesGeraet Then
                ' Same duplicate check as for employees, applied to the new device.
                Dim Filter As String = "TER_BEGINN = '" & DataConvert.ReadDateTime(Row("TER_BEGINN"))
                Filter &= "' and TER_GER_ID = " & Me.NeuesGeraet
                If Row.Table.Select(Filter).Length = 0 Then
                    Row("TER_GER_ID") = Me.NeuesGeraet
                    Row("TER_GER_KURZ") = dtsZiel.Tables("ST_GERAET").Select("GER_ID = " & Me.NeuesGeraet)(0)("GER_KURZ")
                End If
            End If
        Next

        ' Bound before the drop-downs are set up and before the conflict check, because
        ' CheckConstellationAvailability reads the grid rows rather than the DataSet.
        grdZiel.DataSource = dtsZiel

        ' Mitarbeiter-Daten nachladen
        If RessourcenOriginal.ToString.IndexOf(Ressourcentyp.Mitarbeiter.ToString) > -1 Then
            grdZiel.DropDowns("ddMitarbeiter").SetDataBinding(dtsZiel, "ST_MITARBEITER")
        Else ' Mitarbeiter-Spalte ausschalten
            grdZiel.RootTable.Columns("TER_MIT_KURZ").DropDown = Nothing
            grdZiel.RootTable.Columns("TER_MIT_KURZ").EditType = Janus.Windows.GridEX.EditType.NoEdit
        End If
        ' Raum-Daten nachladen
        If RessourcenOriginal.ToString.IndexOf(Ressourcentyp.Raum.ToString) > -1 Then
            grdZiel.DropDowns("ddRaum").SetDataBinding(dtsZiel, "ST_RAUM")
        Else ' Raum-Spalte ausschalten
            grdZiel.RootTable.Columns("TER_RAU_KURZ").DropDown = Nothing
            grdZiel.RootTable.Columns("TER_RAU_KURZ").EditType = Janus.Windows.GridEX.EditType.NoEdit
        End If
        ' Geraet-Daten nachladen
        If RessourcenOriginal.ToString.IndexOf(Ressourcentyp.Geraet.ToString) > -1 Then
            grdZiel.DropDowns("ddGeraet").SetDataBinding(dtsZiel, "ST_GERAET")
        Else ' Geraet-Spalte ausschalten
            grdZiel.RootTable.Columns("TER_GER_KURZ").DropDown = Nothing
            grdZiel.RootTable.Columns("TER_GER_KURZ").EditType = Janus.Windows.GridEX.EditType.NoEdit
        End If
        ' Must be stored before CheckConstellationAvailability, which reads m_dtsZiel.
        m_dtsZiel = dtsZiel
        CheckConstellationAvailability()
    End Sub

    ''' <summary>
    ''' Returns target minus base in minutes. Example: base 10:00 and target 08:30 give -90, a shift
    ''' backwards.
    ''' </summary>
    Private Function CalculateTimeVector(ByVal base As DateTime, ByVal target As DateTime) As Double
        Return base.Subtract(target).TotalMinutes * -1
    End Function

    ''' <summary>
    ''' Checks every record row of grdZiel with at least one resource. A clash with another row of
    ''' the group at the same start gives a Goldenrod row. Otherwise the database is asked
    ''' separately for each resource: a hit gives a PeachPuff row with the affected resource cell in
    ''' LightCoral, and no hit gives a white row. Rows with all three ids at 0 are skipped and keep
    ''' their earlier colours.
    ''' </summary>
    Private Sub CheckConstellationAvailability()   ' Konflikt-Check für Ressourcen durchführen
        m_HasConflict = False
        Dim dtsZiel As DataSet = m_dtsZiel
        Dim c As Drawing.Color = Nothing
        c = Drawing.Color.White
        Dim IsMitarbeiter, IsRaum, IsGeraet As Boolean
        For Each Row As Janus.Windows.GridEX.GridEXRow In Me.grdZiel.GetRows
            If Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim TerminId As Integer = DataConvert.ReadInteger(Row.Cells("TER_ID").Value)
                Dim Beginn As DateTime = DataConvert.ReadDateTime(Row.Cells("TER_BEGINN").Value)
                Dim MitarbeiterId As Integer = DataConvert.ReadInteger(Row.Cells("TER_MIT_ID").Value)
                Dim RaumId As Integer = DataConvert.ReadInteger(Row.Cells("TER_RAU_ID").Value)
                Dim GeraetId As Integer = DataConvert.ReadInteger(Row.Cells("TER_GER_ID").Value)
                If MitarbeiterId <> 0 OrElse _
                    RaumId <> 0 OrElse _
                    GeraetId <> 0 Then
                    ' Another target row with the same start whose employee, room or device id
                    ' equals any of this row's ids counts as a conflict inside the group.
                    Dim Filter As String = "TER_ID <> " & TerminId
                    Filter &= " and TER_BEGINN = '" & Beginn
                    Filter &= "' and (TER_MIT_ID = " & MitarbeiterId
                    Filter &= " or TER_RAU_ID = " & RaumId
                    Filter &= " or TER_GER_ID = " & GeraetId
                    Filter &= " )"
                    If dtsZiel.Tables("ST_TERMIN").Select(Filter).Length > 0 Then
                        ' Clearing the flags keeps LightCoral off this row, so the whole row shows
                        ' Goldenrod.
                        IsMitarbeiter = False : IsRaum = False : IsGeraet = False
                        c = Drawing.Color.Goldenrod
                        m_HasConflict = True
                    Else
                        ' Urspungstermin ist Konflikt
                        If m_dtsUrsprung.Tables("ST_TERMIN").Select("TER_BEGINN = '" & Beginn & "' and TER_MIT_ID = " & MitarbeiterId).Length > 0 Then MitarbeiterId = 0
                        If m_dtsUrsprung.Tables("ST_TERMIN").Select("TER_BEGINN = '" & Beginn & "' and TER_RAU_ID = " & RaumId).Length > 0 Then RaumId = 0
                        If m_dtsUrsprung.Tables("ST_TERMIN").Select("TER_BEGINN = '" & Beginn & "' and TER_GER_ID = " & GeraetId).Length > 0 Then GeraetId = 0
                        ' neue Konfliktprüfung in der Datenbank
                        dbcCheckKonflikt.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                        dbcCheckKonflikt.GetParameter("@id").ValueObject = Row.Cells("TER_ID").Value
                        dbcCheckKonflikt.GetParameter("@beginn").ValueObject = DataConvert.ReadDateTime(Row.Cells("TER_BEGINN").Value)
                        dbcCheckKonflikt.GetParameter("@ende").ValueObject = DataConvert.ReadDateTime(Row.Cells("TER_ENDE").Value)
                        dbcCheckKonflikt.GetParameter("@mit_id").ValueObject = MitarbeiterId
                        dbcCheckKonflikt.GetParameter("@rau_id").Value = ""
                        dbcCheckKonflikt.GetParameter("@ger_id").Value = ""
                        dbcCheckKonflikt.Execute()

                        IsMitarbeiter = dbcCheckKonflikt.HasErrors
                        dbcCheckKonflikt.GetParameter("@mit_id").Value = ""
                        dbcCheckKonflikt.GetParameter("@rau_id").ValueObject = RaumId
                        dbcCheckKonflikt.GetParameter("@ger_id").Value = ""
                        dbcCheckKonflikt.Execute()
                        IsRaum = dbcCheckKonflikt.HasErrors
                        dbcCheckKonflikt.GetParameter("@mit_id").Value = ""
                        dbcCheckKonflikt.GetParameter("@rau_id").Value = ""
                        dbcCheckKonflikt.GetParameter("@ger_id").ValueObject = GeraetId
                        dbcCheckKonflikt.Execute()
                        IsGeraet = dbcCheckKonflikt.HasErrors

                        If Not (IsMitarbeiter Or IsRaum Or IsGeraet) Then
                            c = Drawing.Color.White
                        Else
                            c = Drawing.Color.PeachPuff
                            m_HasConflict = True
                        End If
                    End If

                    ' A new FormatStyle for each cell, so no style instance is shared and the
                    ' colours from an earlier run are replaced.
                    For Each Cell As Janus.Windows.GridEX.GridEXCell In Row.Cells
                        Cell.FormatStyle = New Janus.Windows.GridEX.GridEXFormatStyle()
                        Cell.FormatStyle.BackColor = c
                    Next

                    ' Applied after the row colour so the conflicting resource cell stands out
                    ' within the PeachPuff row.
                    If IsMitarbeiter Then Row.Cells("TER_MIT_KURZ").FormatStyle.BackColor = Drawing.Color.LightCoral
                    If IsRaum Then Row.Cells("TER_RAU_KURZ").FormatStyle.BackColor = Drawing.Color.LightCoral
                    If IsGeraet Then Row.Cells("TER_GER_KURZ").FormatStyle.BackColor = Drawing.Color.LightCoral
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The dialog only edits existing appointments, so insert mode is turned off before loading.
    ''' </summary>
    Public Overrides Sub Create()
        Me.InsertMode = False
        LoadDialog()
    End Sub
    ''' <summary>
    ''' Runs the same command twice: first by appointment id to read the group GUID, then, after
    ''' ClearParameters, by that GUID to load the whole group into the same DataSet. m_dtsUrsprung
    ''' is set before CalculateNewAppointments, whose conflict check reads it.
    ''' </summary>
    Private Sub FillOriginTable()
        Dim dbsOrigin As Common.DbDataSet = New Common.DbDataSet

        ' Termin-ID ermitteln und ausgewählten Termin laden
        Me.dbcFillTermin.GetParameter("@ter_id").ValueObject = DataConvert.ReadInteger(Me.IdValue)
        Me.dbcFillTermin.Fill(dbsOrigin.DataSet)
        If Not dbcFillTermin.HasErrors Then
            dbcFillTermin.ClearParameters()
            ' Guid ermitteln und Termine der Gruppe laden
            Dim g As Guid = New Guid
            g = dbsOrigin.GetGuid("TER_GUID")
            dbcFillTermin.GetParameter("@ter_guid").ValueObject = g
            dbsOrigin.Clear()
            dbcFillTermin.Fill(dbsOrigin.DataSet)
            m_dtsUrsprung = dbsOrigin.DataSet
            If Not dbcFillTermin.HasErrors Then
                grdUrsprung.DataSource = dbsOrigin.DataSet

                ' neue Anfangszeiten berechnen
                CalculateNewAppointments(dbsOrigin.DataSet)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing is inserted by this dialog; it only moves existing appointments.
    ''' </summary>
    Public Overrides Function Insert() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Aborts and closes when there is no appointment id or when no new time and no new resource
    ''' was requested. Otherwise it computes the move and saves with OK at once if there is no
    ''' conflict. With conflicts the form returns to its original location so the user can change
    ''' resources in grdZiel.
    ''' </summary>
    Public Overrides Sub LoadDialog()
        If Me.IdValue Is Nothing OrElse _
            CInt(Me.IdValue) = 0 OrElse _
            (Me.NeueZeit = DateTime.MinValue AndAlso _
             Me.NeuerMitarbeiter = 0 AndAlso _
             Me.NeuerRaum = 0 AndAlso _
             Me.NeuesGeraet = 0) Then
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
            Exit Sub
        End If

        ' Terminsbuchungen auf der Grundlage der Ziel-Ressource berechnen
        FillOriginTable()

        ' Daten speichern, wenn kein Problem aufgetreten ist
        If Not m_HasConflict Then
            ' Daten speichern
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Save()
        Else
            Me.Location = m_OriginalLocation
        End If
    End Sub

    ''' <summary>
    ''' The grid layout is stored and loaded under the form's Name.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(MyBase.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(MyBase.Name, xml)
    End Sub

    ''' <summary>
    ''' With a manual start position the form is first placed at -10000,-10000, so it stays out of
    ''' sight unless LoadDialog finds conflicts and restores the location.
    ''' </summary>
    Public Overrides Function ShowDialog() As System.Windows.Forms.DialogResult
        Customize()

        If Me.StartPosition = Windows.Forms.FormStartPosition.Manual Then
            m_OriginalLocation = Me.Location
            Me.Location = New Point(-10000, -10000)
        End If

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' With conflicts the user must answer Yes (No is the default). Any other answer closes the
    ''' dialog and returns True without writing. Each ST_TERMIN row of m_dtsZiel is written with all
    ''' its fields. The loop stops with False at the first failing row, and rows before it have
    ''' already been executed.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        If m_HasConflict Then
            Dim result As DialogResult = MessageBox.Show("Die ausgewählten Ressourcen stehen nicht alle zur Verfügung. Wollen Sie die Termine dennoch verschieben?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If result <> Windows.Forms.DialogResult.Yes Then Me.Close() : Return True
        End If

        ' Termine in der Datenbank updaten
        For Each dtRow As DataRow In m_dtsZiel.Tables("ST_TERMIN").Rows
            Me.dbcUpdateTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
            Me.dbcUpdateTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            Me.dbcUpdateTermin.GetParameter("@id").ValueObject = dtRow("TER_ID")
            Me.dbcUpdateTermin.GetParameter("@auf_id").ValueObject = dtRow("TER_AUF_ID")
            Me.dbcUpdateTermin.GetParameter("@gru_minimum").ValueObject = dtRow("TER_GRU_MINIMUM")
            Me.dbcUpdateTermin.GetParameter("@gru_maximum").ValueObject = dtRow("TER_GRU_MAXIMUM")
            Me.dbcUpdateTermin.GetParameter("@kat_id").ValueObject = dtRow("TER_KAT_ID")
            Me.dbcUpdateTermin.GetParameter("@beginn").ValueObject = dtRow("TER_BEGINN")
            Me.dbcUpdateTermin.GetParameter("@ende").ValueObject = dtRow("TER_ENDE")
            Me.dbcUpdateTermin.GetParameter("@dauer").ValueObject = dtRow("TER_DAUER")
            Me.dbcUpdateTermin.GetParameter("@mit_id").ValueObject = dtRow("TER_MIT_ID")
            Me.dbcUpdateTermin.GetParameter("@rau_id").ValueObject = dtRow("TER_RAU_ID")
            Me.dbcUpdateTermin.GetParameter("@ger_id").ValueObject = dtRow("TER_GER_ID")
            Me.dbcUpdateTermin.GetParameter("@ser_id").ValueObject = dtRow("TER_SER_ID")
            Me.dbcUpdateTermin.GetParameter("@hausbesuch").ValueObject = dtRow("TER_HAUSBESUCH")
            Me.dbcUpdateTermin.GetParameter("@wegegeld").ValueObject = dtRow("TER_WEGEGELD")
            Me.dbcUpdateTermin.GetParameter("@videobehandlung").ValueObject = dtRow("TER_VIDEOBEHANDLUNG")
            Me.dbcUpdateTermin.GetParameter("@text").ValueObject = dtRow("TER_TEXT")
            Me.dbcUpdateTermin.GetParameter("@status").ValueObject = dtRow("TER_STATUS")

            ' These three flags are the same for every row written.
            Me.dbcUpdateTermin.GetParameter("@init").ValueObject = True
            Me.dbcUpdateTermin.GetParameter("@full").ValueObject = True
            Me.dbcUpdateTermin.GetParameter("@multi").ValueObject = False

            Me.dbcUpdateTermin.Execute()
            If Me.dbcUpdateTermin.HasErrors Then Return False
        Next

        Return True
    End Function

#Region " Drop-Down-Spalten sperren, falls kein Wert gesetzt "
    ''' <summary>
    ''' Editing is refused while the cell is empty, which keeps empty resource columns from being
    ''' filled in through the drop-down.
    ''' </summary>
    Sub DropDownCanceler(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles grdZiel.EditingCell
        If e.Value.ToString = "" Then e.Cancel = True
    End Sub
#End Region

#Region " Wert prüfen "
    ''' <summary>
    ''' OldDisplay is read before UpdateData commits the edit, so an edit that leaves the cell empty
    ''' can be undone. For a resource column, the id is looked up by the chosen short code (the
    ''' first match if codes repeat) and written into the id cell. The id is committed before the
    ''' conflict check runs again on the new values.
    ''' </summary>
    Sub TargetAppointmentEndEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdZiel.CellValueChanged
        Dim OldDisplay As String = CType(sender, Priderex.Control.GridExBase).GetRow.Cells(e.Column.DataMember).Value.ToString
        Me.grdZiel.UpdateData()
        Select Case CType(sender, Priderex.Control.GridExBase).GetRow.Cells(e.Column.DataMember).Value.ToString
            Case ""
                CType(sender, Priderex.Control.GridExBase).GetRow.Cells(e.Column.DataMember).Value = OldDisplay
            Case Else
                Select Case e.Column.DataMember
                    Case "TER_MIT_KURZ"
                        Dim MitarbeiterKurz As String = CType(sender, Priderex.Control.GridExBase).GetRow.Cells("TER_MIT_KURZ").Text
                        Dim MitarbeiterId As Integer = DataConvert.ReadInteger(m_dtsZiel.Tables("ST_MITARBEITER").Select("MIT_KURZ = '" & MitarbeiterKurz & "'")(0)("MIT_ID"))
                        CType(sender, Priderex.Control.GridExBase).GetRow.Cells("TER_MIT_ID").Value = MitarbeiterId
                        Me.grdZiel.UpdateData()
                        CheckConstellationAvailability()
                    Case "TER_RAU_KURZ"
                        Dim RaumKurz As String = CType(sender, Priderex.Control.GridExBase).GetRow.Cells("TER_RAU_KURZ").Text
                        Dim RaumId As Integer = DataConvert.ReadInteger(m_dtsZiel.Tables("ST_RAUM").Select("RAU_KURZ = '" & RaumKurz & "'")(0)("RAU_ID"))
                        CType(sender, Priderex.Control.GridExBase).GetRow.Cells("TER_RAU_ID").Value = RaumId
                        Me.grdZiel.UpdateData()
                        CheckConstellationAvailability()
                    Case "TER_GER_KURZ"
                        Dim GeraetKurz As String = CType(sender, Priderex.Control.GridExBase).GetRow.Cells("TER_GER_KURZ").Text
                        Dim GeraetId As Integer = DataConvert.ReadInteger(m_dtsZiel.Tables("ST_GERAET").Select("GER_KURZ = '" & GeraetKurz & "'")(0)("GER_ID"))
                        CType(sender, Priderex.Control.GridExBase).GetRow.Cells("TER_GER_ID").Value = GeraetId
                        Me.grdZiel.UpdateData()
                        CheckConstellationAvailability()
                End Select
        End Select
    End Sub

#End Region


#Region " Enum for Ressources "
    ''' <summary>
    ''' Powers of two, so types combine with Or and ToString lists the set names, which
    ''' CalculateNewAppointments searches for.
    ''' </summary>
    <Flags()> Enum Ressourcentyp
        Mitarbeiter = 1
        Raum = 2
        Geraet = 4
    End Enum
#End Region

End Class
