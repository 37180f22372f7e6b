Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' The steps MainForm.CreateFiles runs on a new source before FindFiles scans its folder: MPEG2
''' demuxing, AVI audio demuxing, subtitle ripping and indexing into a .d2v. Output goes to the
''' demux target folder. A step that replaces the video sets tbSource, which CreateFiles keeps from
''' starting another run meanwhile.
''' </summary>
Public Class Prepare

    ''' <summary>
    ''' MPEG2 captures (MPG, PVA, TS) are demuxed with PVAStrumento or, for the four "X" modes, with
    ''' ProjectX run by Java. X2/X4 want MPEG audio and X3/X4 AC3 audio as WAV, which BeSweet
    ''' decodes afterwards. The video stream written (name.m2v or name.mpv) becomes the source.
    ''' </summary>
    Shared Sub Demux()
        Dim first = GetFirstSourceFile()
        If Not New StringList(".mpg", ".mpeg", ".m2p", ".pva", ".ts").Contains(Filepath.GetExt(first)) Then Exit Sub

        Dim dir = GetTargetDir()
        ' A trailing backslash before the closing quote would escape the quote.
        Dim args = " -o """ & Filepath.TrimSeparator(dir) & """ """ & GetSourceFiles().Join(""" """) & """"

        If p.DemuxPVAStrumento Then
            ProcessHelp.Start("""" & Paths.GetPath("PVAStrumento") & """" & args, True, s.ProcessPriority)
        ElseIf p.DemuxX1 OrElse p.DemuxX2 OrElse p.DemuxX3 OrElse p.DemuxX4 Then
            Dim projectX = Paths.GetPath("ProjectX")
            ProcessHelp.Start("""" & Paths.GetPath("Java") & """ -jar """ & projectX & """" & args, True,
                              s.ProcessPriority, ProcessWindowStyle.Normal, Filepath.GetDir(projectX))

            If p.DemuxX2 OrElse p.DemuxX4 Then DecodeToWav(dir, Filepath.GetName(first) & "*.mp2")
            If p.DemuxX3 OrElse p.DemuxX4 Then DecodeToWav(dir, Filepath.GetName(first) & "*.ac3")
        Else
            Exit Sub
        End If

        For Each ext In {".m2v", ".mpv"}
            Dim video = dir & Filepath.GetName(first) & ext

            If File.Exists(video) Then
                p.SourceFiles.SetRange(New String() {video})
                SetText(g.Main.tbSource, video)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Demuxes (raw stream) or decodes (WAV) the audio of an AVI source with VirtualDubMod. With
    ''' DemuxProcessLater the first pass (source opened) does nothing and Encode runs it again with
    ''' firstPass False; that pass also gives the first track the result when it has no file yet.
    ''' showDialog shows the project options on the Demux page first.
    ''' </summary>
    Shared Sub DemuxAVI(ByVal showDialog As Boolean, ByVal firstPass As Boolean)
        If Filepath.GetExt(p.Source) <> ".avi" Then Exit Sub
        If showDialog Then ShowDemuxDialog()
        If p.DemuxAVIDisabled OrElse Not (p.DemuxAVIDemux OrElse p.DemuxAVIDecode) Then Exit Sub
        If firstPass AndAlso p.DemuxProcessLater Then Exit Sub

        Dim files = GetSourceFiles()
        Dim script As New VDScript
        Dim target = GetTargetDir() & Filepath.GetName(p.Source)

        script.Open(files(0))

        For i = 1 To files.Count - 1
            script.Append(files(i))
        Next

        If p.DemuxAVIDecode Then
            ' Mode 1 is VirtualDub's full processing, which decompresses the audio.
            script.stream(0).SetMode(CType(1, AudioMode))
            target &= ".wav"
            script.SaveWAV(target)
        Else
            target &= GetAVIAudioExt(files(0))
            script.stream(0).Demux(target)
        End If

        script.Close()

        Dim scriptPath = Filepath.GetDirAndName(p.Source) & "_Demux.vcf"
        script.SaveScript(scriptPath)
        ProcessHelp.Start(Paths.GetPath("VirtualDubMod") & "/s""" & scriptPath & """ /x", True, s.ProcessPriority)

        If Not firstPass AndAlso p.Audio0.File = "" AndAlso File.Exists(target) Then
            SetText(g.Main.tbAudioFile0, target)
        End If
    End Sub

    ''' <summary>
    ''' Rips the image subtitles of a DVD source with VSRip from the IFO of its title set
    ''' (VTS_01_1.VOB → VTS_01_0.IFO) into name.idx/name.sub beside the .d2v RunDVD2AVI writes,
    ''' where Muxing looks for them.
    ''' </summary>
    Shared Sub DemuxSubtiles()
        If Not p.DemuxSubtitles OrElse Not IsDVDDecrypterRequired() Then Exit Sub

        Dim first = GetFirstSourceFile()
        Dim ifo = Regex.Replace(Filepath.GetName(first), "_\d+$", "_0").ToLower & ".ifo"

        For Each i In DirectoryHelp.GetFilePaths(Filepath.GetDir(first))
            If Filepath.GetNameAndExt(i).ToLower = ifo Then
                ProcessHelp.Start("""" & Paths.GetPath("VSRip") & """ """ & i & """ """ &
                                  GetTargetDir() & Filepath.GetName(p.Source) & """", True, s.ProcessPriority)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Indexes an MPEG2 source with DGIndex or DVD2AVI into targetdir\name.d2v, which then becomes
    ''' the source (the default script opens %source_file% with MPEG2Source). The input files are
    ''' separated by commas; the project's CommandlineDefinition adds the other switches.
    ''' </summary>
    Shared Sub RunDVD2AVI()
        If Not IsMPEG2(p.Source) OrElse Not (p.DGIndex OrElse p.DVD2AVI) Then Exit Sub

        Dim definition = If(p.DGIndex, p.DGIndexCommandlineDefinition, p.DVD2AVICommandlineDefinition)
        Dim exe = Paths.GetPath(If(p.DGIndex, "DGIndex", "DVD2AVI"))
        Dim output = GetTargetDir() & Filepath.GetName(p.Source)

        ProcessHelp.Start("""" & exe & """ -IF=[" & GetSourceFiles().Join(",") & "] -OF=[" & output & "] " &
                          g.SolveMacros(definition.GetArgs()), True, s.ProcessPriority)

        If File.Exists(output & ".d2v") Then SetText(g.Main.tbSource, output & ".d2v")
    End Sub

    ''' <summary>
    ''' DVD sources (VOB files) are what DVD Decrypter copies from a DVD along with the stream and
    ''' chapter information DVX reads.
    ''' </summary>
    Shared Function IsDVDDecrypterRequired() As Boolean
        Return Filepath.GetExt(GetFirstSourceFile()) = ".vob"
    End Function

    ''' <summary>
    ''' Whether the source files need DVD2AVI or DGIndex.
    ''' </summary>
    Shared Function IsMPEG2Source() As Boolean
        Return IsMPEG2(GetFirstSourceFile())
    End Function

    Private Shared Function IsMPEG2(ByVal path As String) As Boolean
        Return New StringList(".vob", ".mpg", ".mpeg", ".m2p", ".m2v", ".mpv", ".pva", ".ts").Contains(Filepath.GetExt(path))
    End Function

    Private Shared Function GetFirstSourceFile() As String
        If p.SourceFiles.Count > 0 Then Return p.SourceFiles(0)
        Return p.Source
    End Function

    Private Shared Function GetSourceFiles() As StringList
        If p.SourceFiles.Count > 0 Then Return p.SourceFiles
        Return New StringList(p.Source)
    End Function

    ''' <summary>
    ''' p.DemuxTargetDir with macros solved, or the source folder; created when missing. Ends with a
    ''' separator.
    ''' </summary>
    Private Shared Function GetTargetDir() As String
        Dim ret = g.SolveMacros(p.DemuxTargetDir)
        If ret = "" Then ret = Filepath.GetDir(p.Source)
        ret = DirPath.AppendSeparator(ret)
        If Not Directory.Exists(ret) Then DirectoryHelp.Create(ret)
        Return ret
    End Function

    ''' <summary>
    ''' Decodes the files matching pattern in dir to WAV beside them, as MainForm.Decode does.
    ''' </summary>
    Private Shared Sub DecodeToWav(ByVal dir As String, ByVal pattern As String)
        For Each i In DirectoryHelp.GetFilePaths(dir, pattern)
            ProcessHelp.Start(Paths.GetPath("BeSweet") & " -core( -input """ & i & """ -output """ &
                              Filepath.GetDirAndName(i) & ".wav"" -2ch ) -ota( -g max )", True, s.ProcessPriority)
        Next
    End Sub

    ''' <summary>
    ''' Extension for the raw audio stream of an AVI, from the format tag of the first audio stream
    ''' header ("auds" ... "strf"): MP3, MP2 or AC3, otherwise ".raw".
    ''' </summary>
    Private Shared Function GetAVIAudioExt(ByVal path As String) As String
        Dim data(65535) As Byte

        Using fs = File.OpenRead(path)
            fs.Read(data, 0, data.Length)
        End Using

        ' ASCII gives one character per byte, so string positions are byte positions.
        Dim text = System.Text.Encoding.ASCII.GetString(data)
        Dim pos = text.IndexOf("auds")
        If pos > -1 Then pos = text.IndexOf("strf", pos)

        If pos > -1 Then
            ' The chunk size follows "strf"; the WAVEFORMATEX starts with the format tag.
            Select Case BitConverter.ToUInt16(data, pos + 8)
                Case &H55 : Return ".mp3"
                Case &H50 : Return ".mp2"
                Case &H2000 : Return ".ac3"
            End Select
        End If

        Return ".raw"
    End Function

    ''' <summary>
    ''' The steps run on worker threads (CreateFiles, Encode); the text is set on the UI thread.
    ''' </summary>
    Private Shared Sub SetText(ByVal c As Control, ByVal text As String)
        g.Main.Invoke(New MethodInvoker(Sub() c.Text = text))
    End Sub

    ''' <summary>
    ''' Opens the project options on the Demux page (OptionsBaseForm reopens the page remembered
    ''' under "LastControl" and the form name). CreateFiles runs on a worker thread, so the dialog
    ''' is shown on the UI thread.
    ''' </summary>
    Private Shared Sub ShowDemuxDialog()
        If g.Main.InvokeRequired Then
            g.Main.Invoke(New MethodInvoker(AddressOf ShowDemuxDialog))
        Else
            s.SetString("LastControlOptionsForm", Res("Demux"))
            Dim f As New OptionsForm
            f.ShowDialog()
        End If
    End Sub
End Class
