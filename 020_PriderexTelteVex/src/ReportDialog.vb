' Loads one report template record by IdValue into the dialog and writes back its area and
' description. The stored area string is shown as two checkboxes. An unrecognised area marks the
' template as belonging to another application: the checkboxes are locked and the stored value is
' kept on save. Update validates and then runs the update command. Both the OK button and the
' designer button go ahead only if Update succeeds.
Imports Priderex.Control

Public Class ReportDialog

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' Clears earlier rows, because the designer button calls OnLoad again to reload the record
        ' after editing.
        dtsReport.Clear()
        dbcLoad.GetParameter("@id").ValueObject = IdValue
        dbcLoad.Fill(dtsReport.DataSet)

        txtBeschreibung.Text = dtsReport.GetString("REP_KOMMENTAR")
        txtDatei.Text = dtsReport.GetString("REP_NAME")

        ' Update reverses this mapping, so any new area value must be added in both places.
        Select Case dtsReport.GetString("REP_BEREICH")
            Case ""
                ' alles deaktiviert
            Case "Termine"
                chkTerminliste.Checked = True
            Case "Terminzettel"
                chkKalender.Checked = True
            Case "Termine/Terminzettel"
                chkKalender.Checked = True
                chkTerminliste.Checked = True
            Case Else
                ' Vorlage gehört zu einer anderen Anwendung
                chkSystem.Visible = True
                chkSystem.Checked = True
                chkKalender.Enabled = False
                chkTerminliste.Enabled = False
        End Select

        Select Case dtsReport.GetString("REP_STATUS")
            Case "A"
                txtStatus.Text = "Aktiv"
            Case "I"
                txtStatus.Text = "Inaktiv"
            Case "D"
                txtStatus.Text = "Gelöscht"
            Case Else
                txtStatus.Text = ""
        End Select

        txtStand.Text = dtsReport.GetDateTime("REP_DATUM").ToShortDateString
        txtVersion.Text = dtsReport.GetInteger("REP_VERSION").ToString
        ' A set REP_KUNDE flag adds a marker, so version 3 shows as "3 (geändert)".
        If dtsReport.GetBoolean("REP_KUNDE") Then txtVersion.Text &= " (geändert)"

    End Sub

    ''' <summary>
    ''' The layout XML is stored per form, keyed by the form's Name.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Name, xml)
    End Sub

    ''' <summary>
    ''' Returns True only when validation passes and the update command reports no errors; nothing
    ''' is written if validation fails.
    ''' </summary>
    Public Function Update() As Boolean

        If Validate(True) Then
            ' Starting from the stored value keeps a foreign area unchanged while chkSystem is
            ' checked. Otherwise, Kalender alone gives "Terminzettel".
            Dim bereich As String = dtsReport.GetString("REP_BEREICH")
            If Not chkSystem.Checked Then
                If chkKalender.Checked Then
                    If chkTerminliste.Checked Then
                        bereich = "Termine/Terminzettel"
                    Else
                        bereich = "Terminzettel"
                    End If
                Else
                    If chkTerminliste.Checked Then
                        bereich = "Termine"
                    Else
                        bereich = ""
                    End If
                End If
            End If
            Me.dbcUpdate.GetParameter("@bereich").Value = bereich
            Me.dbcUpdate.GetParameter("@kommentar").Value = txtBeschreibung.Text
            dbcUpdate.GetParameter("@id").ValueObject = IdValue
            Me.dbcUpdate.ExecuteNonQuery()
            Return Not (dbcUpdate.HasErrors)
        Else
            Return False
        End If

    End Function

    Private Sub btnDesigner_Click(sender As Object, e As EventArgs) Handles btnDesigner.Click
        ' Saves first so the designer works on the current record.
        If Update() Then
            Dim designer As ReportDesigner = New ReportDesigner()
            designer.ReportId = IdValue
            If designer.ShowDialog() = Windows.Forms.DialogResult.OK Then
                OnLoad(e)
            End If
        End If
    End Sub

    Private Sub OKButtonClickHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Update() Then
            ' When Update fails, the dialog stays open.
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub


End Class
