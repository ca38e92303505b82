''' <summary>
''' Input control or container that FormBase.Validate checks, in Index (TabIndex) order.
''' </summary>
Public Interface IValidate
    Property Hidden() As Boolean
    Property Required() As Boolean
    ReadOnly Property Index() As Integer
    ''' <summary>Field name shown in the validation messages.</summary>
    Property Name() As String
    Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
End Interface
