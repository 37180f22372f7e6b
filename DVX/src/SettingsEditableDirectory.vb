''' <summary>
''' DVX's settings folder (Settings.dat, Standard.dvx, Jobs, Applications, Downloads, Plugins).
''' </summary>
Public Class SettingsEditableDirectory
    Inherits EditableDirectory

    ''' <summary>
    ''' The folder is created when it is missing, so the settings can always be written.
    ''' </summary>
    Public Overrides Property Path() As String
        Get
            Dim ret = MyBase.Path
            If Not IO.Directory.Exists(ret) Then IO.Directory.CreateDirectory(ret)
            Return ret
        End Get
        Set(ByVal value As String)
            MyBase.Path = value
        End Set
    End Property

    ''' <summary>
    ''' "DVX" in the user's application data folder: %APPDATA%\DVX on Windows, ~/.config/DVX
    ''' under Mono.
    ''' </summary>
    Protected Overrides Function GetDefaultPath() As String
        Return DirPath.AppendSeparator(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)) & "DVX"
    End Function
End Class
