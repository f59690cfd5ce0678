''' <summary>
''' Contract for types that check their own data and report the outcome as a Boolean.
''' </summary>
Public Interface isValidatable

    Function ValidateData() As Boolean
End Interface
