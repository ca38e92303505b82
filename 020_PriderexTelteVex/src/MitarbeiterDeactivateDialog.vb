' Shows a confirmation dialog for deactivating a Mitarbeiter and accepts it only after the user
' types a fixed word and holds the "A" right. The constructor fills the message label, and the
' button handler closes with OK once Validate passes.
#Region "Imports"

Imports System.Windows.Forms
Imports Priderex.Control

#End Region

Partial Public Class MitarbeiterDeactivateDialog
    Inherits FormBase

    Private _mitarbeiter As String = Nothing
    Private _anzahlTermine As Integer = 0
    Private _anzahlPatienten As Integer = 0

    Public Sub New(mitarbeiter As String, anzahlTermine As Integer, anzahlPatienten As Integer)

        _mitarbeiter = mitarbeiter
        _anzahlTermine = anzahlTermine
        _anzahlPatienten = anzahlPatienten
        ' This call is required by the designer.
        InitializeComponent()

        ' Users with UserAuto and the "A" right get a template showing the counts of future
        ' appointments and patients.
        If Priderex.Common.DbConnection.UserAuto AndAlso CheckRights("A", False) Then
            Label1.Text = "Sie sind im Begriff {0} zu deaktivieren, obwohl noch {1} Termine mit {2} Patienten in der Zukunft geplant sind."
        End If

        ' Fills {0}, {1} and {2}; for example, "Meyer", 5, 3 gives "Meyer … noch 5 Termine mit 3
        ' Patienten".
        Label1.Text = String.Format(Label1.Text, _mitarbeiter, _anzahlTermine, _anzahlPatienten)

    End Sub

    Public Overrides Function Validate(Optional showMessage As Boolean = True) As Boolean

        ' The comparison is exact and case-sensitive, so "deaktivieren" is refused.
        If txtDeactivate.Text <> "DEAKTIVIEREN" Then
            MessageBox.Show("Geben Sie bitte das Wort ""DEAKTIVIEREN"" in Großbuchstaben ein.", Text, MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            Return False
        End If

        If Priderex.Common.DbConnection.UserAuto AndAlso CheckRights("A", False) Then
            Return True
        ElseIf Not CheckRights("A", False) Then
            MessageBox.Show(
                "Die Deaktivierung kann nur von einem Benutzer mit der Berechtigung zur Administration ausgeführt werden.", Text,
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    Public Sub DeaktivateBtnClickHandler(sender As Object, e As EventArgs) Handles btnDeactivate.Click
        ' DialogResult becomes OK only after validation succeeds.
        If Validate(True) Then
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub
End Class
