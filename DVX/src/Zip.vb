' Extracts a zip archive into a destination folder using SharpZipLib's ZipInputStream. Entries are
' read in order. Each name gets the local separator, is placed under the destination, and is
' refused if its full path leaves that folder. Entries ending in a separator are skipped, so
' folders are created only as parents of files. Each file gets the entry's timestamp.
Imports System.IO

Public Class Zip
    Public Shared Sub Unzip(ByVal source As String, ByVal destination As String)
        Dim archive As New ICSharpCode.SharpZipLib.Zip.ZipInputStream(File.OpenRead(source))
        Try
            Do
                Dim currentName As String = ""
                Try
                    Dim entry As ICSharpCode.SharpZipLib.Zip.ZipEntry = archive.GetNextEntry
                    If entry Is Nothing Then
                        Exit Do
                    Else
                        currentName = entry.Name
                        currentName = DirPath.FixSeperator(currentName)
                        currentName = DirPath.AppendSeparator(destination) & currentName

                        If Not IsInsideDir(currentName, DirPath.AppendSeparator(destination)) Then
                            Throw New IOException("Entry is outside of the destination folder.")
                        End If

                        If Not currentName.EndsWith(DirPath.Separator) Then
                            Dim currentDir As String = StringHelp.GetLeftLast(currentName, DirPath.Separator)
                            If Not Directory.Exists(currentDir) Then
                                Directory.CreateDirectory(currentDir)
                            End If
                        End If

                        If currentName.EndsWith(DirPath.Separator) Then Continue Do

                        Dim newFile As FileStream = File.Create(currentName)
                        Try
                            ' Dim data(2048) gives 2049 bytes. Read returns 0 at the end of the
                            ' current entry, which ends the copy.
                            Dim data(2048) As Byte
                            Dim size As Integer
                            Do
                                size = archive.Read(data, 0, data.Length)
                                If size > 0 Then
                                    newFile.Write(data, 0, size)
                                Else
                                    Exit Do
                                End If
                            Loop
                        Finally
                            newFile.Close()
                        End Try

                        Dim fi As New IO.FileInfo(currentName)
                        fi.LastWriteTime = entry.DateTime
                    End If
                Catch e As Exception
                    ' Any failure, including the outside-folder check, is rethrown with the
                    ' entry's name and stops extraction; files already written stay.
                    Throw New Exception("Filename: " & currentName & vbCrLf & vbCrLf & e.ToString())
                End Try
            Loop
        Finally
            archive.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Both paths are made full, so "..\" parts are resolved before comparing, and case is ignored.
    ''' The trailing separator stops "C:\out" from matching "C:\output\a.txt". An empty base means
    ''' the current directory.
    ''' </summary>
    Private Shared Function IsInsideDir(filePath As String, baseDir As String) As Boolean
        Dim root As String = If(baseDir = "", Directory.GetCurrentDirectory(), IO.Path.GetFullPath(baseDir))
        If Not root.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then root &= IO.Path.DirectorySeparatorChar
        Return IO.Path.GetFullPath(filePath).StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function
End Class
