' Shared file-system helpers for listing, creating and copying directories. GetFilePaths lists one
' folder's files and turns any error into an empty result. GetFilePathsSub, IsEmpty and
' FilePathsCallback walk whole trees depth-first and swallow errors. Copy recurses without
' catching errors, and FindNotExistingName probes numbered directory names.
Imports System.IO

Public Class DirectoryHelp
#Region "GetFilePaths"
    ''' <summary>
    ''' Any failure, such as a missing folder or denied access, yields an empty array instead of an
    ''' exception.
    ''' </summary>
    Public Overloads Shared Function GetFilePaths(ByVal path As String) As String()
        Dim ret As String() = Nothing
        Try
            ret = Directory.GetFiles(path)
        Catch
        End Try

        If ret Is Nothing Then Return New String() {}
        Return ret
    End Function

    ''' <summary>
    ''' Like matches the name plus extension against each pattern; a file matching two patterns is
    ''' added twice, and the list is sorted at the end.
    ''' </summary>
    Public Overloads Shared Function GetFilePaths(ByVal path As String, ByVal ParamArray patterns As String()) As StringList
        Dim ret As New StringList

        For Each f In GetFilePaths(path)
            For Each pattern In patterns
                If Filepath.GetNameAndExt(f) Like pattern Then
                    ret.Add(f)
                End If
            Next
        Next

        ret.Sort()

        Return ret
    End Function
#End Region

#Region "Create"
    ''' <summary>
    ''' Failures are shown to the user in a message box and not rethrown.
    ''' </summary>
    Public Overloads Shared Sub Create(ByVal path As String)
        Try
            Directory.CreateDirectory(path)
        Catch ex As Exception
            MessageBoxHelp.Show(path & vbCrLf & vbCrLf & ex.Message, OOP.Res("DVX Error"), MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Copy"
    ''' <summary>
    ''' Existing target files are overwritten; errors propagate to the caller.
    ''' </summary>
    Public Overloads Shared Sub Copy(ByVal src As String, ByVal dest As String)
        Dim dir As New DirectoryInfo(src)

        For Each info In dir.GetFileSystemInfos
            Dim tp = Path.Combine(dest, info.Name)

            If TypeOf info Is FileInfo Then
                Dim name = Path.GetDirectoryName(tp)

                If Not Directory.Exists(name) Then
                    Directory.CreateDirectory(name)
                End If

                File.Copy(info.FullName, tp, True)
            Else
                Directory.CreateDirectory(tp)

                Copy(info.FullName, tp)
            End If
        Next
    End Sub
#End Region

#Region "GetFilePathsSub"
    Public Overloads Shared Function GetFilePathsSub(ByVal startDir As String) As StringList
        Dim ret As New StringList
        AddFiles(startDir, ret)
        Return ret
    End Function

    ''' <summary>
    ''' Each recursion level has its own Try, so an error stops only the rest of that directory's
    ''' listing while entries already added stay.
    ''' </summary>
    Private Shared Sub AddFiles(ByVal startDir As String, ByVal filePaths As StringList)
        Try
            If Directory.Exists(startDir) Then
                Dim di As New DirectoryInfo(startDir)

                For Each info In di.GetFileSystemInfos
                    If TypeOf info Is FileInfo Then
                        filePaths.Add(info.FullName)
                    Else
                        AddFiles(info.FullName, filePaths)
                    End If
                Next
            End If
        Catch
        End Try
    End Sub
#End Region

#Region "FindNotExistingName"
    ''' <summary>
    ''' For example, if "out" and "out1" exist, "out2" is returned; the digits are appended with no
    ''' separator and only directories are checked.
    ''' </summary>
    Public Overloads Shared Function FindNotExistingName(ByVal path As String) As String
        Dim oPath = path
        Dim i As Integer

        While Directory.Exists(path)
            i += 1
            path = oPath + i.ToString
        End While

        Return path
    End Function
#End Region

#Region "IsEmpty"
    ''' <summary>
    ''' Also true for a missing or unreadable path, or a tree holding only empty folders.
    ''' </summary>
    Public Overloads Shared Function IsEmpty(ByVal path As String) As Boolean
        Return GetFilePathsSub(path).Count <= 0
    End Function
#End Region

#Region "FilePathsCallback"
    Public Delegate Sub FilePathsDelegate(ByVal filePath As String)

    ''' <summary>
    ''' An exception thrown by the delegate is swallowed too and ends the walk of the current
    ''' directory.
    ''' </summary>
    Public Overloads Shared Sub FilePathsCallback(ByVal startDir As String, ByVal d As FilePathsDelegate)
        Try
            If Directory.Exists(startDir) Then
                Dim di As New DirectoryInfo(startDir)

                For Each info In di.GetFileSystemInfos
                    If TypeOf info Is FileInfo Then
                        d(info.FullName)
                    Else
                        FilePathsCallback(info.FullName, d)
                    End If
                Next
            End If
        Catch
        End Try
    End Sub
#End Region
End Class
