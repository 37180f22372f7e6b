Imports System.Diagnostics
Imports System.Reflection
Imports DVX
Imports DVX.OOP

''' <summary>
''' Audio: AudioForm options and profiles, converting the tracks now, decoding, the batch text.
''' The tracks are a WAV and an AC3 file made by ffmpeg, beside a 4 s AVI that stands for the
''' source (p.Source, its script and length, as loading a source sets them).
''' </summary>
Public Class AudioTests

    Const Seconds As Integer = 4
    Shared Dir As String

    ''' <summary>
    ''' DVX started with BeSweet's stand-in found, a 4 s source and the two tracks chosen.
    ''' </summary>
    Shared Sub StartWithTracks(ByVal wav As String, ByVal ac3 As String)
        Dir = DVXApp.NewDir("dvx-audio-")
        DVXApp.FFmpeg("-f lavfi -i anoisesrc=d=4:c=pink:r=44100:a=0.3 -ac 2 """ & Dir & "a.wav""")
        DVXApp.FFmpeg("-f lavfi -i anoisesrc=d=4:c=pink:r=48000:a=0.3 -ac 2 -c:a ac3 -b:a 192k """ & Dir & "b.ac3""")
        DVXApp.FFmpeg("-f lavfi -i testsrc=d=4:s=64x48:r=25 -c:v mpeg4 """ & Dir & "v.avi""")
        DVXApp.Start()
        DVXApp.UI(Sub()
                      Paths.GetPackage("BeSweet").SetPath(DVXApp.Root & "stubs/programs/BeSweet.exe")
                      p.Source = Dir & "v.avi"
                      p.Name = "v"
                      p.AVS = "#Source" & vbCrLf & "AVISource(""" & Dir & "v.avi"")" & vbCrLf & "#End Source"
                      p.SourceSeconds = Seconds
                      g.Main.tbAudioFile0.Text = If(wav = "", "", Dir & wav)
                      g.Main.tbAudioFile1.Text = If(ac3 = "", "", Dir & ac3)
                  End Sub)
    End Sub

    ''' <summary>
    ''' Opens "Advanced..." of a track, runs act on the dialog and waits until it is closed.
    ''' </summary>
    Shared Sub Advanced(ByVal track As Integer, ByVal act As Action(Of AudioForm))
        Dim b As Button = If(track = 0, g.Main.bConfigAudio0, g.Main.bConfigAudio1)
        Dim r = DVXApp.Dialog(Of AudioForm)(Sub() b.PerformClick(), act)
        DVXApp.WaitFor(Function() r.IsCompleted)
    End Sub

    Shared Sub LoadProfile(ByVal f As AudioForm, ByVal name As String)
        Dim lb = f.lbProfiles
        lb.SelectedIndex = lb.FindStringExact(name)
        f.bLoad.PerformClick()
    End Sub

    <Fact()> Public Sub RunConvertsBothTracksWithTheirProfiles()
        DVXApp.Run(GetType(AudioTests), NameOf(RunConvertsBody))
    End Sub

    Public Shared Sub RunConvertsBody()
        StartWithTracks("a.wav", "b.ac3")
        Advanced(1, Sub(f)
                        LoadProfile(f, "Ogg Vorbis 90 KBit/s")
                        f.bOK.PerformClick()
                    End Sub)
        Dim form As AudioForm = Nothing
        Dim r = DVXApp.Dialog(Of AudioForm)(Sub() g.Main.bConfigAudio0.PerformClick(),
                                            Sub(f)
                                                form = f
                                                LoadProfile(f, "MP3 CBR 160 KBit/s")
                                                f.bRun.PerformClick()
                                            End Sub)
        ' The run is over when the log, kept with no log window open, has the second track's
        ' statistics (written after its file and bitrate are set).
        DVXApp.WaitFor(Function()
                           Log.Save()
                           Return IO.File.ReadAllText(Dir & "v_DVX.log").Contains("Statistic second track")
                       End Function)
        form.Invoke(Sub() form.bOK.PerformClick())
        DVXApp.WaitFor(Function() r.IsCompleted)

        DVXApp.UI(Sub()
                      Assert.Equal(Dir & "a.mp3", p.Audio0.File)
                      Assert.Equal(Dir & "b.ogg", p.Audio1.File)
                      Assert.InRange(p.Audio0.Bitrate, 150, 175)
                      Assert.InRange(p.Audio1.Bitrate, 60, 120)
                      Assert.True(IO.File.Exists(Dir & "a_BeSweet.log"))
                      Assert.Equal(Dir & "a.mp3", g.Main.tbAudioFile0.Text)
                      Assert.Equal(Dir & "b.ogg", g.Main.tbAudioFile1.Text)
                      Assert.Equal(CInt(p.Audio0.Bitrate + p.Audio1.Bitrate).ToString, g.Calculator.lblAudio.Text)
                  End Sub)

        ' An AC3 track muxed as it is gets the interleave of its bitrate's range.
        DVXApp.FFmpeg("-f lavfi -i anoisesrc=d=4:c=pink:r=48000:a=0.3 -ac 2 -c:a ac3 -b:a 384k """ & Dir & "c.ac3""")
        DVXApp.UI(Sub()
                      g.Main.tbAudioFile1.Text = Dir & "c.ac3"
                      g.Main.cbAudioProfiles1.SelectedIndex = g.Main.cbAudioProfiles1.FindStringExact("Mux AC3")
                      Assert.Contains("SetInterleave(1,160,4,", p.Audio1.VD)
                  End Sub)
    End Sub

    <Fact()> Public Sub OptionsCommandLineMacrosPlayAndLink()
        DVXApp.Run(GetType(AudioTests), NameOf(OptionsBody))
    End Sub

    Public Shared Sub OptionsBody()
        StartWithTracks("a.wav", "")
        Dim opened = DVXApp.RecordOpened()
        ' No stream information beside the source: the stream list ends with the fallback 0x80.
        DVXApp.UI(Sub() p.Audiostreams = g.GetAudiostreams())
        Dim form As AudioForm = Nothing
        Dim r = DVXApp.Dialog(Of AudioForm)(Sub() g.Main.bConfigAudio0.PerformClick(),
                                            Sub(f)
                                                form = f
                                                LoadProfile(f, "Disabled")
                                                ' An option rebuilds the command line and the script ...
                                                f.cbOGG.SelectedItem = "0.300"
                                                Assert.Contains("-output ""%output%.ogg""", f.tbBS.Text)
                                                Assert.Contains("-ogg( -q 0.300 )", f.tbBS.Text)
                                                Assert.Contains("0x00000204", f.tbVD.Text)
                                                Assert.Equal("104", f.tbBitrate.Text)
                                                ' ... and typing in the command line sets the options.
                                                f.tbBS.Text = f.tbBS.Text.Replace("-q 0.300", "-q 0.100").Replace(""" )", """ -2ch )")
                                                Assert.Equal("0.100", f.cbOGG.Text)
                                                Assert.True(f.cbx2ch.Checked)
                                                ' The stream 0x80 adds -substream and names no language, so the track's stays.
                                                f.cbAudiostream.SelectedIndex = 1
                                                Assert.Contains("-substream 0x80 )", f.tbBS.Text)
                                                Assert.Equal("English", f.cbLanguage.Text)
                                                f.cbAudiostream.SelectedIndex = 0
                                                f.tbBatch.Text = "echo "
                                            End Sub)
        ' Each macro button inserts the chosen macro at the caret of its box.
        ' (Batch first: a batch edit rebuilds the command line and the script from the options.)
        For Each name In {"bBatchMacro", "bMacroBS", "bMacroVD"}
            Dim button = DVXApp.Ctl(Of Button)(form, name)
            Dim box = DVXApp.Ctl(Of TextBox)(form, If(name = "bBatchMacro", "tbBatch", "tb" & name.Substring(6)))
            DVXApp.Dialog(Of MacrosForm)(Sub()
                                             box.SelectionStart = box.TextLength
                                             button.PerformClick()
                                         End Sub,
                                         Sub(m)
                                             m.lbMacros.SelectedItem = "%audio_file1%"
                                             m.bInsert.PerformClick()
                                         End Sub)
            DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() Not Application.OpenForms.OfType(Of MacrosForm).Any)))
        Next
        form.Invoke(Sub()
                        Assert.Contains("%audio_file1%", form.tbBS.Text)
                        Assert.Contains("%audio_file1%", form.tbVD.Text)
                        Assert.Equal("echo %audio_file1%", form.tbBatch.Text)
                        form.bOpen.PerformClick()
                        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form.ll_BeSweet, {New LinkLabelLinkClickedEventArgs(Nothing)})
                        form.bOK.PerformClick()
                    End Sub)
        DVXApp.WaitFor(Function() r.IsCompleted)
        DVXApp.WaitFor(Function()
                           Dim lines = IO.File.ReadAllLines(opened)
                           Return lines.Contains(Dir & "a.wav") AndAlso lines.Contains("http://dspguru.doom9.net")
                       End Function)
        DVXApp.UI(Sub()
                      Assert.Contains("-2ch ) -ogg( -q 0.100 )", p.Audio0.BS)
                      Assert.Contains("%audio_file1%", p.Audio0.BS)
                      Assert.Equal("echo %audio_file1%", p.Audio0.Batch)
                      Assert.Equal(Res("Customized"), g.Main.cbAudioProfiles0.Text)
                  End Sub)
    End Sub

    <Fact()> Public Sub ProfilesSavedDeletedAndOrderedPersist()
        DVXApp.Run(GetType(AudioTests), NameOf(ProfilesBody))
        DVXApp.Run(GetType(AudioTests), NameOf(ProfilesAfterRestartBody))
    End Sub

    Public Shared Sub ProfilesBody()
        DVXApp.Start()
        Advanced(0, Sub(f)
                        LoadProfile(f, "MP3 VBR 128 KBit/s")
                        f.tbProfile.Text = "My MP3"
                        f.bSave.PerformClick()
                        Dim lb = f.lbProfiles
                        lb.SelectedIndex = lb.FindStringExact("My MP3")
                        f.bUp.PerformClick()
                        lb.SelectedIndex = lb.FindStringExact("Mux OGG")
                        f.bDelete.PerformClick()
                        f.bCancel.PerformClick()
                    End Sub)
        DVXApp.UI(Sub() g.Main.Close())
        DVXApp.WaitFor(Function() g.Main.IsDisposed)
    End Sub

    Public Shared Sub ProfilesAfterRestartBody()
        DVXApp.StartAgain()
        DVXApp.UI(Sub()
                      Dim names = s.AudioProfiles.ToArray.Select(Function(i) i.ToString).ToArray
                      Assert.Equal("My MP3", names(names.Length - 2))
                      Assert.DoesNotContain("Mux OGG", names)
                      Dim profile = DirectCast(s.AudioProfiles(names.Length - 2), AudioSettings)
                      Assert.Contains("--alt-preset %bitrate%", profile.BS)
                      Assert.Equal(128.0, profile.Bitrate)
                  End Sub)
    End Sub

    <Fact()> Public Sub DecodeMakesWavAndBatchTextRuns()
        DVXApp.Run(GetType(AudioTests), NameOf(DecodeBody))
    End Sub

    ''' <summary>
    ''' MPEG audio found while preparing a source becomes WAV at the maximised level (Decode); the
    ''' track's batch text runs before its encode (ProcessBatch, as Encode calls it) with the macros
    ''' solved.
    ''' </summary>
    Public Shared Sub DecodeBody()
        StartWithTracks("", "")
        DVXApp.FFmpeg("-f lavfi -i sine=d=2:r=48000 -ac 2 -c:a mp2 """ & Dir & "c.mp2""")
        Advanced(0, Sub(f)
                        f.tbBatch.Text = "echo %audio_file1%> """ & Dir & "batch.txt"""
                        f.bOK.PerformClick()
                    End Sub)
        DVXApp.UI(Sub()
                      p.DemuxDecode = True
                      g.Main.tbAudioFile0.Text = Dir & "c.mp2"
                      g.Main.Decode()
                      Assert.Equal(Dir & "c.wav", p.Audio0.File)
                      GetType(MainForm).GetMethod("ProcessBatch", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g.Main, {p.Audio0.Batch, p.Audio0.File})
                  End Sub)
        ' The decoded level is maximised: the sine's peak (about -21 dB) comes up to full scale.
        Dim wav = IO.File.ReadAllBytes(Dir & "c.wav")
        Dim data = Text.Encoding.ASCII.GetString(wav).IndexOf("data") + 8
        Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(wav, 0, 4))
        Assert.InRange(Enumerable.Range(0, (wav.Length - data) \ 2).Max(Function(i) Math.Abs(CInt(BitConverter.ToInt16(wav, data + 2 * i)))), 30000, 32768)
        Assert.Equal(Dir & "c.wav", IO.File.ReadAllText(Dir & "batch.txt").Trim)
    End Sub

End Class
