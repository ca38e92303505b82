' Dialog for editing the counts of three resources (Mitarbeiter, Raum, Geraet), a manual flag for
' each, and a Parallel value. The caller sets the properties before showing the dialog. OnLoad
' copies them into the controls. CheckManuell reruns on every spinner change so that a manual
' checkbox is usable only while its count is 1. On OK the entries are checked for consistent
' counts and written back to the properties, and the dialog closes with DialogResult.OK.
Imports Priderex.Common
Public Class LeistungErweitertDialog

    Public Property Geraet As Integer
    Public Property GeraetManuell As Boolean
    Public Property Mitarbeiter As Integer
    Public Property MitarbeiterManuell As Boolean
    Public Property Parallel As Integer
    Public Property Raum As Integer
    Public Property RaumManuell As Boolean

    ''' <summary>
    ''' A manual checkbox may stay checked only while its count is exactly 1. Any other count clears
    ''' and disables it.
    ''' </summary>
    Private Sub CheckManuell()
        If numMitarbeiter.Value <> 1 Then
            chkMitarbeiterManuell.Checked = False
            chkMitarbeiterManuell.Enabled = False
        End If
        chkMitarbeiterManuell.Enabled = (numMitarbeiter.Value = 1)

        If numRaum.Value <> 1 Then
            chkRaumManuell.Checked = False
        End If
        chkRaumManuell.Enabled = (numRaum.Value = 1)

        If numGeraet.Value <> 1 Then
            chkGeraetManuell.Checked = False
        End If
        chkGeraetManuell.Enabled = (numGeraet.Value = 1)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' A count of 0 or less marks the resource as unused: the spinner is disabled and blanked
        ' and its checkbox hidden. btnOK_Click then skips it because it tests Enabled.
        If Mitarbeiter > 0 Then
            numMitarbeiter.Value = Mitarbeiter
        Else
            numMitarbeiter.Enabled = False
            numMitarbeiter.Text = ""
            chkMitarbeiterManuell.Visible = False
        End If
        If Raum > 0 Then
            numRaum.Value = Raum
        Else
            numRaum.Enabled = False
            numRaum.Text = ""
            chkRaumManuell.Visible = False
        End If
        If Geraet > 0 Then
            numGeraet.Value = Geraet
        Else
            numGeraet.Enabled = False
            numGeraet.Text = ""
            chkGeraetManuell.Visible = False
        End If
        ' The flags are applied after the counts, so the CheckManuell call below clears any flag
        ' whose count is not 1. For example, Raum=3 with RaumManuell=True loads unchecked.
        chkMitarbeiterManuell.Checked = MitarbeiterManuell
        chkRaumManuell.Checked = RaumManuell
        chkGeraetManuell.Checked = GeraetManuell
        ' A Parallel value of 0 is shown and returned as 1.
        If Parallel = 0 Then
            Parallel = 1
        End If
        numParallel.Value = Parallel

        Call CheckManuell()
    End Sub

    ''' <summary>
    ''' The layout is stored and loaded under the form's Name.
    ''' </summary>
    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Name)
    End Function

    Protected Overrides Sub SaveLayout(xml As String)
        Database.DbLayout.SaveLayout(Name, xml)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' n holds the shared count of the enabled resources above 1: 0 means none yet, -1 means a
        ' mismatch. With Mitarbeiter 2, Raum 2 and Geraet 3, n becomes 2, then -1. Counts of 1
        ' never affect n.
        Dim n As Integer = 0

        If numMitarbeiter.Enabled = True Then
            Mitarbeiter = numMitarbeiter.Value
            If Mitarbeiter > 1 Then n = Mitarbeiter
            MitarbeiterManuell = chkMitarbeiterManuell.Checked
        End If
        If numRaum.Enabled = True Then
            Raum = numRaum.Value
            If Raum > 1 Then
                If n = 0 Then n = Raum
                If Raum <> n Then n = -1
            End If
            RaumManuell = chkRaumManuell.Checked
        End If
        If numGeraet.Enabled = True Then
            Geraet = numGeraet.Value
            If Geraet > 1 Then
                If n = 0 Then n = Geraet
                If Geraet <> n Then n = -1
            End If
            GeraetManuell = chkGeraetManuell.Checked
        End If
        ' On a mismatch the message is shown and the dialog stays open without setting
        ' DialogResult.
        If n < 0 Then
            MessageBox.Show("Die Anzahl muss für alle Ressourcen identisch sein, wenn diese größer als 1 ist.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Parallel = numParallel.Value

        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Every spinner change re-applies the manual-checkbox rule.
    ''' </summary>
    Private Sub numMitarbeiter_ValueChanged(sender As Object, e As EventArgs) Handles numMitarbeiter.ValueChanged
        Call CheckManuell()
    End Sub

    Private Sub numRaum_ValueChanged(sender As Object, e As EventArgs) Handles numRaum.ValueChanged
        Call CheckManuell()
    End Sub

    Private Sub numGeraet_ValueChanged(sender As Object, e As EventArgs) Handles numGeraet.ValueChanged
        Call CheckManuell()
    End Sub
End Class
