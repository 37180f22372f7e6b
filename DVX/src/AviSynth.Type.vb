Namespace AviSynth

    ''' <summary>
    ''' AviSynth value types. The members are lower case because their names are written to and
    ''' read from the FilterDefs XML and matched against script text as they are.
    ''' </summary>
    Public Enum Type
        int
        bool
        [string]
        float
        clip
        [variant]
    End Enum

End Namespace
