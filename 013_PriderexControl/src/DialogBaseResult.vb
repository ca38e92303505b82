''' <summary>
''' Result of DialogBase.Accept and Save, changed by Accepting handlers.
''' </summary>
Public Enum DialogBaseResult
    None
    OK
    Cancel
    Cancelled
    Invalid
    [Error]
    Warning
    NotChanged
End Enum
