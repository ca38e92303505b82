''' <summary>Zahlen-Eingabe, deren Value auch eine eingetippte Zahl liefert: Mono lässt ChangingText
''' gesetzt, wenn der geschriebene Text der angezeigte ist, und hält dann die nächste Eingabe für
''' seine eigene; .NET setzt es nach jedem Schreiben zurück.
''' </summary>
Public Class NumericUpDownBase
    Inherits NumericUpDown

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
            Me.ChangingText = False
        End Set
    End Property

End Class
