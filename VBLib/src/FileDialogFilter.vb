''' <summary>
''' Builds filter strings for Windows Forms file dialogs: a label listing the extensions, a "|",
''' then the matching "*." patterns, plus a ready-made all-files entry.
''' </summary>
Public Class FileDialogFilter

    Public Shared Function GetAllFiles() As String
        Return "All Files|*.*"
    End Function

    Public Shared Function GetLine(ByVal text As String, ByVal ParamArray extensions() As String) As String
        Dim theExtensions As String = StringHelp.Join(extensions, ", ")
        Dim theSearchPattern As String = StringHelp.Join(extensions, ";*.")
        Return text & " (" & theExtensions & ")|" & "*." & theSearchPattern
    End Function

End Class
