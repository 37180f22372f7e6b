''' <summary>
''' Folder paths read once, when the class is first touched, and stored with a trailing platform
''' separator so callers can append file names directly; a blank folder stays "".
''' </summary>
Public Class CommonDirs

    Public Shared Startup As String = PathBase.AppendSeparator(Application.StartupPath)
    Public Shared Desktop As String = PathBase.AppendSeparator(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
    Public Shared System As String = PathBase.AppendSeparator(Environment.SystemDirectory)
    Public Shared Programs As String = PathBase.AppendSeparator(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))
    Public Shared CommonApplicationData As String = PathBase.AppendSeparator(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))

End Class
