''' <summary>
''' Checks validity, returning a Boolean and passing error text back through the ByRef argument.
''' </summary>
Public Interface IValidatable
    Function Validate(ByRef ErrorMessage As String) As Boolean
End Interface
