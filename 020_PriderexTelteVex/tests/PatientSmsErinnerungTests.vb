Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class PatientSmsErinnerungTests

    ''' <summary>A new patient saved with "SMS-Erinnerung Einzeltermine" ticked keeps the reminder.</summary>
    <Fact>
    Public Sub PatientIsSavedWithTheSmsReminder()
        Using boxes As New MessageBoxes
            NewPatient("Erinnert", "Erna")
            Assert.Equal("", boxes.ToString())
        End Using
        Assert.True(CBool(DbCommand.ExecuteScalar("select PAT_SMSEINZEL from ST_PATIENT where PAT_NACHNAME = 'Erinnert'", False)))
    End Sub

    ''' <summary>A new patient with a mobile number, saved in PatientDialog with the box ticked; its id.</summary>
    Public Shared Function NewPatient(nachname As String, vorname As String) As Integer
        Using dialog As New PatientDialog With {.InsertMode = True}
            dialog.Show(False)
            Control(Of TextBoxBase)(dialog, "txtNachname").Text = nachname
            Control(Of TextBoxBase)(dialog, "txtVorname").Text = vorname
            Control(Of TextBoxBase)(dialog, "txtTelefon").Text = "040 123456"
            Control(Of TextBoxBase)(dialog, "txtMobil").Text = "0171 2345678"
            Control(Of CheckBoxBase)(dialog, "chkSmsEinzel").Checked = True
            Assert.Equal(DialogBaseResult.OK, dialog.Accept())
            Return CInt(dialog.IdValue)
        End Using
    End Function

End Class
