' Validates the project settings before encoding, runs a compressibility test encode, and moves or
' deletes temporary files by pattern. Assistant runs a fixed chain of checks. It shows only the
' first blocking problem as a tip and highlights the controls to change, and it enables the Next
' button only when every check passes. CompTest writes the GetSampledScript output to a temp .avs
' and encodes it through VirtualDubMod. It stores the resulting bits per pixel per frame in
' p.Comresibility, refreshes the calculator and reruns Assistant, whose compressibility branch
' reads that value. Temp uses the pattern lists in s against the source file's directory.
Imports System.IO
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check has the form condition AndAlso ShowTip(...), so ShowTip is called only when the
    ''' condition holds, and the check blocks only when ShowTip returns True; otherwise control
    ''' falls through to the next check. Success is signalled through bNext.Enabled and the OK tip;
    ''' the path that reaches the end never assigns True as the return value.
    ''' </summary>
    Function Assistant() As Boolean
        Dim percent As Integer
        Dim sr As Subtitle
        Dim pluginShow As Boolean
        Dim pluginTip As String

        ' All highlights are cleared first so that only the controls of the one problem reported
        ' on this run stay marked.
        lblTip.Text = ""

        g.Highlight(False, cbAudioProfiles0)
        g.Highlight(False, cbAudioProfiles1)
        g.Highlight(False, cbAudiostream0)
        g.Highlight(False, cbAudiostream1)
        g.Highlight(False, g.Calculator.lblcomp)
        g.Highlight(False, g.Calculator.lblpercent)
        g.Highlight(False, g.Calculator.tbbitrate)
        g.Highlight(False, g.Calculator.tbsize)
        g.Highlight(False, g.Calculator.tbTargetWidth)
        g.Highlight(False, g.Calculator.tbTargetHeight)
        g.Highlight(False, g.Calculator.lARUsedValue)
        g.Highlight(False, tbAudioFile0)
        g.Highlight(False, tbAudioFile1)
        g.Highlight(False, tbTarget)

        If tbSource.Text = "" AndAlso ShowTip(Res("ResSelectSource")) Then
            Assistant = False
            Exit Function
        End If

        If p.CropLeft + p.CropTop + p.CropRight + p.CropBottom = 0 AndAlso _
            ShowTip(Res("Please crop the video in order to remove black borders")) Then

            Assistant = False
            Exit Function
        End If

        ' ResizeWidthMod must be non-zero, because Mod by zero raises an exception. Example: a
        ' width of 642 with a mod of 16 leaves 2, so the width field is flagged.
        If p.Width Mod p.ResizeWidthMod <> 0 Then
            If ShowTip(GetConflict(Res("Calculator") & "/" & Res("Resize") & "/" & Res("Width"), Res("Options") & "/" & Res("Calculations") & "/" & Res("Resize") & "/" & Res("Width Mod"))) Then
                g.Highlight(True, g.Calculator.tbTargetWidth)
                Assistant = False
                Exit Function
            End If
        End If

        If p.Height Mod p.ResizeHeightMod <> 0 Then
            If ShowTip(GetConflict(Res("Calculator") & "/" & Res("Resize") & "/" & Res("Height"), Res("Options") & "/" & Res("Calculations") & "/" & Res("Resize") & "/" & Res("Height Mod"))) Then
                g.Highlight(True, g.Calculator.tbTargetHeight)
                Assistant = False
                Exit Function
            End If
        End If

        ' The empty-file guard keeps two unused tracks, both with empty paths, from counting as
        ' the same source.
        If p.Audio0.File <> "" AndAlso p.Audio0.File = p.Audio1.File AndAlso _
            ShowTip(Res("ResSameAudioSource")) Then

            g.Highlight(True, tbAudioFile0)
            g.Highlight(True, tbAudioFile1)
            Return False
        End If

        If p.Audio0.File = "" AndAlso p.Audio0.Bitrate <> 0 AndAlso ShowTip(Res("ResAudioBitrateButNoFile")) Then
            g.Highlight(True, cbAudioProfiles0)
            g.Highlight(True, tbAudioFile0)
            Return False
        End If

        If p.Audio1.File = "" AndAlso p.Audio1.Bitrate <> 0 AndAlso ShowTip(Res("ResAudioBitrateButNoFile")) Then
            g.Highlight(True, cbAudioProfiles1)
            g.Highlight(True, tbAudioFile1)
            Return False
        End If

        ' With a vfw codec, each audio file needs either a VirtualDub (VD) or a BS profile string,
        ' otherwise there is no way to process it.
        If p.Codec.Type = "vfw" Then

            If p.Audio0.File <> "" AndAlso p.Audio0.VD = "" AndAlso p.Audio0.BS = "" AndAlso _
                ShowTip(Res("ResSelectAudioProfile")) Then

                g.Highlight(True, cbAudioProfiles0)
                g.Highlight(True, tbAudioFile0)
                Return False
            End If

            If p.Audio1.File <> "" AndAlso p.Audio1.VD = "" AndAlso p.Audio1.BS = "" AndAlso _
                ShowTip(Res("ResSelectAudioProfile")) Then

                g.Highlight(True, cbAudioProfiles1)
                g.Highlight(True, tbAudioFile1)
                Return False
            End If
        End If

        ' A .lst or .vob audio source requires a BS command naming a substream; the check further
        ' down enforces the converse.
        If Filepath.GetExt(p.Audio0.File) = ".lst" OrElse Filepath.GetExt(p.Audio0.File) = ".vob" Then
            If StringHelp.Contains(p.Audio0.BS, "substream") = False AndAlso _
                ShowTip(Res("ResSelectSubstream2")) Then

                g.Highlight(True, cbAudiostream0)
                Return False
            End If
        End If

        If Filepath.GetExt(p.Audio1.File) = ".lst" OrElse Filepath.GetExt(p.Audio1.File) = ".vob" Then
            If StringHelp.Contains(p.Audio1.BS, "substream") = False AndAlso _
                 ShowTip(Res("ResSelectSubstream2")) Then

                g.Highlight(True, cbAudiostream1)
                Return False
            End If
        End If

        ' An .mp3 or .ogg source combined with a lame or ogg encoder in BS would encode
        ' already-compressed audio a second time.
        If Filepath.GetExt(p.Audio0.File) = ".mp3" OrElse Filepath.GetExt(p.Audio0.File) = ".ogg" Then
            If StringHelp.Contains(p.Audio0.BS, "-lame(") OrElse StringHelp.Contains(p.Audio0.BS, "-ogg(") Then
                If ShowTip(Res("ResRecompressAudio")) Then
                    g.Highlight(True, cbAudioProfiles0)
                    g.Highlight(True, tbAudioFile0)
                    Return False
                End If
            End If
        End If

        If Filepath.GetExt(p.Audio1.File) = ".mp3" OrElse Filepath.GetExt(p.Audio1.File) = ".ogg" Then
            If StringHelp.Contains(p.Audio1.BS, "-lame(") OrElse StringHelp.Contains(p.Audio1.BS, "-ogg(") Then
                If ShowTip(Res("ResRecompressAudio")) Then
                    g.Highlight(True, cbAudioProfiles1)
                    g.Highlight(True, tbAudioFile1)
                    Return False
                End If
            End If
        End If

        ' Together with the .lst/.vob check above, a substream is accepted only for a .lst or .vob file.
        If StringHelp.Contains(p.Audio0.BS, "substream") AndAlso _
            Filepath.GetExt(p.Audio0.File) <> ".lst" AndAlso _
            Filepath.GetExt(p.Audio0.File) <> ".vob" AndAlso _
            ShowTip(Res("ResSubstreamButNoVOB")) Then

            g.Highlight(True, tbAudioFile0)
            g.Highlight(True, cbAudiostream0)
            Return False
        End If

        If StringHelp.Contains(p.Audio1.BS, "substream") AndAlso _
            Filepath.GetExt(p.Audio1.File) <> ".lst" AndAlso _
            Filepath.GetExt(p.Audio1.File) <> ".vob" AndAlso _
            ShowTip(Res("ResSubstreamButNoVOB")) Then

            g.Highlight(True, tbAudioFile1)
            g.Highlight(True, cbAudiostream1)
            Return False
        End If

        ' A VD string containing SetCompression is accepted only with a .wav audio file.
        If StringHelp.Contains(p.Audio0.VD, "SetCompression") AndAlso _
            Filepath.GetExt(p.Audio0.File) <> ".wav" AndAlso ShowTip(Res("ResACMNoWav")) Then

            g.Highlight(True, tbAudioFile0)
            g.Highlight(True, cbAudioProfiles0)
            Return False
        End If

        If StringHelp.Contains(p.Audio1.VD, "SetCompression") AndAlso _
            Filepath.GetExt(p.Audio1.File) <> ".wav" AndAlso ShowTip(Res("ResACMNoWav")) Then

            g.Highlight(True, tbAudioFile1)
            g.Highlight(True, cbAudioProfiles1)
            Return False
        End If

        ' This applies only when mkvmerge is off, because with mkvmerge on the target must be .mkv
        ' instead (checked below).
        If p.UseVirtualDub AndAlso Filepath.GetExt(p.TargetPath) <> ".avi" AndAlso _
            p.MkvmergeEnabled = False AndAlso ShowTip(Res("VirtualDub requires a AVI file as target file.")) Then

            g.Highlight(True, tbTarget)
            Return False
        End If

        ' The check compares the pixel count, not the individual sides: 720x576 gives 414720,
        ' which is compared against the maximum and then the minimum.
        If p.Width * p.Height > p.AssistantResolutionMax AndAlso ShowTip(Res("ResResolutionMaximum")) Then
            g.Highlight(True, g.Calculator.tbTargetWidth)
            g.Highlight(True, g.Calculator.tbTargetHeight)
            Return False
        End If

        If p.Width * p.Height < p.AssistantResolutionMin AndAlso ShowTip(Res("ResResolutionMinimum")) Then
            g.Highlight(True, g.Calculator.tbTargetWidth)
            g.Highlight(True, g.Calculator.tbTargetHeight)
            Return False
        End If

        If p.Codec.Type = "vfw" Then
            Dim ar As Double = g.Calculator.GetAspectRatioError()

            ' The aspect ratio error is judged only when a source width is known (greater than 0).
            If p.SourceWidth > 0 Then
                If ar > p.AssistantARErrorMax OrElse ar < p.AssistantARErrorMin Then
                    If ShowTip(Res("ResAssistantAspectRatioError")) Then
                        g.Highlight(True, g.Calculator.lARUsedValue)
                        Return False
                    End If
                End If
            End If

            ' Whether chapters exist decides which settings tip is shown; either tip blocks when
            ' ShowTip returns True.
            If p.Chapters <> "" Then
                If ShowTip(Res("ResSettingsDVD")) Then Return False
            Else
                If ShowTip(Res("ResSettingsDVB")) Then Return False
            End If

            ' A Comresibility greater than 0 means CompTest has stored a measurement; otherwise
            ' the user is asked to run the test.
            If p.Comresibility > 0 Then
                percent = Calc.GetPercent()

                ' The percent from Calc.GetPercent must lie within the min..max range. Example:
                ' with a range of 40..60, 35 triggers the minimum tip and 70 triggers the maximum
                ' tip.
                If percent < p.AssistantCompTestMin Then
                    If ShowTip(Res("ResCompTestMinimum")) Then
                        g.Highlight(True, g.Calculator.tbsize)
                        g.Highlight(True, g.Calculator.tbbitrate)
                        g.Highlight(True, g.Calculator.tbTargetWidth)
                        g.Highlight(True, g.Calculator.tbTargetHeight)
                        g.Highlight(True, g.Calculator.lblpercent)
                        g.Calculator.lblpercent.BackColor = Color.Red
                        Return False
                    End If
                ElseIf percent > p.AssistantCompTestMax Then
                    If ShowTip(Res("ResCompTestMaximum")) Then
                        g.Highlight(True, g.Calculator.tbsize)
                        g.Highlight(True, g.Calculator.tbbitrate)
                        g.Highlight(True, g.Calculator.tbTargetWidth)
                        g.Highlight(True, g.Calculator.tbTargetHeight)
                        g.Calculator.lblpercent.BackColor = Color.Red
                        Return False
                    End If
                End If
            Else
                If ShowTip(Res("ResMakeCompTest")) Then
                    g.Highlight(True, g.Calculator.lblcomp)
                    Return False
                End If
            End If
        End If

        If p.Bitrate > p.AssistantBitrateMax AndAlso ShowTip(Res("The bitrate is very high.")) Then
            g.Highlight(True, g.Calculator.tbbitrate)
            Return False
        End If

        If p.Bitrate < p.AssistantBitrateMin AndAlso ShowTip(Res("The bitrate is very low.")) Then
            g.Highlight(True, g.Calculator.tbbitrate)
            Return False
        End If

        ' File names and BS strings of both tracks are joined and lowercased, so a match anywhere
        ' counts. For example, a BS that writes .aac output triggers the tip even when the source
        ' file is a .wav.
        If p.Container = "avi" Then
            Dim tmp As String = p.Audio0.File + p.Audio0.BS + p.Audio1.File + p.Audio1.BS
            tmp = tmp.ToLower

            If StringHelp.Contains(tmp, ".ogg") OrElse StringHelp.Contains(tmp, ".aac") OrElse StringHelp.Contains(tmp, ".mp4") Then
                If ShowTip(Res("AVI should only be used with AC3 and MP3 CBR.")) Then
                    g.Highlight(True, tbTarget)
                    Return False
                End If
            End If
        End If

        ' Any enabled subtitle needs mkvmerge muxing; the first enabled one reports the conflict.
        If p.MkvmergeEnabled = False AndAlso p.Subtitles.Count > 0 Then
            For Each sr In p.Subtitles
                If sr.Enabled AndAlso ShowTip(GetConflict(Res("Main Dialog") & "/" & Res("Subtitles"), Res("Options") & "/" & Res("Muxing") & "/mkvmerge")) Then Return False
            Next
        End If

        ' The stored rate is a string compared with the current Target.GetRate text. It is empty
        ' until a credits start is chosen, so a mismatch means the frame rate changed after that
        ' choice.
        If p.GetString("CreditsStartFrameRate") <> "" AndAlso p.GetString("CreditsStartFrameRate") <> Target.GetRate.ToString AndAlso _
            ShowTip(Res("Please select the credits start again, the target framerate has changed")) Then
            Return False
        End If

        ' A VD string containing "VirtualDub.stream[" conflicts with VirtualDub unless mkvmerge is
        ' muxing.
        If p.UseVirtualDub AndAlso StringHelp.Contains(p.Audio0.VD, "VirtualDub.stream[") AndAlso _
            p.MkvmergeEnabled = False AndAlso ShowTip(Res("The audio settings are not compatible with VirtualDub.")) Then

            g.Highlight(True, cbAudioProfiles0)
            Return False
        End If

        If p.UseVirtualDub AndAlso StringHelp.Contains(p.Audio1.VD, "VirtualDub.stream[") AndAlso _
            p.MkvmergeEnabled = False AndAlso ShowTip(Res("The audio settings are not compatible with VirtualDub.")) Then

            g.Highlight(True, cbAudioProfiles1)
            Return False
        End If

        If p.MkvmergeEnabled Then
            ' Cutting in the preview changes TargetSeconds away from SourceSeconds, which the
            ' check treats as a conflict with mkvmerge muxing.
            If p.TargetSeconds <> p.SourceSeconds AndAlso ShowTip(GetConflict(Res("Preview") & "/" & Res("Cutting"), Res("Options") & "/" & Res("Muxing") & "/mkvmerge")) Then Return False

            ' "esize(" matches both "Resize(" and "resize(", including names such as
            ' LanczosResize(. This block therefore runs only when the script has no resize call,
            ' and then Target's size must equal the calculated size.
            If StringHelp.Contains(p.AVS, "esize(") = False Then
                ' Target.Compare is reset before Target's width and height are read below.
                Target.Compare = ""

                If Target.GetWidth <> p.Width OrElse Target.GetHeight <> p.Height Then
                    If ShowTip(Res("The target resolution and the calculated resolution are different.")) Then
                        g.Highlight(True, g.Calculator.tbTargetWidth)
                        g.Highlight(True, g.Calculator.tbTargetHeight)
                        Return False
                    End If
                End If
            End If

            If Filepath.GetExt(p.TargetPath) <> ".mkv" AndAlso _
                ShowTip(GetConflict(Res("Options") & "/" & Res("Muxing") & "/mkvmerge", _
                Res("Options") & "/" & Res("General") & "/" & Res("Containerformat"))) Then

                Return False
            End If
        End If

        If p.Mux3ivxMP4 Then
            If p.TargetSeconds <> p.SourceSeconds AndAlso _
                ShowTip(GetConflict(Res("Preview") & "/" & Res("Cutting"), Res("Options") & "/" & Res("Muxing") & "/3ivx MP4")) Then

                Return False
            End If
        End If

        ' A .mp4 target and 3ivx MP4 muxing must go together: either one without the other is
        ' reported as a container conflict.
        If (p.Mux3ivxMP4 = False AndAlso Filepath.GetExt(p.TargetPath) = ".mp4") OrElse _
            (p.Mux3ivxMP4 AndAlso Filepath.GetExt(p.TargetPath) <> ".mp4") Then

            If ShowTip(GetConflict(Res("Options") & "/" & Res("General") & "/" & Res("Containerformat"), _
                Res("Options") & "/" & Res("Muxing") & "/3ivx MP4")) Then

                Return False
            End If
        End If

        ' For a .mp4 target, each audio track must be an .mp4 file, be converted to .mp4 by its BS
        ' command, or be an .ac3 file.
        If p.Audio0.File <> "" AndAlso Filepath.GetExt(p.TargetPath) = ".mp4" AndAlso _
           Filepath.GetExt(p.Audio0.File) <> ".mp4" AndAlso StringHelp.Contains(p.Audio0.BS, ".mp4") = False AndAlso _
           Filepath.GetExt(p.Audio0.File) <> ".ac3" AndAlso _
           ShowTip("Audio files for the MP4 container should either be MP4 or AC3.") Then

            g.Highlight(True, cbAudioProfiles0)
            Return False
        End If

        If p.Audio1.File <> "" AndAlso Filepath.GetExt(p.TargetPath) = ".mp4" AndAlso _
           Filepath.GetExt(p.Audio1.File) <> ".mp4" AndAlso StringHelp.Contains(p.Audio1.BS, ".mp4") = False AndAlso _
           Filepath.GetExt(p.Audio1.File) <> ".ac3" AndAlso _
           ShowTip("Audio files for the MP4 container should either be MP4 or AC3.") Then

            g.Highlight(True, cbAudioProfiles1)
            Return False
        End If

        ' When the audio is or becomes .mp4, its directory-plus-name (compared in lowercase) must
        ' differ from that of a .mp4 target, or both resolve to the same file.
        If Filepath.GetExt(p.Audio0.File) = ".mp4" OrElse StringHelp.Contains(p.Audio0.BS, ".mp4") Then
            If Filepath.GetDirAndName(p.TargetPath).ToLower = Filepath.GetDirAndName(p.Audio0.File).ToLower AndAlso _
                Filepath.GetExt(p.TargetPath) = ".mp4" AndAlso _
                ShowTip(Res("The target file and a audio file have the same file path. Please change the target file name.")) Then

                g.Highlight(True, tbTarget)
                Return False
            End If
        End If

        If Filepath.GetExt(p.Audio1.File) = ".mp4" OrElse StringHelp.Contains(p.Audio1.BS, ".mp4") Then
            If Filepath.GetDirAndName(p.TargetPath).ToLower = Filepath.GetDirAndName(p.Audio1.File).ToLower AndAlso _
                Filepath.GetExt(p.TargetPath) = ".mp4" AndAlso _
                ShowTip(Res("The target file and a audio file have the same file path. Please change the target file name.")) Then

                g.Highlight(True, tbTarget)
                Return False
            End If
        End If

        ' pluginShow starts False, so a plugin tip is shown only if OnAssistant sets it.
        DVXEvents.OnAssistant(pluginShow, pluginTip)

        If pluginShow AndAlso ShowTip(pluginTip) Then Return False

        ' The existing-target check runs last, so it is reported only once all other settings
        ' pass.
        If File.Exists(p.TargetPath) AndAlso ShowTip(Res("ResTargetExists")) Then
            g.Highlight(True, tbTarget)
            Return False
        End If

        bNext.Enabled = True
        lblTip.Text = Res("ResOK")
    End Function

    Sub bAVSHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the AviSynth docs index under the common programs directory.
        ProcessHelp.Start(VBLib.CommonDirs.Programs + "AviSynth 2.5\docs\" + "index.html")
    End Sub

    ''' <summary>
    ''' The delete pass runs before the move pass, and the directory is listed again before moving,
    ''' so deleted files are never moved. Each pattern is matched with Like against the full path,
    ''' so patterns need wildcards such as "*.log".
    ''' </summary>
    Sub Temp()
        Dim sourcefile As String
        Dim deletefile As String
        Dim movefile As String
        Dim targetpath As String
        ' The temp directory takes its name from the source name plus "_Temp/" and sits next to
        ' the source file.
        Dim targetdir As String = Filepath.GetDir(p.Source) + Filepath.GetName(p.Source) + "_Temp/"

        ' The temp directory is created only when there are move patterns and it does not exist
        ' yet.
        If s.TempFilesMove.Count > 0 AndAlso Directory.Exists(targetdir) = False Then
            DirectoryHelp.Create(targetdir)
        End If

        For Each sourcefile In DirectoryHelp.GetFilePaths(Filepath.GetDir(p.Source))
            For Each deletefile In s.TempFilesDelete
                If sourcefile Like deletefile Then
                    FileHelp.Delete(sourcefile)
                End If
            Next
        Next

        For Each sourcefile In DirectoryHelp.GetFilePaths(Filepath.GetDir(p.Source))
            For Each movefile In s.TempFilesMove
                If sourcefile Like movefile Then
                    targetpath = targetdir + Filepath.GetNameAndExt(sourcefile)
                    FileHelp.Move(sourcefile, targetpath)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The project's script cut by its trim and sampled by p.CompTest percent, the frames the
    ''' compressibility check and the test encode encode.
    ''' </summary>
    Function GetSampledScript() As String
        Dim avs As String
        Dim modulus As Integer
        ' Macros are resolved first, and any "Return"/"return" that starts a line is stripped, so
        ' the trim and sampling lines appended after it still take effect.
        avs = g.SolveMacros(p.AVS) + vbCrLf
        avs = StringHelp.FixBreak(avs)
        avs = avs.Replace(vbCrLf + "Return ", vbCrLf)
        avs = avs.Replace(vbCrLf + "return ", vbCrLf)
        avs = avs + GetTrim() + vbCrLf
        ' The sample length is the target frame count divided by 1500, with a minimum of 14.
        ' Example: 5400 s at 25 fps gives 135000 frames, so the length is 90. With CompTest at 5,
        ' SelectRangeEvery(1800,90) keeps 90 of every 1800 frames, that is 5%. CompTest must be
        ' greater than 0.
        modulus = CInt(p.TargetSeconds * Target.GetRate / 1500)
        If modulus < 14 Then modulus = 14
        avs = avs + "SelectRangeEvery(" + CInt((modulus * 100) / p.CompTest).ToString + "," + modulus.ToString + ")" + vbCrLf
        Return avs
    End Function

    Sub CompTest()
        Dim VD As New VDScript
        Dim buffer As Long
        Dim AVIASM As AVIFile
        StringHelp.ToFile(Filepath.GetDir(p.Source) + p.Name + "_Temp.avs", GetSampledScript())
        ' The codec is switched to its comp test settings before its compression values are read
        ' below.
        p.Codec.SetCompTest()
        VD.Open(Filepath.GetDir(p.Source) + p.Name + "_Temp.avs")
        ' Fast recompress with the codec's comp test data encodes the sampled script into
        ' _Temp.avi. The saved .vcf is then run by VirtualDubMod with /s and /x.
        VDScript.video.SetMode(VDScript.VideoMode.FastRecompress)
        VDScript.video.SetCompression(p.Codec.VDMSetCompression, 0)
        VDScript.video.SetCompData(p.Codec.BinaryCompTest)
        VD.Save(Filepath.GetDir(p.Source) + p.Name + "_Temp.avi")
        VD.SaveScript(Filepath.GetDir(p.Source) + p.Name + "_Temp.vcf")
        ProcessHelp.Start(Paths.VirtualDubMod + "/s""" + Filepath.GetDir(p.Source) + p.Name + "_Temp.vcf"" /x", True, s.ProcessPriority)
        ' If the output file never appears, the wait flag is cleared and Comresibility keeps its
        ' previous value.
        If WaitFile(Filepath.GetDir(p.Source) + p.Name + "_Temp.avi", "CompTest failed") = False Then
            WaitForm._IsActiv = False
            Exit Sub
        End If
        ' Bytes times 8 gives the size in bits.
        buffer = FileHelp.GetBytes(Filepath.GetDir(p.Source) + p.Name + "_Temp.avi") * 8
        AVIASM = New AVIFile
        AVIASM.Open(Filepath.GetDir(p.Source) + p.Name + "_Temp.avs")
        ' The frame count is read from the sampled .avs, so it matches the encoded frames.
        ' Example: 96,000,000 bits over 3000 frames at 640x272 (174080 pixels) gives about 0.184
        ' bits per pixel per frame.
        p.Comresibility = buffer / AVIASM.FrameCount / (p.Width * p.Height)
        AVIASM.Close()

        If p.AutoChangeSize Then
            ' The auto size targets the middle of the allowed percent range: 40 and 60 give 50.
            g.Calculator.tbsize.Text = g.GetAutoSize(CInt((p.AssistantCompTestMin + p.AssistantCompTestMax) / 2)).ToString
        End If

        g.Calculator.UpdateControls()
        ' Assistant reruns so the new compressibility is checked against the percent limits at
        ' once.
        Assistant()
        WaitForm._IsActiv = False
    End Sub
End Class
