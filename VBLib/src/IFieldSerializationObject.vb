''' <summary>
''' Declares a contract requiring one parameterless Init subroutine that returns nothing.
''' </summary>
Public Interface IFieldSerializationObject
    Sub Init()
End Interface
