Imports Microsoft.Win32

''' <summary>
''' A folder the user can move on the Directories tab of PathsForm. Its location is the registry value
''' RegistryValueName in RegistryRootKey\RegistryKeyName.
''' </summary>
Public Class EditableDirectory
    Public Name As String = ""
    Public DisplayName As String = ""
    Public Description As String = ""
    Public RegistryRootKey As RegistryKey
    Public RegistryKeyName As String = ""
    Public RegistryValueName As String = ""

    ''' <summary>
    ''' Ends with a separator, since callers append file names directly. Without a registry value
    ''' GetDefaultPath is used; "" when that knows no folder either.
    ''' </summary>
    Public Overridable Property Path() As String
        Get
            Dim ret = New RegistryHelp(RegistryRootKey).GetString(RegistryKeyName, RegistryValueName)
            If ret = "" Then ret = GetDefaultPath()

            Return DirPath.AppendSeparator(ret)
        End Get
        Set(ByVal value As String)
            Dim key = RegistryRootKey.CreateSubKey(RegistryKeyName)
            key.SetValue(RegistryValueName, DirPath.AppendSeparator(value))
            key.Close()
        End Set
    End Property

    Protected Overridable Function GetDefaultPath() As String
        Return ""
    End Function
End Class
