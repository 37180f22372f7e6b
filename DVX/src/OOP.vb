' Holds the program-wide shared objects and helper routines that read them. The routines turn
' project data into text: translated strings, bits per frame, filled-in encoder command lines and
' VirtualDub scripts, previews, lengths and Trim lines. ExecuteAudio runs each track's encoder,
' points the track at the produced file, measures its bitrate and, when enabled, recomputes the
' video bitrate. Results based on frame rate come from Target, which may regenerate the project's
' scripts first.
Imports Microsoft.Win32
Imports System.Threading
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO

Public Module OOP
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Const WM_SETREDRAW As Integer = &HB

    ''' <summary>
    ''' These objects are created when the module is first used and are read directly by the
    ''' routines below and by other classes.
    ''' </summary>
    Public g As New [Global]
    Public Trans As New Translator
    Public p As New DVXProject
    Public OldProfile As New DVXProject
    Public s As New DVXSettings
    Public NewLine As String = Environment.NewLine
    Public NewLine2 As String = NewLine & NewLine

    ''' <summary>
    ''' Falls back in order: translation table unless the language is English, then the English
    ''' table, then the key itself, so a key missing from both tables is shown as written.
    ''' </summary>
    Public Function Res(key As String) As String
        Dim ret As String
        If g.Language = "English" Then
            ret = Trans.EnglishTable.GetValue(key)
        Else
            ret = Trans.TranslationTable.GetValue(key)
            If ret = "" Then ret = Trans.EnglishTable.GetValue(key)
        End If
        If ret = "" Then ret = key
        Return ret
    End Function

    ''' <summary>
    ''' Video bitrate in kbit/s times 1024 over pixels per second; for 1000 kbit/s at 640x272 and 25
    ''' fps that is 1,024,000 / 4,352,000 ≈ 0.235. An exception leaves the default 0, and any result
    ''' above 1,000,000 is also reported as 0.
    ''' </summary>
    Public Function GetBPF() As Double
        Try
            GetBPF = p.Bitrate * 1024 / (p.Width * p.Height * Target.GetRate())
        Catch
        End Try
        If GetBPF > 1000000 Then
            GetBPF = 0.0
        End If
    End Function

    ''' <summary>
    ''' Changes a script only when it contains both the hex marker tested below and "SetMode(0)",
    ''' replacing the text "500,1" with a preset and mode chosen by bitrate; all other scripts come
    ''' back unchanged.
    ''' </summary>
    Public Function GetFixedVD(bitrate As Double, vd As String) As String
        If StringHelp.Contains(vd, "0x00000203") Then
            If StringHelp.Contains(vd, "SetMode(0)") Then
                Dim preset As Integer
                Dim mode As Integer

                ' The highest threshold is tested first, so each bitrate takes the preset of its range.
                If bitrate > 394 Then
                    preset = 128
                    mode = 3
                ElseIf bitrate > 266 Then
                    preset = 160
                    mode = 4
                ElseIf bitrate > 234 Then
                    preset = 48
                    mode = 2
                ElseIf bitrate > 202 Then
                    preset = 64
                    mode = 2
                ElseIf bitrate > 0 Then
                    preset = 80
                    mode = 2
                Else
                    Return vd
                End If

                ' For bitrate 300 the chain picks 160 and 4, so "500,1" becomes "160,4"; a bitrate
                ' of exactly 394 falls to the 266 branch, and a bitrate of 0 or less returned
                ' unchanged above.
                Return vd.Replace("500,1", preset.ToString() & "," & mode.ToString())
            End If
        End If

        Return vd
    End Function

    ''' <summary>
    ''' Text goes in this order: length, size, bitrate, subtitles, both command lines, both scripts
    ''' and the AVS script. The credits script is added only when CreditsStart is above 0, and
    ''' g.FixDistance processes the whole text.
    ''' </summary>
    Public Function GetPreview(dp As DVXProject) As String
        Dim str As String = "Length: " & GetLength(dp.TargetSeconds) & vbCrLf

        str &= "Size: " & dp.Size.ToString & vbCrLf
        str &= "Bitrate: " & dp.Bitrate.ToString & vbCrLf & vbCrLf

        str &= p.Audio0.Language.Name & " subtitle: " & p.Audio0.Subtitle & vbCrLf
        str &= p.Audio1.Language.Name & " subtitle: " & p.Audio1.Subtitle & vbCrLf & vbCrLf

        str &= GetBSArgs(dp.Audio0) & vbCrLf & vbCrLf
        str &= GetBSArgs(dp.Audio1) & vbCrLf & vbCrLf
        str &= GetVDScript(dp.Audio0) & vbCrLf & vbCrLf
        str &= GetVDScript(dp.Audio1) & vbCrLf & vbCrLf
        str &= dp.AVS & vbCrLf & vbCrLf

        If p.CreditsStart > 0 Then
            str &= dp.AVSCredits & vbCrLf & vbCrLf
        End If

        Return g.FixDistance(str)
    End Function

    ''' <summary>
    ''' The result is the input's directory and name with "_Cut" removed, plus an extension. If the
    ''' arguments contain %output%, the four characters after it are used, e.g. "%output%.mp3" gives
    ''' ".mp3"; otherwise the first of .mp3, .ogg or .aac found, or none.
    ''' </summary>
    Private Function GetTargetFile(file As String, args As String) As String
        Dim ret = Replace(Filepath.GetDirAndName(file), "_Cut", "")
        If StringHelp.Contains(args, "%output%") Then
            ret += StringHelp.GetLeft(StringHelp.GetRight(args, "%output%"), 4)
        ElseIf StringHelp.Contains(args, ".mp3") Then
            ret += ".mp3"
        ElseIf StringHelp.Contains(args, ".ogg") Then
            ret += ".ogg"
        ElseIf StringHelp.Contains(args, ".aac") Then
            ret += ".aac"
        End If
        Return ret
    End Function

    ''' <summary>
    ''' E.g. "&amp;Open..." becomes "Open".
    ''' </summary>
    Public Function FixText(st As String) As String
        st = Replace(st, "...", "")
        Return Replace(st, "&", "")
    End Function

    ''' <summary>
    ''' Tracks are handled one after the other. offset is reset before each track, so the log shows
    ''' the video bitrate before and after that track's recalculation.
    ''' </summary>
    Public Sub ExecuteAudio()
        Dim offset As Integer
        Dim start As Date

        offset = p.Bitrate

        ' A track is encoded only when its command template names an .exe and it has a file; a
        ' file without such a command is only reported by size.
        If StringHelp.Contains(p.Audio0.BS, ".exe") AndAlso p.Audio0.File <> "" Then
            Log.Header("Command line first track")
            Log.Lines(GetBSArgs(p.Audio0))
            start = Now
            g.Main.HideWindows()
            ' The encoder must finish before the track is pointed at its output, because the
            ' bitrate is measured from that file.
            ProcessHelp.Start(GetBSArgs(p.Audio0), True, s.ProcessPriority)
            p.Audio0.File = GetTargetFile(p.Audio0.File, p.Audio0.BS)

            ' Whenever target and source lengths differ, the source length is used as the
            ' duration.
            If p.TargetSeconds <> p.SourceSeconds Then
                p.Audio0.Bitrate = FileHelp.GetBitrate(p.Audio0.File, p.SourceSeconds)
            Else
                p.Audio0.Bitrate = FileHelp.GetBitrate(p.Audio0.File, p.TargetSeconds)
            End If

            If p.CalcBitrate Then
                p.Bitrate = CInt(Calc.GetBitrate() - Calc.GetAudioBitrate())
            End If

            Log.Header("Statistic first track")
            Log.Time(start, CInt(p.TargetSeconds * Target.GetRate()))
            Log.Line("Size: " + Math.Round(FileHelp.GetKBytes(p.Audio0.File) / 1024, 1).ToString() + " MB")
            Log.Line("Bitrate: " + p.Audio0.Bitrate.ToString() + " KBit/s")
            Log.Line("Video Bitrate: " + offset.ToString() + " -> " + p.Bitrate.ToString())
        ElseIf p.Audio0.File <> "" Then
            Log.Header("First audio file")
            Log.Line("Size: " + Math.Round(FileHelp.GetBytes(p.Audio0.File) / 1024 / 1024, 1).ToString() + " MB")
        End If

        offset = p.Bitrate

        If StringHelp.Contains(p.Audio1.BS, ".exe") AndAlso p.Audio1.File <> "" Then
            Log.Header("Command line second track")
            Log.Lines(GetBSArgs(p.Audio1))
            start = Now
            g.Main.HideWindows()
            ProcessHelp.Start(GetBSArgs(p.Audio1), True, s.ProcessPriority)
            p.Audio1.File = GetTargetFile(p.Audio1.File, p.Audio1.BS)

            If p.TargetSeconds <> p.SourceSeconds Then
                p.Audio1.Bitrate = FileHelp.GetBitrate(p.Audio1.File, p.SourceSeconds)
            Else
                p.Audio1.Bitrate = FileHelp.GetBitrate(p.Audio1.File, p.TargetSeconds)
            End If

            If p.CalcBitrate Then
                p.Bitrate = CInt(Calc.GetBitrate() - Calc.GetAudioBitrate())
            End If

            Log.Header("Statistic second track")
            Log.Time(start, CInt(p.TargetSeconds * Target.GetRate()))
            Log.Line("Size: " + Math.Round(FileHelp.GetKBytes(p.Audio1.File) / 1024, 1).ToString() + " MB")
            Log.Line("Bitrate: " + p.Audio1.Bitrate.ToString() + " KBit/s")
            Log.Line("Video Bitrate: " + offset.ToString() + " -> " + p.Bitrate.ToString())
        ElseIf p.Audio1.File <> "" Then
            Log.Header("Second audio file")
            Log.Line("Size: " + Math.Round(FileHelp.GetBytes(p.Audio1.File) / 1024 / 1024, 1).ToString() + " MB")
        End If
    End Sub

    ''' <summary>
    ''' Checks for the file 21 times with 200 ms pauses, about four seconds in all. If it never
    ''' appears, the message is shown and the function returns its default, False.
    ''' </summary>
    Public Function WaitFile(path As String, errorMessage As String) As Boolean
        Dim i = 0
        Do
            If File.Exists(path) Then
                Return True
            Else
                Thread.Sleep(200)
            End If
            i += 1
        Loop While i <= 20
        MessageBoxHelp.Show(errorMessage, Res("DVX Error"), MessageBoxIcon.Error)
    End Function

    ''' <summary>
    ''' Fills a track's encoder template: input file, bitrate, BeSweet path, an output base without
    ''' "_Cut", a log file next to the input, and skew. The result then goes through g.SolveMacros.
    ''' </summary>
    Public Function GetBSArgs(ByRef pr As AudioSettings) As String
        Dim ret As String = pr.BS
        ret = Replace(ret, "%input%", pr.File)
        ret = Replace(ret, "%bitrate%", pr.Bitrate.ToString())
        ret = Replace(ret, "%BeSweet.exe%", Paths.GetPath("BeSweet"))
        ret = Replace(ret, "%output%", Replace(Filepath.GetDirAndName(pr.File), "_Cut", ""))
        ret = Replace(ret, "%logfile%", Filepath.GetDirAndName(pr.File) & "_BeSweet.log")
        ret = Replace(ret, "%audio_skew%", pr.Skew.ToString())

        Return g.SolveMacros(ret)
    End Function

    ''' <summary>
    ''' Works like GetBSArgs, but %input% gets suffix inserted between the file's name and
    ''' extension, and the language placeholders come from VDScript.
    ''' </summary>
    Public Function GetVDScript(ByRef pr As AudioSettings, Optional suffix As String = "") As String
        Dim ret As String = pr.VD
        ret = Replace(ret, "%output%", Replace(Filepath.GetDirAndName(pr.File), "_Cut", ""))
        ret = Replace(ret, "%input%", Filepath.GetDirAndName(pr.File) & suffix & Filepath.GetExt(pr.File))
        ret = Replace(ret, "%bitrate%", pr.Bitrate.ToString())
        ret = Replace(ret, "%LanguageID%", VDScript.GetCommentID(pr.Language))
        ret = Replace(ret, "%LanguageString%", VDScript.GetCommendLanguageString(pr.Language))
        ret = Replace(ret, "%audio_skew%", pr.Skew.ToString())

        Return g.SolveMacros(ret)
    End Function

    ''' <summary>
    ''' False falls through to the function's default value, 0.
    ''' </summary>
    Public Function Bool2Int(value As Boolean) As Integer
        If value Then Return 1
    End Function

    ''' <summary>
    ''' 125 gives "2:05" and 3725 gives "62:05"; minutes are not split into hours.
    ''' </summary>
    Public Function GetLength(seconds As Integer) As String
        Dim secStr As String = (seconds Mod 60).ToString

        If secStr.Length = 1 Then secStr = "0" & secStr

        Return (seconds \ 60).ToString & ":" & secStr
    End Function

    ''' <summary>
    ''' Non-numeric text gives defaultValue, which is 1 unless passed.
    ''' </summary>
    Public Function GetInt(ByVal value As String, Optional ByVal defaultValue As Integer = 1) As Integer
        If StringHelp.IsNumeric(value) Then
            Return CInt(value)
        Else
            Return defaultValue
        End If
    End Function

    ''' <summary>
    ''' The last SetRange line wins, and its values are integer-divided by 1000. AddRange counts are
    ''' summed and turned into seconds at the target rate; with no counts, the source length is
    ''' used. E.g. AddRange(0,2500) at 25 fps is 100 s; with SetRange(5000,3000) that leaves 100 - 3
    ''' - 5 = 92, shown as "1:32".
    ''' </summary>
    Public Function GetLengthStringFromVDScript() As String
        Dim start As Integer
        Dim ende As Integer
        Dim value As Integer
        Dim cutFrames As Integer

        For Each line As String In StringHelp.SplitLines(p.VirtualDubModScript)
            If StringHelp.Contains(line, "SetRange") Then
                start = CInt(StringHelp.GetLeft(StringHelp.GetRight(line, "("), ",")) \ 1000
                ende = CInt(StringHelp.GetLeft(StringHelp.GetRight(line, ","), ")")) \ 1000
            End If
            If StringHelp.Contains(line, "AddRange") Then
                value = CInt(StringHelp.GetLeft(StringHelp.GetRight(line, ","), ")"))
                cutFrames += value
            End If
        Next

        Dim length = p.SourceSeconds
        If cutFrames > 0 Then length = CInt(cutFrames / Target.GetRate())

        length = length - ende - start

        Return GetLength(length)
    End Function

    ''' <summary>
    ''' Each AddRange(start, count) becomes Trim(start, start + count), joined with " + ". E.g.
    ''' AddRange(100,50) and AddRange(400,25) give "Trim(100, 150) + Trim(400, 425)"; a script
    ''' without AddRange lines gives an empty string.
    ''' </summary>
    Public Function GetTrim() As String
        Dim startFrames As Integer
        Dim endFrames As Integer
        Dim start As Integer
        Dim count As Integer
        Dim add As String = ""

        Dim vdScript = p.VirtualDubModScript

        For Each line As String In StringHelp.SplitLines(vdScript)
            If StringHelp.Contains(line, "AddRange") Then
                start = CInt(StringHelp.GetLeft(StringHelp.GetRight(line, "("), ","))
                count = CInt(StringHelp.GetLeft(StringHelp.GetRight(line, ","), ")"))
                If add <> "" Then add &= " + "
                add &= "Trim(" & start.ToString & ", " & (start + count).ToString & ")"
            End If
        Next

        If startFrames + endFrames <> 0 Then
            If add <> "" Then add &= Environment.NewLine
            add &= "Trim(" & startFrames.ToString & ", Framecount() - " & endFrames.ToString & ")"
        End If

        Return add
    End Function
End Module
