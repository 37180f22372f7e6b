''' <summary>
''' VirtualDub audio stream mode, written as its number into VirtualDub.stream[n].SetMode(n).
''' </summary>
Public Enum AudioMode
    DirectStreamCopy = 0
End Enum
