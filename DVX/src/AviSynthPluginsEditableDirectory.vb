''' <summary>
''' The folder AviSynth loads plugins from; AviSynth's own registry value names it.
''' </summary>
Public Class AviSynthPluginsEditableDirectory
    Inherits EditableDirectory

    ''' <summary>
    ''' Without the registry value, the plugins folder of AviSynth 2.5 in the program files folder.
    ''' Under Mono the program files folder is unknown, so then this is "".
    ''' </summary>
    Protected Overrides Function GetDefaultPath() As String
        If CommonDirs.Programs = "" Then Return ""
        Return CommonDirs.Programs & "AviSynth 2.5" & DirPath.Separator & "plugins"
    End Function
End Class
