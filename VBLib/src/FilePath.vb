Imports System.Windows.Forms
Imports System.io

''' <summary>
''' Splits path strings into directory, name and extension using the platform separator, without
''' touching the file system. GetDir keeps everything up to and including the last separator.
''' GetName takes the final segment without its last extension, and GetExt returns that extension
''' lowercased with its dot. The combined getters concatenate these parts. For "C:\a\f.tar.gz",
''' GetDir gives "C:\a\", GetName gives "f.tar" and GetExt gives ".gz".
''' </summary>
Public Class DirPath
    Inherits PathBase

    ''' <summary>
    ''' Zip entry names use "/"; this turns them into paths with this platform's separator.
    ''' </summary>
    Public Shared Function FixSeperator(ByVal path As String) As String
        Return path.Replace("/"c, Separator)
    End Function
End Class

Public Class Filepath
    Inherits PathBase

    Public Shared Function GetDir(ByVal path As String) As String
        If path = "" OrElse path Is Nothing Then Return ""
        If StringHelp.Contains(path, CStr(PathBase.Separator())) Then
            path = StringHelp.GetLeftLast(path, CStr(PathBase.Separator())) & CStr(PathBase.Separator())
        Else
            ' A bare file name has no directory part.
            path = ""
        End If
        Return path
    End Function

    Public Shared Function GetDirAndName(ByVal path As String) As String
        ' Drops only the extension, so "C:\a\f.txt" gives "C:\a\f".
        Return Filepath.GetDir(path) & Filepath.GetName(path)
    End Function

    Public Shared Function GetNameAndExt(ByVal path As String) As String
        Return Filepath.GetName(path) & Filepath.GetExt(path)
    End Function

    Public Shared Function GetExt(ByVal path As String) As String
        If path = "" OrElse path Is Nothing Then Return ""
        ' The directory is removed first so a dot in a folder name is not read as the extension; a
        ' name with no dot returns "".
        If StringHelp.Contains(path, CStr(PathBase.Separator())) Then path = StringHelp.GetRightLast(path, CStr(PathBase.Separator()))
        If StringHelp.Contains(path, ".") Then Return "." & StringHelp.GetRightLast(path, ".").ToLower
        Return ""
    End Function

    Public Shared Function GetDirNoSep(ByVal path As String) As String
        path = GetDir(path)
        ' Goes through TrimSeparator, so a drive root such as "C:\" keeps its separator.
        If path.EndsWith(CStr(PathBase.Separator())) Then path = TrimSeparator(path)
        Return path
    End Function

    Public Shared Function GetName(ByVal path As String) As String
        If path = "" OrElse path Is Nothing Then Return ""
        Dim s As String = path
        If StringHelp.Contains(s, CStr(PathBase.Separator())) Then s = StringHelp.GetRightLast(s, CStr(PathBase.Separator()))
        If StringHelp.Contains(s, ".") Then s = StringHelp.GetLeftLast(s, ".")
        Return s
    End Function

    Public Shared Function TrimSeparator(ByVal path As String) As String
        If path = "" OrElse path Is Nothing Then Return ""
        ' A root ending in ":" plus the separator stays intact; TrimEnd removes every trailing
        ' separator, so "C:\a\\" becomes "C:\a".
        If path.EndsWith(CStr(PathBase.Separator())) AndAlso Not path.EndsWith(":" & PathBase.Separator()) Then
            Return path.TrimEnd(PathBase.Separator())
        Else
            Return path
        End If
    End Function

    Public Shared Function GetDirNameOnly(ByVal path As String) As String
        ' "C:\a\b\x.txt" becomes "C:\a\b" and then "b".
        Return StringHelp.GetRightLast(GetDirNoSep(path), "\")
    End Function

End Class
