Imports DVXPlugin
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Encode"
    ''' <summary>
    ''' Runs audio, then the video passes, then muxing, XCD imaging and burning, in that order. The
    ''' next step reads the files each step writes.
    ''' </summary>
    Sub Encode()
        Dim start As New Date
        Dim length As Integer
        Dim script As New VDScript()
        Dim outputPath As String
        Dim passes As Integer

        length = p.TargetSeconds * Target.GetRate

        DVXEvents.OnEncodingStart()

        SaveProfile(Filepath.GetDir(p.Source) & p.Name & ".dvx")

        ' In these modes VirtualDubMod writes an AVI. mkvmerge and Mux3ivx run after encoding.
        If p.UseVirtualDub OrElse p.MkvmergeEnabled OrElse p.Mux3ivxMP4 Then
            ChangeTargetContainer("avi")
        End If

        ' The AviSynth scripts must exist on disk before any VirtualDubMod job loads them.
        g.WriteAVSScripts(False, "")

        OnThreadOf(Me, AddressOf Hide)
        OnThreadOf(g.Calculator, AddressOf g.Calculator.Hide)

        ' Deferred demuxing and decoding must finish before the audio is encoded below.
        If p.DemuxProcessLater Then
            Prepare.DemuxAVI(False, False)
            Decode()
        End If

        Log.Clear()
        Log.Header("System")
        Log.Lines(g.GetInfos())

        Log.Header("Loaded DVX Plugins")

        Dim currClass As DVXPluginHelp

        For Each currClass In DVXPluginHelp.HelpObjects
            If currClass.PluginInstance IsNot Nothing Then
                Log.Line(currClass.InformationInstance.GetName & ": " & currClass.InformationInstance.GetVersion)
            End If
        Next

        Log.Header("Source")
        Log.Line("Length: " + g.Calculator.lbSourceLength.Text)
        Log.Line("Framerate: " & p.SourceRate.ToString & " fps")
        Log.Line("Frames: " & p.SourceFrames.ToString)
        Log.Line("Width: " & p.SourceWidth.ToString)
        Log.Line("Height: " & p.SourceHeight.ToString)

        Log.Header("Target")
        Log.Line("Length: " + g.Calculator.lbTargetLength.Text)
        Log.Line("Size: " & g.Calculator.tbSize.Text & " MB")
        Log.Line("Pixel: " & (p.Width * p.Height).ToString)
        Log.Line("Proper Aspect Ratio: " & g.Calculator.lARValue.Text)
        Log.Line("Actual Aspect Ratio: " & g.Calculator.lARUsedValue.Text)
        Log.Line("Framerate: " & Target.GetRate.ToString & " fps")
        Log.Line("Overhead: " & Math.Round(Calc.GetOverheadKBytes / 1024, 1).ToString & " MB")
        ' A Comresibility of 0 makes CInt throw, and then only the CompTest line is left out.
        Try
            Log.Line("CompTest: " & CInt(OOP.GetBPF / p.Comresibility * 100).ToString & " %")
        Catch
        End Try

        Log.Header("AviSynth script")
        Log.Lines(g.SolveMacros(p.AVS))

        ' Audio batch files run before ExecuteAudio so their output files exist when the audio is
        ' encoded.
        If p.Audio0.Batch <> "" Then
            ProcessBatch(p.Audio0.Batch, p.Audio0.File)
        End If

        If p.Audio1.Batch <> "" Then
            ProcessBatch(p.Audio1.Batch, p.Audio1.File)
        End If

        OOP.ExecuteAudio()

        Log.Save()
        DVXEvents.OnEncodingAfterAudio()

        ' Only VfW codecs go through the VirtualDubMod passes. Other codecs continue with muxing
        ' and burning.
        If p.Codec.Type = "vfw" Then
            If p.CreditsStart > 0 Then
                Log.Header("Credits codec settings")

                p.Codec.SetCredits()
                script.Open(Filepath.GetDir(p.Source) + p.Name + "_Credits.avs")

                VDScript.Video.SetMode(VDScript.VideoMode.FastRecompress)
                VDScript.Video.SetCompression(p.Codec.VDMSetCompression, 0)

                VDScript.Video.SetCompData(p.Codec.BinaryCredits)
                script.Save(Filepath.GetDir(p.Source) & p.Name & "_Credits." & p.Container)

                Log.Header("Credits AviSynth script")
                Log.Lines(g.SolveMacros(p.AVSCredits))

                Log.Header("Credits VirtualDub script")
                Log.Lines(VDScript.Text)

                Log.Save()
                script.SaveScript(Filepath.GetDir(p.Source) & p.Name & "_Credits.vcf")

                start = Now

                HideWindows()
                ProcessHelp.Start(Paths.VirtualDubMod & "/s""" & Filepath.GetDir(p.Source) & p.Name & "_Credits.vcf"" /x", True, s.ProcessPriority)

                Log.Header("Statistic credits")
                Log.Time(start, Target.GetFrames - p.CreditsStart)

                ' The credits are encoded before the main video so that their real file size can
                ' be subtracted here. What remains of the target size, after audio, extra files
                ' and overhead, goes to the main part.
                Dim kbytes As Integer = p.Size * 1024 - Calc.GetAudioKBytes - p.FilesKB - FileHelp.GetKBytes(Filepath.GetDir(p.Source) + p.Name + "_Credits." & p.Container) - Calc.GetOverheadKBytes
                ' CreditsStart is a frame number, so this is the length in seconds of the part
                ' before the credits.
                Dim credits_seconds As Double = p.CreditsStart / Target.GetRate
                Dim vbr As Integer = p.Bitrate

                ' KB times 8 times 1.024 gives kbit/s. Example: 547400 KB over 150000 frames at 25
                ' fps (6000 s) gives 547400*8*1.024/6000 ≈ 747.
                p.Bitrate = CInt(kbytes * 8 * 1.024 / credits_seconds)

                Log.Header("Recalculate video bitrate credits")
                Log.Line(vbr.ToString & " -> " & p.Bitrate.ToString)
            End If

            Log.Save()

            If p.Codec.Passes > 1 Then
                Log.Header("Codec settings first pass")

                p.Codec.SetFirstPass()
                script.Open(Filepath.GetDir(p.Source) & p.Name & ".avs")
                VDScript.Video.SetMode(VDScript.VideoMode.FastRecompress)

                If p.TargetSeconds <> p.SourceSeconds Then script.Subset_Clear()

                script.SetLines(p.VirtualDubModScript)
                ' The bitrate is passed divided by 8. Example: 800 gives 100.
                VDScript.Video.SetCompression(p.Codec.VDMSetCompression, p.Bitrate / 8)
                VDScript.Video.SetCompData(p.Codec.BinaryFirstPass)
                script.Save(Filepath.GetDir(p.Source) & p.Name & "_FirstPass." & p.Container)

                Log.Header("VirtualDub script first pass")
                Log.Lines(VDScript.Text)
                Log.Save()

                script.SaveScript(Filepath.GetDir(p.Source) & p.Name & "_FirstPass.vcf")
                start = Now

                HideWindows()
                ProcessHelp.Start(Paths.VirtualDubMod & "/s""" & Filepath.GetDir(p.Source) & p.Name & "_FirstPass.vcf"" /x", True, s.ProcessPriority)

                Log.Header("Statistic first pass")
                ' Only the frames before the credits go through this pass, so the statistic uses
                ' CreditsStart as the frame count.
                If p.CreditsStart > 0 Then length = p.CreditsStart
                Log.Time(start, length)
                Log.Save()
            End If

            passes = p.Codec.Passes
            ' With multipass, the first pass runs separately above and this loop runs the
            ' remaining passes. Example: Passes 3 gives one first pass plus 2 loop runs. Passes 1
            ' gives one loop run.
            If p.Codec.Passes > 1 Then passes -= 1

            For a As Integer = 1 To passes
                Dim oldSize As Integer
                Dim deltaSize As Integer
                Dim overhead As Integer
                Dim vFrame As Integer
                Dim vKB As Integer

                Log.Header("Codec settings second/multi pass")

                p.Codec.SetSecondPass()
                script.Open(Filepath.GetDir(p.Source) & p.Name & ".avs")
                VDScript.Video.SetMode(VDScript.VideoMode.FastRecompress)

                If p.TargetSeconds <> p.SourceSeconds Then script.Subset_Clear()

                script.SetLines(p.VirtualDubModScript)

                VDScript.Video.SetCompression(p.Codec.VDMSetCompression, p.Bitrate / 8)
                VDScript.Video.SetCompData(p.Codec.BinarySecondPass)

                ' Without credits this pass writes the final file with audio, subtitles and
                ' chapters. With credits it writes video only to _SecondPass, which is joined with
                ' the credits further down.
                If p.CreditsStart <= 0 Then
                    If Not p.MkvmergeEnabled Then
                        script.SetLines(g.SolveMacros(GetVDScript(p.Audio0, "")))
                        script.SetLines(g.SolveMacros(GetVDScript(p.Audio1, "")))
                    End If

                    If Not p.UseVirtualDub AndAlso p.Container <> "avi" Then
                        If Filepath.GetExt(p.Audio0.Subtitle) = ".srt" Then
                            script.stream(script.GetStreamIndex(p.Audio0.VD & p.Audio1.VD)).SetSource(p.Audio0.Subtitle, VDScript.InputType.SRT)
                            script.stream(script.GetStreamIndex(p.Audio0.VD & p.Audio1.VD)).AddCommentLanguage(p.Audio0.Language)
                        End If

                        If Filepath.GetExt(p.Audio1.Subtitle) = ".srt" Then
                            ' This index is derived with the current script text appended, so it
                            ' is taken after the first subtitle stream has been set.
                            Dim streamIndex As Integer = script.GetStreamIndex(p.Audio0.VD & p.Audio1.VD & VDScript.Text)
                            script.stream(streamIndex).SetSource(p.Audio1.Subtitle, VDScript.InputType.SRT)
                            script.stream(streamIndex).AddCommentLanguage(p.Audio1.Language)
                        End If

                        VDScript.Video.AddComment(VDScript.CommentType.Title, "", Filepath.GetName(p.TargetPath))

                        If p.Chapters <> "" Then
                            If Filepath.GetExt(p.TargetPath) = ".ogm" OrElse Filepath.GetExt(p.TargetPath) = ".mkv" Then
                                VDScript.List.Add(GetChapters())
                            End If
                        End If
                    End If

                    outputPath = Filepath.GetDirAndName(p.TargetPath) + "." + p.Container

                    ' Any existing file at the output path is deleted or renamed first, so earlier
                    ' output is never overwritten by the save.
                    MoveNth(outputPath)

                    If p.Split AndAlso Not p.MkvmergeEnabled Then
                        script.SaveSegmented(outputPath, p.CDSize)
                    Else
                        script.Save(outputPath)
                    End If
                Else
                    outputPath = Filepath.GetDir(p.Source) + p.Name + "_SecondPass." + p.Container
                    MoveNth(outputPath)
                    script.Save(outputPath)
                End If

                Log.Header("VirtualDub script second pass")
                Log.Lines(VDScript.Text)
                Log.Save()

                script.SaveScript(Filepath.GetDir(p.Source) & p.Name & "_SecondPass.vcf")
                start = Now

                HideWindows()
                ProcessHelp.Start(Paths.VirtualDubMod & "/s""" & Filepath.GetDir(p.Source) & p.Name & "_SecondPass.vcf"" /x", True, s.ProcessPriority)

                Log.Header("Statistic second pass")
                If p.CreditsStart > 0 Then length = p.CreditsStart
                Log.Time(start, length)

                ' The size check runs only when this pass wrote the final file. With credits it
                ' runs after muxing.
                If p.CreditsStart = 0 Then
                    oldSize = FileHelp.GetKBytes(outputPath)
                    Log.Line("Size: " & Math.Round(oldSize / 1024, 1).ToString & " MB")
                    deltaSize = oldSize - (p.Size * 1024)

                    ' Deviations of up to 1024 KB (1 MB) from the target are not logged. Example:
                    ' target 700 MB = 716800 KB and output 720000 KB give a delta of 3200, so the
                    ' actual overhead is logged.
                    If Math.Abs(deltaSize) > 1024 Then
                        ' A zero Size or length makes CInt throw on the division; the catch only
                        ' drops the debug lines.
                        Try
                            overhead = Calc.GetOverheadKBytes + deltaSize
                            vFrame = CInt(overhead * 1024 / (p.TargetSeconds * Target.GetRate))
                            vKB = CInt(overhead / p.Size)

                            Log.Header("Debug information")
                            Log.Line("Overhead MB: " + Math.Round(overhead / 1024, 1).ToString)
                            Log.Line("Overhead Bytes/Frame: " + vFrame.ToString)
                            Log.Line("Overhead KB/MB: " + vKB.ToString)
                            Log.Line("Frame size KB: " + CInt(p.Size * 1024 / (p.TargetSeconds * Target.GetRate)).ToString)
                        Catch ex As Exception
                        End Try
                    End If
                End If

                Log.Save()
            Next

            If p.CreditsStart > 0 Then
                ' The stream-copy job joins the encoded main part and the credits without
                ' recompressing. Audio, subtitles and title are added only in this step.
                VDScript.Video.SetMode(VDScript.VideoMode.DirectStreamCopy)
                script.Open(Filepath.GetDir(p.Source) + p.Name + "_SecondPass." + p.Container)
                script.Append(Filepath.GetDir(p.Source) & p.Name & "_Credits." & p.Container)
                script.SetLines(p.VirtualDubModScript)

                If Not p.MkvmergeEnabled Then
                    script.SetLines(g.SolveMacros(GetVDScript(p.Audio0, "")))
                    script.SetLines(g.SolveMacros(GetVDScript(p.Audio1, "")))
                End If

                If Not p.UseVirtualDub AndAlso p.Container <> "avi" Then
                    If Filepath.GetExt(p.Audio0.Subtitle) = ".srt" Then
                        script.stream(script.GetStreamIndex(p.Audio0.VD & p.Audio1.VD)).SetSource(p.Audio0.Subtitle, VDScript.InputType.SRT)
                        script.stream(script.GetStreamIndex(p.Audio0.VD & p.Audio1.VD)).AddCommentLanguage(p.Audio0.Language)
                    End If

                    If Filepath.GetExt(p.Audio1.Subtitle) = ".srt" Then
                        Dim streamIndex As Integer = script.GetStreamIndex(p.Audio0.VD & p.Audio1.VD & VDScript.Text)
                        script.stream(streamIndex).SetSource(p.Audio1.Subtitle, VDScript.InputType.SRT)
                        script.stream(streamIndex).AddCommentLanguage(p.Audio1.Language)
                    End If

                    VDScript.Video.AddComment(VDScript.CommentType.Title, "", Filepath.GetName(p.TargetPath))

                    If p.Chapters <> "" Then
                        If Filepath.GetExt(p.TargetPath) = ".ogm" OrElse Filepath.GetExt(p.TargetPath) = ".mkv" Then
                            VDScript.List.Add(GetChapters())
                        End If
                    End If
                End If

                If p.Split AndAlso Not p.MkvmergeEnabled Then
                    script.SaveSegmented(p.TargetPath, p.CDSize)
                Else
                    script.Save(p.TargetPath)
                End If

                Log.Header("VirtualDubMod script muxing")
                Log.Lines(VDScript.Text)
                Log.Save()

                script.SaveScript(Filepath.GetDir(p.Source) & p.Name & "_Mux.vcf")
                HideWindows()
                ProcessHelp.Start(Paths.VirtualDubMod & "/s""" & Filepath.GetDir(p.Source) & p.Name & "_Mux.vcf"" /x", True, s.ProcessPriority)

                Dim oldSize As Integer
                Dim deltaSize As Integer
                Dim overhead As Integer
                Dim vFrame As Integer
                Dim vKB As Integer

                Log.Header("Target Size")
                oldSize = FileHelp.GetKBytes(p.TargetPath)
                Log.Line("Size: " & Math.Round(oldSize / 1024, 1).ToString & " MB")
                deltaSize = oldSize - (p.Size * 1024)

                If Math.Abs(deltaSize) > 1024 Then
                    Try
                        overhead = Calc.GetOverheadKBytes + deltaSize
                        vFrame = CInt(overhead * 1024 / (p.TargetSeconds * Target.GetRate))
                        vKB = CInt(overhead / p.Size)

                        Log.Header("Debug information")
                        Log.Line("Overhead MB: " + Math.Round(overhead / 1024, 1).ToString)
                        Log.Line("Overhead Bytes/Frame: " + vFrame.ToString)
                        Log.Line("Overhead KB/MB: " + vKB.ToString)
                        Log.Line("Frame size KB: " + CInt(p.Size * 1024 / (p.TargetSeconds * Target.GetRate)).ToString)
                    Catch ex As Exception
                    End Try
                End If

                ' The intermediate main part is deleted only once the muxed target exists.
                If s.TempFilesDeleteImmediately AndAlso File.Exists(p.TargetPath) Then FileHelp.Delete(Filepath.GetDir(p.Source) & p.Name & "_SecondPass." & p.Container)
            End If
        End If

        DVXEvents.OnEncodingEnd()

        Muxing.mkvmerge()
        Muxing.Mux3ivx()
        XCDAndBurn()

        ' Prozess Explorer open...
        OnThreadOf(g.Calculator, AddressOf g.Calculator.Show)
        If g.MinimizedWindows Then
            Me.WindowState = FormWindowState.Minimized
        Else
            ProcessHelp.Start(Filepath.GetDir(p.Source))
        End If

        OnThreadOf(Me, AddressOf Show)

        Temp()

        ' The current project is cloned into OldProfile before the saved profile is reopened over
        ' it.
        OOP.OldProfile = CType(ObjectHelp.GetClone(p), DVXProject)
        OpenProfile(Filepath.GetDir(p.Source) & p.Name & ".dvx", True)

        Log.Save()

        ' Shutdown comes last, after the log is saved.
        g.ShutdownPC()
    End Sub
#End Region

#Region "Functions"

    Sub XCDAndBurn()
        Dim clb As New CommandlineBuilderOld("")
        Dim files() As String
        Dim currentFile As String

        ' These are the unsplit target and the .00 to .02 segment names. Names that do not exist
        ' are skipped, so only up to three segments are imaged.
        files = New String() {p.TargetPath, _
                              Filepath.GetDirAndName(p.TargetPath) + ".00" + Filepath.GetExt(p.TargetPath), _
                              Filepath.GetDirAndName(p.TargetPath) + ".01" + Filepath.GetExt(p.TargetPath), _
                              Filepath.GetDirAndName(p.TargetPath) + ".02" + Filepath.GetExt(p.TargetPath)}

        For Each currentFile In files
            If File.Exists(currentFile) Then
                ' A new builder per file keeps arguments from the previous file out of this
                ' command line.
                clb = New CommandlineBuilderOld("")

                If p.XCD Then
                    clb.Add("""" + Paths.GetPath("Mode 2 CDMaker") + """")
                    clb.Add("-o """ + Filepath.GetDirAndName(currentFile) + """")
                    clb.Add("-v """ + Filepath.GetName(currentFile) + """")
                    clb.Add("-m """ + currentFile + """")
                    clb.Add("-l")
                    clb.Add("-a")
                    clb.Add("-e """ + p.XCDForm2Extension + """")
                    clb.Add(p.Files.Count > 0, "-f " + CommandlineBuilderOld.GetSplitSpace(p.Files))

                    Log.Header("Create XCD image")
                    Log.Line(clb.Args)
                    ProcessHelp.Start(clb.Args, True, s.ProcessPriority)

                    If s.TempFilesDeleteImmediately Then FileHelp.Delete(currentFile)
                End If

                ' Without XCD but with a burner command line, an image is still built first, with
                ' the file itself passed through -f.
                If Not p.XCD AndAlso p.BurnerCL <> "" Then
                    clb.Add("""" + Paths.GetPath("Mode 2 CDMaker") + """")
                    clb.Add("-o """ + Filepath.GetDirAndName(currentFile) + """")
                    clb.Add("-v """ + Filepath.GetName(currentFile) + """")
                    clb.Add("-m """ + currentFile + """")
                    clb.Add("-l")
                    clb.Add("-a")
                    clb.Add("-e """ + p.XCDForm2Extension + """")
                    clb.Add("-f """ + currentFile + """")
                    clb.Add(p.Files.Count > 0, CommandlineBuilderOld.GetSplitSpace(p.Files))
                    Log.Header("Create XCD image")
                    Log.Line(clb.Args)
                    ProcessHelp.Start(clb.Args, True, s.ProcessPriority)

                    If s.TempFilesDeleteImmediately Then FileHelp.Delete(currentFile)
                End If

                If p.BurnerCL <> "" Then
                    ' LastIndexOf is 0-based and Mid is 1-based, so +2 starts just after the last
                    ' "|". Example: "abc|generic" gives "generic". Without a "|" it gives the
                    ' whole string.
                    clb.Args = p.BurnerCL.Replace("%target_dir%\%target_name%", (Filepath.GetDirAndName(currentFile))) _
                                         .Replace("%drivename%", s.NeroDrivename).Replace("%driver%", Mid(s.CDDriver, s.CDDriver.LastIndexOf("|") + 2)) _
                                         .Replace("%device%", StringHelp.GetLeft(s.CDDrive, ": "))
                    If StringHelp.Contains(clb.Args, "%cdrdao%") Then clb.Args = clb.Args.Replace("%cdrdao%", Paths.GetPath("CDRDAO"))
                    ' An "auto" driver choice is dropped from the command line instead of being
                    ' passed on.
                    clb.Args = clb.Args.Replace(" --driver auto", "")
                    Log.Header("Burn CD")
                    Log.Line(clb.Args)
                    ProcessHelp.Start(clb.Args, True, s.ProcessPriority, ProcessWindowStyle.Normal, Filepath.GetDir(currentFile))
                End If
            End If
        Next
    End Sub

    Sub MoveNth(ByVal path As String)
        Dim path2 As String = path

        ' With immediate temp deletion the old file is removed instead of kept.
        If s.TempFilesDeleteImmediately Then
            FileHelp.Delete(path)
            Return
        End If

        ' "_Temp" is appended until the name is free. Example: movie.avi becomes movie_Temp.avi,
        ' then movie_Temp_Temp.avi.
        Do While File.Exists(path2)
            path2 = Filepath.GetDirAndName(path2) + "_Temp" + Filepath.GetExt(path2)
        Loop

        FileHelp.Move(path, path2)
    End Sub

    Function GetChapters() As String
        Dim ChapterStart As String, ChapterName As String, ChapterScript As String
        Dim ChapterStartMS As Integer
        Dim isStart As Boolean

        For Each l As String In StringHelp.SplitLines(p.Chapters)
            ' isStart flips on non-blank lines only, so blank lines do not shift the pairing of start
            ' and name lines.
            If l <> "" Then
                isStart = Not isStart
                If isStart Then
                    ChapterStart = StringHelp.GetRight(l, "=")
                Else
                    ChapterName = StringHelp.GetRight(l, "=")
                    ' The offsets 0, 3, 6 and 9 require a fixed hh:mm:ss.mmm start. Example:
                    ' 00:01:30.500 gives 60000 + 30000 + 500 = 90500 ms.
                    ChapterStartMS = (CInt(ChapterStart.Substring(0, 2)) * 60 * 60 * 1000)
                    ChapterStartMS += (CInt(ChapterStart.Substring(3, 2)) * 60 * 1000)
                    ChapterStartMS += (CInt(ChapterStart.Substring(6, 2)) * 1000)
                    ChapterStartMS += CInt(ChapterStart.Substring(9, 3))
                    ChapterScript += "VirtualDub.video.AddChapter(" & ChapterStartMS.ToString & ",1,""" & VDScript.FixQuotes(ChapterName) & """);" & VB.vbCrLf
                End If
            End If
        Next

        Return ChapterScript
    End Function
#End Region

#Region "Hide / Show tips"

    Function ShowTip(ByVal message As String) As Boolean
        lblTip.Text = message
        ' The id is the first 10 characters plus the length. Example: a 40-character tip starting
        ' "Use a high" gives "Use a high40".
        Dim id As String = StringHelp.GetLeft(message, 10) + message.Length.ToString

        _SkipCurrent = id

        ' Returns True only for tips whose id is not in p.Already. Otherwise the function returns
        ' False.
        If Not StringHelp.Contains(p.Already, id) Then Return True

    End Function

    Function GetConflict(ByVal a As String, ByVal b As String) As String
        Return Res("2 options are conflicting:") & VB.vbCrLf & _
               "1.) " & a & VB.vbCrLf & _
               "2.) " & b
    End Function


#End Region

End Class
