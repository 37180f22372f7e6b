Imports Microsoft.Win32

''' <summary>
''' Reads and writes values under one registry root. Application values live under
''' Software\DVX, the key that also holds SettingsDir.
''' </summary>
Public Class RegistryHelp
    Public Shared LocalMachine As New RegistryHelp(Registry.LocalMachine)

    Private Const ApplicationKey As String = "Software\DVX"
    Private Root As RegistryKey

    Sub New(ByVal root As RegistryKey)
        Me.Root = root
    End Sub

    ''' <summary>
    ''' "" when the key or the value is missing.
    ''' </summary>
    Function GetString(ByVal key As String, ByVal name As String) As String
        Dim k As RegistryKey = Root.OpenSubKey(key)
        If k Is Nothing Then Return ""
        Dim ret = CStr(k.GetValue(name, ""))
        k.Close()
        Return ret
    End Function

    Function GetApplicationString(ByVal name As String) As String
        Return GetString(ApplicationKey, name)
    End Function

    Sub SetApplicationValue(ByVal name As String, ByVal value As Object)
        Dim k As RegistryKey = Root.CreateSubKey(ApplicationKey)
        k.SetValue(name, value)
        k.Close()
    End Sub
End Class
