' Lets the user pick a tariff, with the tariff list narrowed to the selected Mandant. Changing the
' Mandant refills the tariff list and tries to keep a tariff with the same short code; OK
' validates and returns the tariff id through IndexValue.
Imports Priderex.Common
Imports Priderex.TelteVex.Database

Partial Public Class TarifLeistungDialog
    Inherits Priderex.Control.FormBase

    ''' <summary>
    ''' Last Mandant value handled by MandantChangedHandler; compared as text so that a repeat of
    ''' the same value does not refill the tariff list.
    ''' </summary>
    Private m_SaveMandant As Object = 0

    Sub New()
        InitializeComponent()

        cboTarif.NullValue = 0

        dbcTarif.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        dbcTarif.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime

        cboMandant.NullValue = 0
        cboMandant.Fill()

        StartControl = cboTarif
    End Sub

    Protected Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Name)
    End Function

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' With Express set, or exactly two entries in the Mandant list, the second entry is
        ' selected and the Mandant choice is hidden and no longer required.
        If Priderex.TelteVex.Config.Config.Express OrElse cboMandant.Count = 2 Then      ' Mandant Select / Express
            cboMandant.SelectSecond()
            cboMandant.Required = False
            panMandant.Visible = False
        End If
    End Sub

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Name, xml)
    End Sub

    Private Sub MandantChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboMandant.ValueChanged
        If cboMandant.Value.ToString() <> m_SaveMandant.ToString() Then
            ' Read before the refill so that the short code of the old selection is still
            ' available.
            Dim tarifKurz As String = DataConvert.ReadString(cboTarif.GetValue("TAR_KURZ"))
            cboTarif.Enabled = (cboMandant.Value IsNot DBNull.Value)
            If cboTarif.Enabled Then
                dbcTarif.GetParameter("@ik").Value = DataConvert.ReadString(cboMandant.GetValue("MAN_IK"))
                cboTarif.Fill()
                ' If the refill dropped the selection, look up the tariff with the same short code
                ' under the new Mandant.
                If cboTarif.Value Is DBNull.Value Then
                    cboTarif.Value = DataConvert.ReadInteger(DbCommand.ExecuteScalar("select TAR_ID from ST_TARIF where TAR_MAN_ID = " &
                                                                                                        DataConvert.Write(cboMandant.Value) &
                                                                                                        " and TAR_KURZ = " &
                                                                                                        DataConvert.Write(tarifKurz), True))
                End If

            Else
                cboTarif.Clear()
            End If
            m_SaveMandant = cboMandant.Value
        End If
    End Sub

    Private Sub OKButtonClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Validate(True) Then
            IndexValue = cboTarif.Value
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub
End Class
