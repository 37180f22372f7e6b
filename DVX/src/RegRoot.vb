''' <summary>
''' Registry hive of a codec's settings. Encoder writes only CurrentUser and LocalMachine.
''' </summary>
Public Enum RegRoot
    ClassesRoot
    CurrentUser
    LocalMachine
End Enum
