''' <summary>
''' Shows synchronisation progress as a step label, a "count von total" text and a bar, and hides
''' itself once count reaches total while Done is set. Idle records that the panel was hidden, so
''' the hiding runs once, and any later call that is not finished shows the panel again.
''' </summary>
Public Class SyncProgressBar

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public Property Done As Boolean = False
    Public Property Idle As Boolean = False

    Public WriteOnly Property IsPreparationVisible As Boolean
        Set(bVal As Boolean)
            lblSyncPreparation.Visible = bVal
        End Set
    End Property

    Public Sub Refresh(count As Integer, total As Integer, syncStep As String)

        If count > 0 Then lblSyncPreparation.Visible = False

        ' Counts above total are not displayed, since a ProgressBar rejects a Value above its
        ' Maximum.
        If count <= total Then
            lblSyncStep.Text = syncStep
            lblProgress.Text = count & " von " & total
            barProgress.Maximum = total
            barProgress.Value = count
        End If

        If count >= total AndAlso Done Then
            If Not Idle Then
                Idle = True
                If Visible Then
                    Visible = False
                    lblProgress.Visible = False
                    lblSyncStep.Visible = False
                    barProgress.Visible = False
                    lblTERMINHELD.Visible = False
                End If
            End If
        Else
            If Not Visible Then
                Idle = False
                Visible = True
                lblProgress.Visible = True
                lblSyncStep.Visible = True
                barProgress.Visible = True
                lblTERMINHELD.Visible = True
            End If
        End If

    End Sub

End Class
