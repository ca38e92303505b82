Imports System.Windows.Forms
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Janus.Windows.GridEX.EditControls
Imports DotNetWidgets

Partial Public Class MitarbeiterDialog
    Inherits DialogBase

    ''' <summary>
    ''' Informs the user why the short name field cannot be edited in this dialog.
    ''' </summary>
    Private Sub btnInfoKurz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfoKurz.Click

        MessageBox.Show("Dieser Mitarbeiter ist mit TERMINHELD verbunden. Der Kurzname kann daher nur in TERMINHELD geändert werden.", _
                        "Kurzname", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub VornameChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVorname.TextChanged

        If txtVorname.Text <> m_SaveVorname Then

            m_Refill = True
            SetText()

            ' The name is regenerated only if it still equals the text the old saved values
            ' produce. For example, if it reads exactly what Adressname built before, it is
            ' rebuilt with the new first name; a hand-typed name is left untouched.
            If txtName.Text = "" OrElse txtName.Text = Adressname(m_SaveNachname, m_SaveVorname, m_SaveTitel, m_SaveNamenszusatz) Then
                txtName.Text = Adressname(m_SaveNachname, txtVorname.Text, m_SaveTitel, m_SaveNamenszusatz)
            End If

            ' Updated only after the comparison above, because that comparison needs the previous
            ' first name.
            m_SaveVorname = txtVorname.Text

        End If

    End Sub

    Private Sub TitelChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTitel.TextChanged

        If cboTitel.Text <> m_SaveTitel Then

            If txtName.Text = "" OrElse txtName.Text = Adressname(m_SaveNachname, m_SaveVorname, m_SaveTitel, m_SaveNamenszusatz) Then
                txtName.Text = Adressname(m_SaveNachname, m_SaveVorname, cboTitel.Text, m_SaveNamenszusatz)
            End If

            ' The same rule as for the name applies: replace the long salutation only while it is
            ' empty or still matches the version built from the old title.
            If txtAnredeLang.Text = "" OrElse txtAnredeLang.Text = AnredeLang(m_SaveNachname, m_SaveTitel, m_SaveAnredeKurz, m_SaveGeschlecht) Then
                txtAnredeLang.Text = AnredeLang(m_SaveNachname, cboTitel.Text, m_SaveAnredeKurz, m_SaveGeschlecht)
            End If

            m_SaveTitel = cboTitel.Text

        End If

    End Sub

    ''' <summary>
    ''' Runs on Leave rather than on every value change, so the warning and the plan reload happen
    ''' once when focus leaves the field.
    ''' </summary>
    Private Sub TaktChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numTakt.Leave

        If numTakt.Value <> m_SaveTakt Then

            m_Reinit = True
            m_Refill = True

            ' Confirmation is asked only when the plan grid holds unsaved edits, since reloading
            ' the plan discards them.
            If grdPlan.HasChanges() Then

                Dim Resp As DialogResult

                Resp = MessageBox.Show("Durch die Änderung des Taktes gehen alle bisher eingegebenen Änderungen der Öffnungszeiten verloren." & vbCrLf & _
                                       "Wollen Sie den Takt dennoch ändern?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Resp <> Windows.Forms.DialogResult.Yes Then

                    numTakt.Value = m_SaveTakt

                    Exit Sub

                End If

            End If

            ' Stored before LoadPlan(True) so the new time step counts as the accepted value.
            m_SaveTakt = numTakt.Value

            LoadPlan(True)

        End If

    End Sub

    Private Sub UrlaubsJahrIndexChangeHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUrlaubsJahr.SelectedIndexChanged

        Dim Jahr As Integer = 0

        ' If the selection cannot be read as an integer, Jahr stays 0, and holiday dates are then
        ' filled for year 0 unless m_Jahr is already 0.
        Try
            Jahr = DataConvert.ReadInteger(cboUrlaubsJahr.SelectedItem)
        Catch

        End Try

        If Jahr <> m_Jahr Then

            m_Jahr = Jahr

            FillUrlaubstermine(m_Jahr)

        End If

    End Sub

    ''' <summary>
    ''' Selecting this option makes the grid enter standby status; the pause option below sets the
    ''' pause status instead.
    ''' </summary>
    Private Sub radBereitschaft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBereitschaft.CheckedChanged

        grdPlan.NewValue = MitarbeiterPlanStatus.BEREITSCHAFT

    End Sub

    Private Sub radPause_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPause.CheckedChanged

        grdPlan.NewValue = MitarbeiterPlanStatus.PAUSE

    End Sub

End Class
