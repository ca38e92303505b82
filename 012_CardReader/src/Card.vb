''' <summary>
''' The data read from one insurance card, as EGKTools or the KVK read fills it.
''' </summary>
Public Class Card

    Public Enum CardType
        KVK = 0
        EGK = 1
    End Enum

    ''' <summary>
    ''' Every text field starts as an empty string, so a field the card does not carry is written to
    ''' the ini as an empty value and never as Nothing.
    ''' </summary>
    Public Property Vorname As String = ""
    Public Property Namenszusatz As String = ""
    Public Property Nachname As String = ""
    Public Property Geschlecht As String = ""
    Public Property Titel As String = ""
    Public Property GebDatum As String = ""
    Public Property Strasse As String = ""
    Public Property PLZ As String = ""
    Public Property Ort As String = ""
    Public Property Land As String = ""
    ''' <summary>
    ''' Left at the enum default, KVK (0), until a Fill sets it.
    ''' </summary>
    Public Property KartenTyp As CardType
    Public Property VersNummer As String = ""
    Public Property Versicherungsbeginn As String = ""
    Public Property Versicherungsende As String = ""
    Public Property Kasse As String = ""
    Public Property IK As String = ""
    Public Property Status As String = ""
    Public Property StatusErgaenzung As String = ""
    Public Property Gueltigkeit As String = ""

End Class
