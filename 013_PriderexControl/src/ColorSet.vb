''' <summary>
''' Which KnownColor names ColorComboBox and ColorListBox list.
''' </summary>
Public Enum ColorSet
    All
    System
    Web
End Enum
