''' <summary>
''' What Global.ShutdownPC does once encoding has ended.
''' </summary>
Public Enum ShutdownState
    Disabled
    Standby
    Hibernate
    Shutdown
End Enum
