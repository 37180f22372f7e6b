Imports System.Diagnostics
Imports DVX

''' <summary>
''' Opening and preparing a source: index and demux through the stand-ins in
''' stubs/programs, the AviSynth scripts read by the avifil32 stand-in, audio tracks, subtitles.
''' </summary>
Public Class SourceTests
    ''' <summary>
    ''' Built by plain concatenation, so DVXApp.Root must already end in a path separator for the
    ''' stubs/ folder to resolve.
    ''' </summary>
    Shared ReadOnly Stubs As String = DVXApp.Root & "stubs/"

    ''' <summary>
    ''' The test only hands the class and the body's name to DVXApp.Run; NameOf keeps that name in
    ''' step if the body is renamed.
    ''' </summary>
    <Fact()> Public Sub MPEG2SourceIsIndexedDemuxedMeasuredAndCropped()
        DVXApp.Run(GetType(SourceTests), NameOf(MPEG2Body))
    End Sub

    ''' <summary>
    ''' Builds a letterboxed MPEG-2 stream and has DVD2AVI index and demux it. Then it checks the
    ''' source and target fields, the audio file names and delay, the size, the length, the frame
    ''' count and the crop.
    ''' </summary>
    Public Shared Sub MPEG2Body()
        ' Every path below is built as dir & name, so the folder NewDir returns is used as ending
        ' in a separator.
        Dim dir = DVXApp.NewDir("dvx-source-")
        ' Letterboxed 320x240 (picture 320x176), an MP2 track and an AC3 track 0.2 s late.
        DVXApp.FFmpeg("-f lavfi -i testsrc2=size=320x176:rate=25:duration=2,pad=320:240:0:32 -f lavfi -i sine=d=2 " &
               "-itsoffset 0.2 -f lavfi -i sine=f=880:d=2 -map 0 -map 1 -map 2 -c:v mpeg2video -c:a:0 mp2 -c:a:1 ac3 " &
               "-f vob """ & dir & "movie.mpg""")
        ' Start must come before Locate and every DVXApp.UI block, since those reach g, p and s of
        ' the running program.
        DVXApp.Start()
        ' Only DVD2AVI is added to the base packages, so the drop is prepared through DVD2AVI
        ' alone.
        Locate("DVD2AVI")
        ' These settings are made before the drop so that they are in force while the source is
        ' prepared.
        DVXApp.UI(Sub()
                      ' Demux All Tracks, and a profile for the second track, which FindFiles fills only then.
                      For Each i As CommandlineSwitch In p.DVD2AVICommandlineDefinition.Switches
                          ' The switch is found by its Name, and the whole switch text, prefix
                          ' included, is stored as its Value.
                          If i.Name = "Output Method" Then i.Value = "-OM=2"
                      Next
                      ' If the profile name were absent, FindStringExact would return -1, which
                      ' leaves the combo with no selection instead of failing here.
                      Dim profiles = DVXApp.Ctl(Of ComboBox)(g.Main, "cbAudioProfiles1")
                      profiles.SelectedIndex = profiles.FindStringExact("MP3 CBR 160 KBit/s")
                  End Sub)
        ' Drop returns only once preparation has finished, so every assertion below reads final
        ' results.
        Drop(dir & "movie.mpg")

        DVXApp.UI(Sub()
                      ' The source field shows the index file DVD2AVI wrote, while SourceFiles
                      ' still holds the dropped .mpg.
                      Assert.Equal(dir & "movie.d2v", DVXApp.Ctl(Of TextBox)(g.Main, "tbSource").Text)
                      Assert.Equal({dir & "movie.mpg"}, p.SourceFiles.ToArray)
                      ' The target takes the source's folder and base name with an .avi extension.
                      Assert.Equal(dir & "movie.avi", DVXApp.Ctl(Of TextBox)(g.Main, "tbTarget").Text)
                      ' Which slot gets which track is not fixed, so sorting by extension puts
                      ' .ac3 at index 0 and .mp2 at index 1.
                      Dim audio = {p.Audio0, p.Audio1}.OrderBy(Function(a) Path.GetExtension(a.File)).ToArray
                      ' The 0.2 s itsoffset gives a delay of 190 to 199 ms in the name. T02 is the
                      ' second audio track, the AC3 one.
                      Assert.Matches("movie T02 DELAY 19\dms\.ac3$", audio(0).File)
                      ' The MP2 track had no offset, so any delay is accepted here, including a
                      ' negative one.
                      Assert.Matches("movie T01 DELAY -?\d+ms\.mp2$", audio(1).File)
                      Assert.InRange(audio(0).Skew, 190, 199)
                      ' Width and height are those of the full padded frame, before any crop.
                      Assert.Equal("320", DVXApp.Ctl(Of Label)(g.Calculator, "lblSourceWidth").Text)
                      Assert.Equal("240", DVXApp.Ctl(Of Label)(g.Calculator, "lblSourceHeigth").Text)
                      ' A 2-second clip shows as m:ss, which gives 0:02.
                      Assert.Equal("0:02", DVXApp.Ctl(Of Label)(g.Calculator, "lbSourceLength").Text)
                      ' 2 s at 25 fps gives 50 frames.
                      Assert.Equal(50, p.SourceFrames)
                      ' pad=320:240:0:32 puts 32 lines above the 176-line picture, which leaves
                      ' 240 − 176 − 32 = 32 below it, so each side crops 32.
                      Assert.Equal({32, 32}, {p.CropTop, p.CropBottom})

                      ' A name that is all delay, typed without a folder, gives it too.
                      g.Main.tbAudioFile0.Text = "120ms.ac3"
                      ' Skew is read straight after the assignment in the same UI call, so it is
                      ' expected to be updated while the text change is handled.
                      Assert.Equal(120, CInt(p.Audio0.Skew))
                  End Sub)
    End Sub

    <Fact()> Public Sub CaptureIsDemuxedByProjectXThenIndexed()
        DVXApp.Run(GetType(SourceTests), NameOf(ProjectXBody))
    End Sub

    ''' <summary>
    ''' Here the capture is split by ProjectX first, and the elementary video it writes is then
    ''' indexed by DVD2AVI.
    ''' </summary>
    Public Shared Sub ProjectXBody()
        Dim dir = DVXApp.NewDir("dvx-source-")
        DVXApp.FFmpeg("-f lavfi -i testsrc2=size=192x144:rate=25:duration=2 -f lavfi -i sine=d=2 -f lavfi -i sine=f=880:d=2 " &
               "-map 0 -map 1 -map 2 -c:v mpeg2video -c:a:0 mp2 -c:a:1 ac3 -f vob """ & dir & "capture.mpg""")
        DVXApp.Start()
        ' All three packages are located because this path uses ProjectX and DVD2AVI in turn.
        Locate("Java", "ProjectX", "DVD2AVI")
        DVXApp.UI(Sub()
                      ' This selects ProjectX demuxing for the capture that is dropped next.
                      p.DemuxX1 = True
                      Dim profiles = DVXApp.Ctl(Of ComboBox)(g.Main, "cbAudioProfiles1")
                      profiles.SelectedIndex = profiles.FindStringExact("Mux AC3")
                  End Sub)
        Drop(dir & "capture.mpg")

        DVXApp.UI(Sub()
                      ' SourceFiles now holds the demuxed .m2v, not the .mpg that was dropped.
                      Assert.Equal({dir & "capture.m2v"}, p.SourceFiles.ToArray)
                      Assert.Equal(dir & "capture.d2v", DVXApp.Ctl(Of TextBox)(g.Main, "tbSource").Text)
                      ' With an ordinal sort, '-' (0x2D) comes before '.' (0x2E), so
                      ' capture-02.ac3 sorts ahead of capture.mp2 whichever slot holds it.
                      Assert.Equal({dir & "capture-02.ac3", dir & "capture.mp2"}, {p.Audio0.File, p.Audio1.File}.OrderBy(Function(i) i, StringComparer.Ordinal))
                      Assert.Equal(50, p.SourceFrames)
                  End Sub)
    End Sub

    <Fact()> Public Sub D2VFileOpensTheVOBSetItLists()
        DVXApp.Run(GetType(SourceTests), NameOf(D2VBody))
    End Sub

    ''' <summary>
    ''' Two one-second VOBs of 25 frames each are tied together only through a hand-written .d2v.
    ''' </summary>
    Public Shared Sub D2VBody()
        Dim dir = DVXApp.NewDir("dvx-source-")
        ' The loop runs with i equal to 1 and then 2, writing VTS_01_1.VOB and VTS_01_2.VOB.
        For Each i In {1, 2}
            DVXApp.FFmpeg("-f lavfi -i testsrc2=size=192x144:rate=25:duration=1 -c:v mpeg2video -f vob """ & dir & "VTS_01_" & i & ".VOB""")
        Next
        ' As DVD2AVI writes it: a count, then the files one a line.
        IO.File.WriteAllText(dir & "movie.d2v", "DVD2AVIProjectFile" & vbCrLf & "2" & vbCrLf & dir & "VTS_01_1.VOB" & vbCrLf &
                             dir & "VTS_01_2.VOB" & vbCrLf & vbCrLf & "Stream_Type=1" & vbCrLf)
        DVXApp.Start()
        Locate()
        ' Cross-thread control access throws, as under a debugger.
        Control.CheckForIllegalCrossThreadCalls = True
        ' The drop comes after the flag is set, so any control touched from a worker thread while
        ' preparing fails the test.
        Drop(dir & "movie.d2v")

        DVXApp.UI(Sub()
                      ' The files are expected in the order the .d2v lists them.
                      Assert.Equal({dir & "VTS_01_1.VOB", dir & "VTS_01_2.VOB"}, p.SourceFiles.ToArray)
                      Assert.Equal(dir & "movie.d2v", DVXApp.Ctl(Of TextBox)(g.Main, "tbSource").Text)
                      ' 25 + 25 = 50 frames across both files.
                      Assert.Equal(50, p.SourceFrames)
                      Assert.Equal("192", DVXApp.Ctl(Of Label)(g.Calculator, "lblSourceWidth").Text)
                  End Sub)
    End Sub

    <Fact()> Public Sub AVISourceGetsItsAudioDemuxed()
        DVXApp.Run(GetType(SourceTests), NameOf(AVIBody))
    End Sub

    ''' <summary>
    ''' This builds an MPEG-4 AVI with an MP3 track and turns AVI demuxing on before the drop.
    ''' </summary>
    Public Shared Sub AVIBody()
        Dim dir = DVXApp.NewDir("dvx-source-")
        DVXApp.FFmpeg("-f lavfi -i testsrc2=size=192x144:rate=25:duration=2 -f lavfi -i sine=d=2 -c:v mpeg4 -c:a libmp3lame """ & dir & "clip.avi""")
        DVXApp.Start()
        Locate()
        DVXApp.UI(Sub()
                      ' Both flags are set together and before the drop, so preparation sees AVI
                      ' demux as enabled.
                      p.DemuxAVIDisabled = False
                      p.DemuxAVIDemux = True
                  End Sub)
        Drop(dir & "clip.avi")

        DVXApp.UI(Sub()
                      ' An AVI is opened directly, so the source field keeps the .avi and no index
                      ' file is shown.
                      Assert.Equal(dir & "clip.avi", DVXApp.Ctl(Of TextBox)(g.Main, "tbSource").Text)
                      ' The demuxed track lands beside the AVI, named after it, with an .mp3
                      ' extension.
                      Assert.Equal(dir & "clip.mp3", p.Audio0.File)
                      ' A size above 1000 bytes shows that audio was written, not just an empty
                      ' file.
                      Assert.True(New FileInfo(dir & "clip.mp3").Length > 1000)
                      Assert.Equal("192", DVXApp.Ctl(Of Label)(g.Calculator, "lblSourceWidth").Text)
                      Assert.Equal("0:02", DVXApp.Ctl(Of Label)(g.Calculator, "lbSourceLength").Text)
                      ' The frame has no padding, so nothing is cropped.
                      Assert.Equal({0, 0}, {p.CropTop, p.CropBottom})
                  End Sub)
    End Sub

    <Fact()> Public Sub UnreadableSourceShowsTheAviSynthErrorAndGoesBackToTheStandardProject()
        DVXApp.Run(GetType(SourceTests), NameOf(UnreadableBody))
    End Sub

    Public Shared Sub UnreadableBody()
        Dim dir = DVXApp.NewDir("dvx-source-")
        ' New Byte(9999) holds 10,000 zero bytes, which makes a file with an .avi name but no
        ' readable content.
        IO.File.WriteAllBytes(dir & "broken.avi", New Byte(9999) {})
        DVXApp.Start()
        Locate()
        ' StartDrop is used instead of Drop because the error box must be answered while
        ' preparation is still under way, and Drop would block until it ends.
        Dim r = StartDrop(dir & "broken.avi")

        ' The box titled DVX Error is answered with OK, and the value AnswerMessageBox returns is
        ' expected to be AviSynth Error.
        Assert.Equal("AviSynth Error", DVXApp.AnswerMessageBox(DialogResult.OK, "DVX Error"))
        Dim preview As PreviewForm = Nothing
        ' This polls until a PreviewForm is open. The lambda stores the form in preview as a side
        ' effect.
        DVXApp.WaitFor(Function()
                           preview = Application.OpenForms.OfType(Of PreviewForm).FirstOrDefault
                           Return preview IsNot Nothing
                       End Function)
        ' The preview shows AviSynth's message as its picture.
        Assert.Equal(New Drawing.Size(640, 64), preview.mMovie.Size)
        ' Close runs on the preview's own thread through Invoke. Only after the preview closes is
        ' the wait for Prepared expected to succeed.
        preview.Invoke(New MethodInvoker(AddressOf preview.Close))
        DVXApp.WaitFor(Function() Prepared(r))

        DVXApp.UI(Sub()
                      ' Source, source field and width are all back to empty or zero after the
                      ' failure.
                      Assert.Equal("", p.Source)
                      Assert.Equal("", DVXApp.Ctl(Of TextBox)(g.Main, "tbSource").Text)
                      Assert.Equal(0, p.SourceWidth)
                  End Sub)
    End Sub

    <Fact()> Public Sub PickedLanguageAndTickedMovedSubtitleAreSavedInTheProject()
        DVXApp.Run(GetType(SourceTests), NameOf(LanguageAndSubtitlesBody))
    End Sub

    ''' <summary>
    ''' A subtitle list is offered only through the stream information text written beside the AVI.
    ''' </summary>
    Public Shared Sub LanguageAndSubtitlesBody()
        Dim dir = DVXApp.NewDir("dvx-source-")
        DVXApp.FFmpeg("-f lavfi -i testsrc2=size=192x144:rate=25:duration=2 -c:v mpeg4 """ & dir & "clip.avi""")
        ' What DVD Decrypter writes beside the files it copies.
        IO.File.WriteAllText(dir & "VTS_01 - Stream Information.txt",
            "0xE0 - Video - MPEG-2 - 720x576 (PAL) - 16:9 " & vbCrLf &
            "0x20 - Subtitle - English - [SubPicture 01: Normal]" & vbCrLf &
            "0x21 - Subtitle - German - [SubPicture 02: Normal]" & vbCrLf)
        DVXApp.Start()
        Locate()
        Drop(dir & "clip.avi")

        DVXApp.UI(Sub()
                      Dim language = DVXApp.Ctl(Of ComboBox)(g.Main, "cbLanguage1")
                      ' cbLanguage1 is the second track's language, which is checked later through
                      ' p.Audio1.Language.
                      language.SelectedIndex = language.FindStringExact("German")
                      Dim list = DVXApp.Ctl(Of CheckedListBox)(g.Main, "clbSubtitles")
                      ' Each item is the language plus the text after the colon in the brackets,
                      ' so "[SubPicture 02: Normal]" becomes "German - Normal".
                      Assert.Equal({"English - Normal", "German - Normal"}, list.Items.Cast(Of Object).Select(Function(i) i.ToString))
                      ' German at row 1 is ticked and selected, and then the first context menu
                      ' entry is expected to move it to the top.
                      list.SetItemChecked(1, True)
                      list.SelectedIndex = 1
                      list.ContextMenu.MenuItems(0).PerformClick()
                      g.Main.SaveProfile(dir & "clip.dvx")
                      ' The Standard project has no subtitles, so count 0 proves the list was
                      ' cleared before the saved project is reopened.
                      g.Main.OpenProfile(Paths.SettingsDir.Path & "Standard.dvx")
                      Assert.Equal(0, p.Subtitles.Count)
                      g.Main.OpenProfile(dir & "clip.dvx")

                      Assert.Equal("German", p.Audio1.Language.Name)
                      Assert.Equal("German", language.Text)
                      Dim subtitles = p.Subtitles.Cast(Of Subtitle).ToArray
                      Assert.Equal({"German - Normal", "English - Normal"}, subtitles.Select(Function(i) i.Name))
                      ' After the reordering, each subtitle keeps its original Number: German
                      ' stays 1 and English stays 0.
                      Assert.Equal({1, 0}, subtitles.Select(Function(i) i.Number))
                      Assert.Equal({True, False}, subtitles.Select(Function(i) i.Enabled))
                      ' After the reload, the ticked German entry sits in row 0.
                      Assert.Equal({0}, list.CheckedIndices.Cast(Of Integer))
                  End Sub)
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Gives the packages the stand-ins' paths, as the Paths dialog's full search of stubs/ stores
    ''' them, besides those every project needs: AviSynth with MPEG2Dec3 and AutoCrop, VirtualDubMod,
    ''' the help and the XviD codec.
    ''' </summary>
    Shared Sub Locate(ByVal ParamArray packages As String())
        ' Runs on the program's UI thread, like every change to s and the packages here.
        DVXApp.UI(Sub()
                      s.WarningWrongPrograms = False

                      ' The six base names always come first, and any names passed in are appended
                      ' after them.
                      For Each name In {"AviSynth", "MPEG2Dec3", "AutoCrop", "VirtualDubMod", "DVX Help", "XviD"}.Concat(packages)
                          Dim package = Paths.GetPackage(name)
                          ' StandIn can return Nothing, and SetPath is given that value unchanged.
                          package.SetPath(StandIn(package))
                      Next
                  End Sub)
    End Sub

    ''' <summary>
    ''' The package's file in stubs/ (Nothing when there is none), as a full search there finds it.
    ''' </summary>
    Shared Function StandIn(ByVal package As Package) As String
        ' Filename is used as the search pattern across all subfolders. The first match in
        ' GetFiles order wins.
        Return IO.Directory.GetFiles(Stubs, package.Filename, IO.SearchOption.AllDirectories).FirstOrDefault
    End Function

    ''' <summary>
    ''' Drops the file on the main window and waits until the source is prepared.
    ''' </summary>
    Shared Sub Drop(ByVal file As String)
        Dim r = StartDrop(file)
        ' Drop passes 60 as the wait limit, where the unreadable-source test uses WaitFor's
        ' default.
        DVXApp.WaitFor(Function() Prepared(r), 60)
    End Sub

    Shared Function StartDrop(ByVal file As String) As IAsyncResult
        ' The data carries a single path in FileDrop format, as a drag from the shell would.
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        ' BeginInvoke returns at once, and the handler then runs on the UI thread with a made-up
        ' drag at key state 0 and position 0,0. The returned result completes when the handler
        ' returns.
        Return g.Main.BeginInvoke(New MethodInvoker(Sub() g.Main.FormMain_DragDrop(g.Main, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))))
    End Function

    ''' <summary>
    ''' The modal wait window has closed and CreateFiles has ended.
    ''' </summary>
    Shared Function Prepared(ByVal drop As IAsyncResult) As Boolean
        ' Both conditions must hold: the drop handler has returned and _Block_tbSource_TextChanged
        ' is False again.
        Return drop.IsCompleted AndAlso Not g.Main._Block_tbSource_TextChanged
    End Function
#End Region
End Class
