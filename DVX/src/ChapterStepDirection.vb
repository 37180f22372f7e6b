''' <summary>
''' Two step directions with implicit values following declaration order: Backward 0, Forward 1.
''' </summary>
Public Enum ChapterStepDirection
    Backward
    Forward
End Enum
