Imports System.Collections.Generic
Imports DVX
Imports DVX.OOP

''' <summary>
''' The encode pipeline, test encode and batch mode, from the program's start with a small
''' source made by ffmpeg (320x240, 25 fps, 10 s, detailed enough for the codec to spend the bitrate)
''' and two AC3 tracks beside it, muxed as they are ("Mux AC3"). Stand-ins run the outside programs.
''' </summary>
Public Class EncodeTests

    Private Shared Dir As String

    ''' <summary>
    ''' Makes the source (name) and the AC3 tracks in a new folder.
    ''' </summary>
    Private Shared Function MakeSource(ByVal name As String) As String
        Dir = DVXApp.NewDir("dvx11-")
        Run("ffmpeg", "-v error -f lavfi -i mandelbrot=size=320x240:rate=25,trim=duration=10 -c:v mpeg4 -q:v 4 """ & Dir & name & """")
        For Each track In {"track1", "track2"}
            Run("ffmpeg", "-v error -f lavfi -i sine=duration=10 -ac 2 -c:a ac3 -b:a 64k """ & Dir & track & ".ac3""")
        Next
        Environment.SetEnvironmentVariable("DVX_STUB_LOG", Dir & "stubs.log")
        Return Dir & name
    End Function

    ''' <summary>
    ''' DVX started with its stand-ins, both tracks on "Mux AC3", the source opened in the source box,
    ''' the target movie.avi beside it and the target size set.
    ''' </summary>
    Private Shared Sub StartWithSource(ByVal sizeMB As Integer, Optional ByVal prepare As Action = Nothing)
        Dim source As String = MakeSource("source.avi")
        If prepare IsNot Nothing Then prepare()
        DVXApp.Start()
        DVXApp.UI(Sub()
                      p.Width = 320
                      p.Height = 240
                      For Each cb In {g.Main.cbAudioProfiles0, g.Main.cbAudioProfiles1}
                          cb.SelectedItem = cb.Items.Cast(Of AudioSettings).First(Function(a) a.Name = "Mux AC3")
                      Next
                  End Sub)
        g.Main.BeginInvoke(New MethodInvoker(Sub() g.Main.tbSource.Text = source))
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() p.SourceFrames > 0 AndAlso Not Application.OpenForms.OfType(Of WaitForm).Any)), 60)
        DVXApp.UI(Sub()
                      g.Main.tbTarget.Text = Dir & "movie.avi"
                      g.Calculator.tbSize.Text = sizeMB.ToString
                  End Sub)
    End Sub

    Private Shared Sub Cleanup()
        Environment.SetEnvironmentVariable("DVX_STUB_LOG", Nothing)
        IO.Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' The stand-ins' paths, as the paths dialog's full search of stubs/ stores them. The filters
    ''' are registered by DVX's own install (regsvr32's stand-in) when the encode checks them.
    ''' </summary>
    Private Shared Sub SetPaths()
        s.WarningWrongPrograms = False
        For Each package As Package In Paths.GetPackages()
            Dim file As String = SourceTests.StandIn(package)
            If file IsNot Nothing Then package.SetPath(file)
        Next
    End Sub

    Friend Shared Function Run(ByVal program As String, ByVal args As String) As String
        Dim info As New ProcessStartInfo(program, args)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using pr As Process = Process.Start(info)
            Dim out As String = pr.StandardOutput.ReadToEnd
            pr.WaitForExit()
            Return out
        End Using
    End Function

    ''' <summary>
    ''' One line per stream of a file: its type and codec, e.g. "audio,ac3"; for video also the FourCC.
    ''' </summary>
    Private Shared Function Streams(ByVal path As String) As String()
        Dim lines = Run("ffprobe", "-v error -show_entries stream=codec_name,codec_type,codec_tag_string -of csv=p=0 """ & path & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Return lines.Select(Function(l) l.Split(","c)).Select(Function(f) f(1) & "," & f(0) & If(f(1) = "video", "," & f(2), "")).ToArray
    End Function

    ''' <summary>
    ''' Sizes of the video packets of a file.
    ''' </summary>
    Private Shared Function VideoPackets(ByVal path As String) As Long()
        Return Run("ffprobe", "-v error -select_streams v:0 -show_entries packet=size -of csv=p=0 """ & path & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) CLng(x.Trim.TrimEnd(","c))).ToArray
    End Function

    Private Shared Function LogText() As String
        Return CStr(DVXApp.UI(Function() Application.OpenForms.OfType(Of LogForm).Single.tbLog.Text))
    End Function

    ''' <summary>
    ''' Next through the assistant's tips, then Start on the confirmation, as the user starts an
    ''' encode; runs during while it encodes and waits until it has ended: it reopens the saved
    ''' project (a new p) and saves the log as shown. Gives the saved log (read then: the program
    ''' writes it once more after reopening the project).
    ''' </summary>
    Private Shared Function Encode(Optional ByVal during As Action = Nothing) As String
        DVXApp.UI(AddressOf SetPaths)
        For i = 1 To 20
            If CStr(DVXApp.UI(Function() g.Main.lblTip.Text)) = Res("ResOK") Then Exit For
            DVXApp.UI(Sub() g.Main.bNext.PerformClick())
        Next
        Dim project As DVXProject = p
        DVXApp.Dialog(Of EncodeConfirmForm)(Sub() g.Main.bNext.PerformClick(), Sub(f) f.bConfirm.PerformClick())
        If during IsNot Nothing Then during()
        Dim log As String = Dir & "movie_DVX.log", saved As String = Nothing
        DVXApp.WaitFor(Function()
                           If p Is project OrElse Not IO.File.Exists(log) Then Return False
                           saved = StringHelp.FixBreak(IO.File.ReadAllText(log))
                           Return saved = LogText()
                       End Function, 120)
        Return saved
    End Function

    <Fact()> Public Sub TwoPassAviHoldsVideoOfTheCalculatedSizeAndBothTracksAndGoesToMP4()
        DVXApp.Run(GetType(EncodeTests), NameOf(TwoPassAviBody))
    End Sub

    Public Shared Sub TwoPassAviBody()
        StartWithSource(1)
        Try
            Dim bitrate As Integer = CInt(DVXApp.UI(Function() p.Bitrate))
            ' The AVI also goes to an MP4 (3ivx muxer).
            DVXApp.UI(Sub() p.Mux3ivxMP4 = True)
            ' While the second pass runs, the log window already shows the steps before it.
            Dim log As String = Encode(Sub()
                                           DVXApp.WaitFor(Function() IO.File.Exists(Dir & "movie_SecondPass.vcf"), 60)
                                           Assert.Contains("---------- Statistic first pass ----------", LogText())
                                           Assert.Contains("---------- VirtualDub script second pass ----------", LogText())
                                       End Sub)

            Dim target As String = Dir & "movie.avi"
            Assert.Equal({"video,mpeg4,XVID", "audio,ac3", "audio,ac3"}, Streams(target))
            Dim expected As Double = bitrate * 1000 / 8 * 10
            Assert.InRange(VideoPackets(target).Sum, expected * 0.95, expected * 1.05)
            For Each header In {"Source", "Target", "First audio file", "Second audio file", "Codec settings first pass", "Statistic first pass", "Statistic second pass"}
                Assert.Contains("---------- " & header & " ----------", log)
            Next
            Assert.Equal({"video,mpeg4,mp4v", "audio,aac", "audio,aac"}, Streams(Dir & "movie.mp4"))
            ' The AviSynth and job scripts are moved out of the way.
            Assert.True(IO.File.Exists(Dir & "source_Temp/movie.avs"))
            Assert.False(IO.File.Exists(Dir & "movie_SecondPass.vcf"))
        Finally
            Cleanup()
        End Try
    End Sub

    ''' <summary>
    ''' A VobSub subtitle (.idx/.sub) with one small picture at 1 s, as VSRip writes it beside the
    ''' source: an MPEG-2 pack with the subpicture unit in private stream 1, padded to 2048 bytes.
    ''' </summary>
    Private Shared Sub WriteVobSub(ByVal path As String)
        Dim rle As Byte() = {0, 1, 0, 1}
        Dim first As Byte() = {0, 0, 0, 0, 1, 3, &H32, &H10, 4, &HFF, &HF0, 5, 0, &HA0, &H11, 0, &HA0, &HB, 6, 0, 4, 0, 6, &HFF}
        Dim last As Byte() = {0, 100, 0, 0, 2, &HFF}
        Dim offset1 As Integer = 4 + rle.Length, offset2 As Integer = offset1 + first.Length
        first(2) = CByte(offset2 >> 8) : first(3) = CByte(offset2 And 255)
        last(2) = first(2) : last(3) = first(3)
        Dim spu As New List(Of Byte)({0, CByte(offset2 + last.Length), 0, CByte(offset1)})
        spu.AddRange(rle) : spu.AddRange(first) : spu.AddRange(last)
        Dim pts As Long = 90000
        Dim pes As New List(Of Byte)({&H81, &H80, 5, CByte(&H21 Or ((pts >> 29) And &HE)), CByte((pts >> 22) And 255),
                                      CByte(1 Or ((pts >> 14) And &HFE)), CByte((pts >> 7) And 255), CByte(1 Or ((pts << 1) And &HFE)), &H20})
        pes.AddRange(spu)
        Dim pack As New List(Of Byte)({0, 0, 1, &HBA, &H44, 0, 4, 0, 4, 1, 1, &H89, &HC3, &HF8, 0, 0, 1, &HBD, 0, CByte(pes.Count)})
        pack.AddRange(pes)
        Dim pad As Integer = 2048 - pack.Count - 6
        pack.AddRange({0, 0, 1, &HBE, CByte(pad >> 8), CByte(pad And 255)})
        pack.AddRange(Enumerable.Repeat(CByte(255), pad))
        IO.File.WriteAllBytes(path & ".sub", pack.ToArray)
        IO.File.WriteAllText(path & ".idx", "# VobSub index file, v7 (do not modify this line!)" & vbLf & "size: 320x240" & vbLf &
                             "palette: " & String.Join(", ", {"000000", "ffffff", "808080"}.Concat(Enumerable.Repeat("000000", 13))) & vbLf & vbLf &
                             "id: en, index: 0" & vbLf & "timestamp: 00:00:01:000, filepos: 000000000" & vbLf)
    End Sub

    <Fact()> Public Sub MkvmergeMuxesVideoAudioTheTickedSubtitleAndChapters()
        DVXApp.Run(GetType(EncodeTests), NameOf(MkvmergeBody))
    End Sub

    Public Shared Sub MkvmergeBody()
        StartWithSource(1, Sub()
                               WriteVobSub(Dir & "source")
                               IO.File.WriteAllText(Dir & "source - Stream Information.txt", "0x20 - Subtitle - English - [SubPicture 01: Normal]" & vbCrLf)
                               IO.File.WriteAllText(Dir & "source - Chapter Information - OGG.txt", String.Join(vbCrLf,
                                   "CHAPTER01=00:00:00.000", "CHAPTER01NAME=Start", "CHAPTER02=00:00:05.000", "CHAPTER02NAME=Middle", ""))
                           End Sub)
        Try
            DVXApp.UI(Sub()
                          g.Main.tbTarget.Text = Dir & "movie.mkv"
                          p.MkvmergeEnabled = True
                          p.MkvmergeDesiredAR = True
                          ' The second track as HE-AAC, which mkvmerge is told is SBR.
                          g.Main.cbAudioProfiles1.SelectedItem = g.Main.cbAudioProfiles1.Items.Cast(Of AudioSettings).First(Function(a) a.Name = "AAC HE 80 KBit/s")
                          p.MkvmergeHeAAC = True
                          ' The tick in the subtitle list.
                          DirectCast(p.Subtitles(0), Subtitle).Enabled = True
                      End Sub)
            Dim log As String = Encode()

            Assert.Equal({"video,mpeg4,XVID", "audio,ac3", "audio,aac", "subtitle,dvd_subtitle"}, Streams(Dir & "movie.mkv"))
            ' The tracks' languages (both tracks' is English here).
            Assert.Equal("eng eng eng", Run("ffprobe", "-v error -show_entries stream_tags=language -of csv=p=0 -select_streams a """ & Dir & "movie.mkv""").Trim.Replace(vbLf, " ") & " " &
                                        Run("ffprobe", "-v error -show_entries stream_tags=language -of csv=p=0 -select_streams s """ & Dir & "movie.mkv""").Trim)
            Assert.Contains("---------- mkvmerge ----------", log)
            ' The aspect ratio asked for (1.33, the resize gives 1.32), the chapters and the title.
            Dim info As String = Run("ffprobe", "-v error -show_entries format_tags=title:chapter=start_time:chapter_tags=title:stream=display_aspect_ratio -of compact """ & Dir & "movie.mkv""")
            Assert.Contains("stream|display_aspect_ratio=133:100", info)
            Assert.Contains("chapter|start_time=0.000000|tag:title=Start", info)
            Assert.Contains("chapter|start_time=5.000000|tag:title=Middle", info)
            Assert.Contains("format|tag:title=movie", info)
        Finally
            Cleanup()
        End Try
    End Sub

    <Fact()> Public Sub SplitPartsAreEachImagedAndBurnt()
        DVXApp.Run(GetType(EncodeTests), NameOf(SplitBody))
    End Sub

    Public Shared Sub SplitBody()
        StartWithSource(3)
        Try
            ' Split at 2 MB, XCD image and the default burner line, with the drive Settings > Extras found.
            DVXApp.UI(Sub()
                          p.Split = True
                          p.CDSize = 2
                          p.XCD = True
                          p.BurnerCL = s.LastBurnCommandlines(0)
                          ' A key frame each second (XviD's settings), where the parts can be cut.
                          p.Codec.SetStatic("max_key_interval", 25)
                          s.CDDrive = "0,1,0: DVX, stand-in burner, 1.0"
                          s.CDDriver = "generic-mmc"
                      End Sub)
            Encode()

            Assert.False(IO.File.Exists(Dir & "movie.avi"))
            Assert.False(IO.File.Exists(Dir & "movie.02.avi"))
            Dim burnt As String = IO.File.ReadAllText(Dir & "stubs.log")
            For Each part In {"movie.00", "movie.01"}
                Dim video As Byte() = IO.File.ReadAllBytes(Dir & part & ".avi")
                Assert.Equal("video,mpeg4,XVID", Streams(Dir & part & ".avi")(0))
                ' The image holds the part in Form 2 sectors: 2324 bytes of it each, after the subheader.
                Dim image As Byte() = IO.File.ReadAllBytes(Dir & part & ".bin")
                Assert.Equal(CLng(Math.Ceiling(video.Length / 2324)) * 2336, image.LongLength)
                Assert.Equal(video.Take(2324), image.Skip(8).Take(2324))
                Assert.Contains("DATAFILE """ & part & ".bin""", IO.File.ReadAllText(Dir & part & ".toc"))
                Assert.Contains("would write " & Dir & part & ".toc [" & Dir & part & ".bin (" & image.Length & " bytes)] with --device 0,1,0 --driver generic-mmc --overburn --eject", burnt)
            Next
        Finally
            Cleanup()
        End Try
    End Sub

    <Fact()> Public Sub TestEncodeMakesAShortTestFileOfTheSettings()
        DVXApp.Run(GetType(EncodeTests), NameOf(TestEncodeBody))
    End Sub

    Public Shared Sub TestEncodeBody()
        StartWithSource(1)
        Try
            Dim bitrate As Integer = CInt(DVXApp.UI(Function() p.Bitrate))
            DVXApp.UI(AddressOf SetPaths)
            CodecTests.Click(AddressOf CodecTests.MainMenu, Res("Test Encode"))
            Dim test As String = Dir & "movie_Test.avi"
            DVXApp.WaitFor(Function() IO.File.Exists(test) AndAlso CodecTests.Idle(), 60)

            ' The sampled frames of the compressibility check (14 of 250) at the target size.
            Assert.Equal({"video,mpeg4,XVID"}, Streams(test))
            Assert.Equal("528,400", Run("ffprobe", "-v error -show_entries stream=width,height -of csv=p=0 """ & test & """").Trim)
            Assert.Equal("14", Run("ffprobe", "-v error -show_entries stream=nb_frames -of csv=p=0 """ & test & """").Trim)
            ' The codec's size is for these frames at the project's bitrate (the whole movie's size
            ' would give some 8 times that); with 14 frames, one a key frame, XviD gets near it.
            Assert.InRange(VideoPackets(test).Sum * 8 / (14 / 25) / 1000, bitrate * 0.5, bitrate * 2.5)
            Assert.Equal(0, CInt(DVXApp.UI(Function() p.CreditsStart)))
        Finally
            Cleanup()
        End Try
    End Sub

    <Fact()> Public Sub PassWithoutOutputFileEndsTheEncodeWithTheLog()
        DVXApp.Run(GetType(EncodeTests), NameOf(MissingOutputBody))
    End Sub

    Public Shared Sub MissingOutputBody()
        StartWithSource(1)
        Try
            ' The source is gone when the encoder opens it, so no pass writes its file.
            IO.File.Delete(Dir & "source.avi")
            Dim log As String = Encode()

            Assert.False(IO.File.Exists(Dir & "movie.avi"))
            Assert.Matches("---------- Statistic second pass ----------\s+(.+\s+)*?Size: 0 MB", log)
            Assert.True(CBool(DVXApp.UI(Function() g.Main.Visible AndAlso g.Calculator.Visible)))
        Finally
            Cleanup()
        End Try
    End Sub

    <Fact()> Public Sub JobScriptWritesCharactersBeyondLatin1AsUTF8Bytes()
        Dim path As String = IO.Path.GetTempFileName
        Try
            Dim script As New VDScript
            script.Open("/tmp/€.avs")
            script.SaveScript(path)
            Assert.StartsWith("VirtualDub.Open(""/tmp/\xe2\x82\xac.avs""", IO.File.ReadAllText(path))
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact()> Public Sub CommandLineSourceIsEncodedWithoutAClick()
        DVXApp.Run(GetType(EncodeTests), NameOf(CommandLineBody))
    End Sub

    Public Shared Sub CommandLineBody()
        Dim source As String = MakeSource("source.mkv")
        Try
            ' The paths and a standard project with a small target, left with File > Exit.
            DVXApp.Start()
            DVXApp.UI(Sub()
                          SetPaths()
                          p.Width = 320
                          p.Height = 240
                          For Each cb In {g.Main.cbAudioProfiles0, g.Main.cbAudioProfiles1}
                              cb.SelectedItem = cb.Items.Cast(Of AudioSettings).First(Function(a) a.Name = "Mux AC3")
                          Next
                          g.Calculator.tbSize.Text = "1"
                          g.Main.SaveProfile(Paths.SettingsDir.Path & "Standard.dvx")
                      End Sub)
            DVXApp.ExitProgram()

            Dim dvx As Process = DVXApp.StartProcess("/s """ & source & """")
            Try
                Assert.True(dvx.WaitForExit(90000), "DVX did not end.")
            Finally
                If Not dvx.HasExited Then dvx.Kill()
            End Try
            Assert.Equal({"video,mpeg4,XVID", "audio,ac3", "audio,ac3"}, Streams(Dir & "source.avi"))
            Assert.True(IO.File.Exists(Dir & "source_DVX.log"))
            ' Batch mode ends in standby, which the stand-in only records, after the encode.
            Dim stubs As String = IO.File.ReadAllText(Dir & "stubs.log")
            Assert.Contains("SetSuspendState would put the computer into standby", stubs)
            Assert.True(stubs.IndexOf("SetSuspendState") > stubs.LastIndexOf("VirtualDubMod"), stubs)
        Finally
            Cleanup()
        End Try
    End Sub

End Class
