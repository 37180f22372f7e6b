Imports DVX
Imports DVX.OOP

''' <summary>
''' Action > Decrypt: DVD Decrypter's stand-in copies a DVD and DVX opens the copy. The DVD is a
''' folder that dvdauthor makes from an ffmpeg-encoded 16:9 MPEG-2 with an English and a German
''' AC3 track, an English subtitle (spumux) and chapter marks at 0, 1 and 2 s (dvdauthor puts them
''' on the GOP starts at 0.96 and 1.92 s); DVD_DRIVE makes it the disc in the drive.
''' </summary>
Public Class DecryptTests

    <Fact()> Public Sub DecryptCopiesTheDVDAndOpensIt()
        DVXApp.Run(GetType(DecryptTests), NameOf(DecryptBody))
    End Sub

    Public Shared Sub DecryptBody()
        Dim dir = DVXApp.NewDir("dvx-decrypt-")
        MakeDVD(dir)
        IO.Directory.CreateDirectory(dir & "full")
        IO.File.WriteAllText(dir & "full/old.txt", "")
        IO.Directory.CreateDirectory(dir & "copy")
        Environment.SetEnvironmentVariable("DVD_DRIVE", dir & "DVD")

        DVXApp.Start()
        SourceTests.Locate("DVD2AVI", "DVD Decrypter")
        Dim decrypt = DVXApp.ClickMenu("Action", "Decrypt...")
        Dim form = DVXApp.WaitForForm(Of DecryptForm)()

        ' A folder that is not empty is refused with the warning; an empty one is taken.
        form.BeginInvoke(New MethodInvoker(AddressOf form.bTargetDir.PerformClick))
        DVXApp.PickFolder(dir & "full")
        Assert.Equal("The directory is not empty", DVXApp.AnswerMessageBox(DialogResult.OK, "Warning"))
        Assert.Equal("", CStr(form.Invoke(Function() form.tbTargetDir.Text)))
        form.BeginInvoke(New MethodInvoker(AddressOf form.bTargetDir.PerformClick))
        DVXApp.PickFolder(dir & "copy")
        DVXApp.WaitFor(Function() CStr(form.Invoke(Function() form.tbTargetDir.Text)) = dir & "copy")
        form.Invoke(Sub()
                        form.cbDecryptDemuxAudio.Checked = True
                        form.bOK.PerformClick()
                    End Sub)

        ' The copy is then opened as the source: indexed, and FindFiles reads its information files.
        DVXApp.WaitFor(Function() SourceTests.Prepared(decrypt), 60)
        Dim copied = IO.Directory.GetFiles(dir & "copy").Select(Function(i) IO.Path.GetFileName(i)).ToArray
        Assert.Contains("VTS_01_1.VOB", copied)
        Assert.Contains("VTS_01 - Stream Information.txt", copied)
        Assert.Contains("VTS_01 - Chapter Information - OGG.txt", copied)
        Assert.Contains("VTS_01 - 0x81 - Audio - AC3 - 2ch - 48kHz - German - DELAY -5ms.ac3", copied)
        DVXApp.UI(Sub()
                      Assert.Equal(dir & "copy/VTS_01_1.VOB", p.SourceFiles(0))
                      Assert.Equal(dir & "copy/VTS_01_1.d2v", p.Source)
                      Assert.Equal({"0x80", "0x81"}, p.Audiostreams.Cast(Of Audiostream).Skip(1).Select(Function(i) i.Value))
                      Assert.Equal("English", g.GetLanguage(CType(p.Audiostreams(1), Audiostream).Name).Name)
                      Assert.Equal("German", g.GetLanguage(CType(p.Audiostreams(2), Audiostream).Name).Name)
                      Assert.Contains("CHAPTER03=00:00:01.920", p.Chapters)
                      Assert.True(g.Calculator.cb169.Checked)
                      ' The first track takes the demuxed English track, its delay from the name.
                      Assert.EndsWith("English - DELAY -5ms.ac3", p.Audio0.File)
                      Assert.Equal(-5, CInt(p.Audio0.Skew))
                      Assert.Equal("English - dvd_subtitle", CType(p.Subtitles(0), Subtitle).Name)
                  End Sub)

        ' The subtitle ticked and saved, another project opened and this one again: the list shows
        ' the tick, and a click takes it off.
        DVXApp.ClickItem(g.Main.clbSubtitles, 0)
        DVXApp.WaitFor(Function() CType(DVXApp.UI(Function() p.Subtitles(0)), Subtitle).Enabled)
        DVXApp.UI(Sub()
                      g.Main.SaveProfile(dir & "movie.dvx")
                      g.Main.ResetStandardProject()
                      g.Main.OpenProfile(dir & "movie.dvx")
                  End Sub)
        DVXApp.WaitFor(AddressOf SubtitleShownTicked)
        DVXApp.ClickItem(g.Main.clbSubtitles, 0)
        DVXApp.WaitFor(Function() Not CType(DVXApp.UI(Function() p.Subtitles(0)), Subtitle).Enabled AndAlso Not SubtitleShownTicked())
    End Sub

    ''' <summary>
    ''' Whether the screen shows the first subtitle ticked: the tick's dark pixels in its box.
    ''' </summary>
    Shared Function SubtitleShownTicked() As Boolean
        Dim r = DVXApp.ItemBox(g.Main.clbSubtitles, 0)
        Using b As New Bitmap(14, r.Height), gr = Graphics.FromImage(b)
            gr.CopyFromScreen(r.Location, Point.Empty, b.Size)
            Return (From x In Enumerable.Range(0, b.Width) From y In Enumerable.Range(0, b.Height) Where b.GetPixel(x, y).GetBrightness < 0.25).Count > 5
        End Using
    End Function

    ''' <summary>
    ''' A PAL DVD folder (dir/DVD/VIDEO_TS): 3 s of 16:9 MPEG-2 with two AC3 tracks and a subtitle.
    ''' </summary>
    Shared Sub MakeDVD(ByVal dir As String)
        IO.Directory.CreateDirectory(dir)
        Run("ffmpeg", "-v error -y -f lavfi -i testsrc=d=3:s=720x576:r=25 -f lavfi -i sine=f=440:d=3:r=48000 " &
            "-f lavfi -i sine=f=880:d=3:r=48000 -map 0 -map 1 -map 2 -c:v mpeg2video -b:v 1M -aspect 16:9 " &
            "-c:a ac3 -b:a 96k -ac 2 -f dvd """ & dir & "plain.mpg""")
        Run("ffmpeg", "-v error -y -f lavfi -i color=c=black@0:s=720x576,format=rgba,drawbox=x=300:y=500:w=120:h=30:c=white:t=fill " &
            "-frames:v 1 """ & dir & "sub.png""")
        IO.File.WriteAllText(dir & "sub.xml", "<subpictures><stream><spu start=""00:00:00.50"" end=""00:00:02.00"" image=""" &
            dir & "sub.png""/></stream></subpictures>")
        Run("sh", "-c 'spumux -s 0 """ & dir & "sub.xml"" < """ & dir & "plain.mpg"" > """ & dir & "movie.mpg""'")
        IO.File.WriteAllText(dir & "dvd.xml", "<dvdauthor dest=""" & dir & "DVD""><titleset><titles>" &
            "<video format=""pal"" aspect=""16:9""/><audio lang=""en""/><audio lang=""de""/><subpicture lang=""en""/>" &
            "<pgc><vob file=""" & dir & "movie.mpg"" chapters=""0,0:01,0:02""/></pgc></titles></titleset></dvdauthor>")
        Run("dvdauthor", "-x """ & dir & "dvd.xml""")
    End Sub

    Shared Sub Run(ByVal program As String, ByVal args As String)
        Dim pr = Process.Start(New ProcessStartInfo(program, args) With {.UseShellExecute = False, .RedirectStandardError = True})
        pr.StandardError.ReadToEnd()
        pr.WaitForExit()
        Assert.Equal(0, pr.ExitCode)
    End Sub
End Class
