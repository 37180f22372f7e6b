' Finds CD writers and drivers for cdrdao and stores them in the shared settings. GetDrives writes
' a batch file beside the executable that runs scanbus with all output sent to a text file, then
' keeps the matching lines. GetDrivers reads names from lines of cdrdao.drivers that start with
' "W|" and contain no underscore. Init fills the settings from both only when both lists are empty
' and the executable exists, then picks the automatic driver and the first drive.
Imports System.Text.RegularExpressions
Imports System.IO

Public Class CDRDAO
    Public Shared Function GetDrives() As StringList
        GetDrives = New StringList

        Try
            Dim scanbusFile = Filepath.GetDir(Paths.GetPath("cdrdao")) & "scanbus.bat"
            Dim logFile = Filepath.GetDir(Paths.GetPath("cdrdao")) & "scanbus.txt"
            Dim args = """" & Paths.GetPath("cdrdao") & """ scanbus > """ & logFile & """ 2>&1"

            StringHelp.ToFile(scanbusFile, args)

            ' The log is read only after the batch has finished. ProcessHelp hands the batch to
            ' the command interpreter where it doesn't start by itself.
            ProcessHelp.Start(scanbusFile, True, ProcessPriorityClass.Normal, ProcessWindowStyle.Hidden)

            Dim content = StringHelp.FromFile(logFile)
            Dim drive As String

            For Each drive In StringHelp.SplitLines(content)
                ' Keeps lines such as "0,1,0: name", where each address part is one digit. Any
                ' exception ends the scan with the drives found so far, possibly none.
                If Regex.Match(drive, "^\d,\d,\d: .+$").Success Then
                    GetDrives.Add(drive)
                End If
            Next
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function GetDrivers() As StringList
        Dim content = StringHelp.FromFile(Filepath.GetDir(Paths.GetPath("CDRDAO")) & "cdrdao.drivers")
        GetDrivers = New StringList
        GetDrivers.Add(Res("Automatic"))

        For Each line In StringHelp.SplitLines(content)
            If line.StartsWith("W|") AndAlso Not StringHelp.Contains(line, "_") Then
                GetDrivers.Add(StringHelp.GetRight(line, "W|"))
            End If
        Next
    End Function

    Shared Sub Init()
        If s.CDDrives.Count = 0 AndAlso s.CDDrivers.Count = 0 AndAlso File.Exists(Paths.GetPathNoDialog("CDRDAO")) Then
            s.CDDrives = GetDrives()
            s.CDDrivers = GetDrivers()
            s.CDDriver = Res("Automatic")

            If s.CDDrives.Count > 0 Then
                s.CDDrive = s.CDDrives(0)
            End If
        End If
    End Sub
End Class
