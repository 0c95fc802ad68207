' Lets a type accept or reject an integer motor value.
Namespace XML
    Public Interface IValidateMotor
        Function ValidateMotor(value As Integer) As Boolean
    End Interface
End Namespace
