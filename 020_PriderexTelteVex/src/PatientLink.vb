Namespace Database
    ''' <summary>
    ''' The "Suchen" link beside a patient combo: a FormLink whose GetForm handler opens the
    ''' patient grid, and whose chosen patient goes back into the combo it is given as Control.
    ''' </summary>
    Public Class PatientLink
        Inherits Priderex.Control.FormLink
    End Class
End Namespace
