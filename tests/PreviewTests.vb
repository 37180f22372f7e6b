Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports DVX

''' <summary>
''' Preview window, cuts and credits, crop dialog and external preview, each from the
''' program's start with a small source made by ffmpeg: 320x240, 25 fps, 200 frames, the frame
''' number drawn on each frame.
''' </summary>
Public Class PreviewTests

    Private Shared Source As String

    ''' <summary>
    ''' Starts DVX, opens the source the way the user does (the source box) and runs body; the
    ''' target size is set first. At the end the project counts as saved, so leaving asks nothing.
    ''' </summary>
    Private Shared Sub WithSource(ByVal body As Action)
        Dim dir As String = Path.Combine(Path.GetTempPath, "dvx-preview-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Source = Path.Combine(dir, "movie.avi")
        Run("ffmpeg", "-v error -f lavfi -i testsrc=size=320x240:rate=25:duration=8,drawtext=text=%{n}:fontsize=60:fontcolor=white:box=1:boxcolor=black:x=10:y=10 -c:v mjpeg -q:v 3 " & Source)
        DVXApp.Start()
        Try
            DVXApp.UI(Sub()
                          OOP.p.Width = 320
                          OOP.p.Height = 240
                      End Sub)
            DVXApp.UI(Function() OOP.g.Main.BeginInvoke(Sub() OOP.g.Main.tbSource.Text = Source))
            DVXApp.WaitFor(Function() OOP.p.SourceFrames = 200 AndAlso Not CBool(DVXApp.UI(Function() Application.OpenForms.OfType(Of WaitForm).Any)))
            body()
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    Private Shared Function Run(ByVal program As String, ByVal args As String) As Byte()
        Dim info As New ProcessStartInfo(program, args)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using pr As Process = Process.Start(info), m As New MemoryStream
            pr.StandardOutput.BaseStream.CopyTo(m)
            pr.WaitForExit()
            Return m.ToArray
        End Using
    End Function

    Private Shared Function OpenPreview() As PreviewForm
        DVXApp.UI(Sub() OOP.g.Main.OpenPreview())
        Return DirectCast(DVXApp.UI(Function() Application.OpenForms.OfType(Of PreviewForm).Single), PreviewForm)
    End Function

    ''' <summary>
    ''' A control the form declares Friend.
    ''' </summary>
    Private Shared Function Find(ByVal f As Form, ByVal name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub Key(ByVal f As PreviewForm, ByVal k As Keys)
        DVXApp.UI(Sub() f.Preview_KeyDown(f, New KeyEventArgs(k)))
    End Sub

    ''' <summary>
    ''' Mean difference per colour value between the top half of what the preview shows and
    ''' ffmpeg's decode of the source frame at the same size.
    ''' </summary>
    Private Shared Function Difference(ByVal f As PreviewForm, ByVal frame As Integer) As Double
        Dim shown As Bitmap = Nothing
        DVXApp.UI(Sub()
                      Dim video As Control = Find(f, "pVideo")
                      shown = New Bitmap(video.ClientSize.Width, video.ClientSize.Height, PixelFormat.Format24bppRgb)
                      video.DrawToBitmap(shown, video.ClientRectangle)
                  End Sub)
        Dim w As Integer = shown.Width, h As Integer = shown.Height \ 2
        Dim wanted As Byte() = Run("ffmpeg", String.Format("-v error -i {0} -vf 'select=eq(n\,{1}),scale={2}:{3}:flags=lanczos' -frames:v 1 -f rawvideo -pix_fmt bgr24 -", Source, frame, w, shown.Height))
        Dim data As BitmapData = shown.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
        Dim row(w * 3 - 1) As Byte
        Dim sum As Long
        For y As Integer = 0 To h - 1
            Marshal.Copy(New IntPtr(data.Scan0.ToInt64 + y * data.Stride), row, 0, row.Length)
            For x As Integer = 0 To row.Length - 1
                sum += Math.Abs(CInt(row(x)) - wanted(y * row.Length + x))
            Next
        Next
        shown.UnlockBits(data)
        Return sum / (w * h * 3)
    End Function

    <Fact()> Public Sub PreviewShowsTheScriptsFrames()
        DVXApp.Run(GetType(PreviewTests), NameOf(PreviewShowsTheScriptsFramesBody))
    End Sub

    Public Shared Sub PreviewShowsTheScriptsFramesBody()
        WithSource(AddressOf PreviewShowsTheScriptsFramesSteps)
    End Sub

    Private Shared Sub PreviewShowsTheScriptsFramesSteps()
        Dim f As PreviewForm = OpenPreview()
        Assert.Equal(New Size(OOP.p.Width, OOP.p.Height), DVXApp.UI(Function() f.mMovie.Size))
        Assert.Equal(0, DVXApp.UI(Function() f.mMovie.Position))

        Key(f, Keys.PageDown)
        Assert.Equal(100, DVXApp.UI(Function() f.mMovie.Position))
        Dim d100 As Double = Difference(f, 100), d99 As Double = Difference(f, 99)
        Assert.True(d100 < 2, "frame 100 differs from ffmpeg's by " & d100)
        Assert.True(d99 > d100 * 3 + 1, "frame 100 looks like frame 99")

        ' I shows AviSynth's Info() on the frame, I again hides it.
        Key(f, Keys.I)
        Assert.True(Difference(f, 100) > 3, "no info on frame 100")
        Key(f, Keys.I)
        Assert.True(Difference(f, 100) < 2, "the info stays on frame 100")
    End Sub

    ''' <summary>
    ''' Waits for a message box titled title and closes it.
    ''' </summary>
    Private Shared Sub CloseMessage(ByVal title As String)
        Dim box As Form = Nothing
        DVXApp.WaitFor(Function()
                           box = DirectCast(DVXApp.UI(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Text = title)), Form)
                           Return box IsNot Nothing
                       End Function)
        DVXApp.UI(Sub() box.Close())
    End Sub

    ''' <summary>
    ''' A key whose menu item shows a message box.
    ''' </summary>
    Private Shared Sub KeyWithMessage(ByVal f As PreviewForm, ByVal k As Keys, ByVal title As String)
        DVXApp.UI(Function() f.BeginInvoke(Sub() f.Preview_KeyDown(f, New KeyEventArgs(k))))
        CloseMessage(title)
    End Sub

    ''' <summary>
    ''' Home/End mark two ranges (the later one first), X and Del remove the one at the frame; C is
    ''' refused while cuts shorten the movie and sets the credits start once they are gone.
    ''' </summary>
    <Fact()> Public Sub CutsAndCredits()
        DVXApp.Run(GetType(PreviewTests), NameOf(CutsAndCreditsBody))
    End Sub

    Public Shared Sub CutsAndCreditsBody()
        WithSource(AddressOf CutsAndCreditsSteps)
    End Sub

    Private Shared Sub CutsAndCreditsSteps()
        Dim f As PreviewForm = OpenPreview()
        Dim length As Control = Find(OOP.g.Calculator, "lbTargetLength")
        ' An end before the start marks no range.
        For Each k As Keys In {Keys.Down, Keys.Home, Keys.Up}
            Key(f, k)
        Next
        DVXApp.UI(Function() f.BeginInvoke(Sub() f.Preview_KeyDown(f, New KeyEventArgs(Keys.End))))
        Assert.Equal("", DVXApp.UI(Function() OOP.p.VirtualDubModScript))
        For Each k As Keys In {Keys.PageDown, Keys.Home, Keys.Down, Keys.Down, Keys.Down, Keys.Down, Keys.Down, Keys.End, _
                               Keys.PageUp, Keys.Up, Keys.Up, Keys.Up, Keys.Home, Keys.Down, Keys.Down, Keys.Down, Keys.End}
            Key(f, k)
        Next
        Assert.Equal("VirtualDub.subset.AddRange(20,30);" & vbCrLf & "VirtualDub.subset.AddRange(100,50);", OOP.p.VirtualDubModScript)
        Assert.Equal("0:03", DVXApp.UI(Function() length.Text))
        ' Home is the "..." menu's Range > Start.
        Assert.Equal("Start" & ControlChars.Tab & "Home", DVXApp.UI(Function() f.cmMain.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = "Range").MenuItems(0).Text))

        ' The X button removes the range the frame lies in: not at the range's end (frame 50, after
        ' it), at frame 40.
        Dim delete As Button = DirectCast(Find(f, "bRangeDelete"), Button)
        DVXApp.UI(Sub() delete.PerformClick())
        Assert.Equal("VirtualDub.subset.AddRange(20,30);" & vbCrLf & "VirtualDub.subset.AddRange(100,50);", OOP.p.VirtualDubModScript.Trim)
        Key(f, Keys.Up)
        DVXApp.UI(Sub() delete.PerformClick())
        Assert.Equal("VirtualDub.subset.AddRange(100,50);", OOP.p.VirtualDubModScript.Trim)
        Assert.Equal("0:02", DVXApp.UI(Function() length.Text))
        KeyWithMessage(f, Keys.C, "Warning")
        Assert.Equal(0, OOP.p.CreditsStart)

        Key(f, Keys.PageDown)
        Key(f, Keys.Delete)
        Assert.Equal("", OOP.p.VirtualDubModScript.Trim)
        Assert.Equal("0:08", DVXApp.UI(Function() length.Text))
        KeyWithMessage(f, Keys.C, "Operation Successful")
        Assert.Equal(140, OOP.p.CreditsStart)
        Assert.Equal("25", OOP.p.GetString("CreditsStartFrameRate"))
        Assert.Contains("Trim(0,%credits_start%)", OOP.p.AVS)
    End Sub

    ''' <summary>
    ''' The crop dialog's values, typed ones too, reach p and the calculator, the calculator's reach
    ''' the dialog, a size off the crop mods is marked and the script is written with the crop.
    ''' </summary>
    <Fact()> Public Sub CropDialog()
        DVXApp.Run(GetType(PreviewTests), NameOf(CropDialogBody))
    End Sub

    Public Shared Sub CropDialogBody()
        WithSource(AddressOf CropDialogSteps)
    End Sub

    Private Shared Sub CropDialogSteps()
        DVXApp.UI(Sub() OOP.g.Main.OpenCropDialog())
        Dim f As CropForm = DirectCast(DVXApp.UI(Function() Application.OpenForms.OfType(Of CropForm).Single), CropForm)
        Dim values As NumericUpDown() = DirectCast(DVXApp.UI(Function() f.Controls.OfType(Of NumericUpDown).ToArray), NumericUpDown())
        Dim size As Label = DirectCast(DVXApp.UI(Function() f.Controls.OfType(Of Label).Last), Label)
        DVXApp.UI(Sub()
                      values(0).Value = 8
                      values(2).Select()
                  End Sub)
        ' A typed value counts when the box is left (Tab) or with OK.
        DVXApp.Press(f, "End", "BackSpace", "8", "Tab")
        DVXApp.WaitFor(Function() OOP.p.CropRight = 8)
        Assert.Equal({8, 0, 8, 0}, {OOP.p.CropLeft, OOP.p.CropTop, OOP.p.CropRight, OOP.p.CropBottom})
        Assert.Equal("8", DVXApp.UI(Function() Find(OOP.g.Calculator, "tbLeft").Text))
        Assert.Equal("304  (Mod 16)", DVXApp.UI(Function() OOP.g.Calculator.lCropWidth.Text))
        Assert.NotEqual(Color.Orange, DVXApp.UI(Function() size.BackColor))

        DVXApp.UI(Sub() values(1).Value = 6)
        Assert.Equal(Color.Orange, DVXApp.UI(Function() size.BackColor))
        DVXApp.UI(Sub() Find(OOP.g.Calculator, "tbBottom").Text = "10")
        Assert.Equal(10D, DVXApp.UI(Function() values(3).Value))
        DVXApp.UI(Sub() values(3).Select())
        DVXApp.Press(f, "End", "BackSpace", "BackSpace", "1", "2")
        DVXApp.WaitFor(Function() CStr(DVXApp.UI(Function() values(3).Text)) = "12")
        DVXApp.UI(Sub() CType(f.AcceptButton, Button).PerformClick())
        Assert.Equal(12, OOP.p.CropBottom)
        Assert.Equal("12", DVXApp.UI(Function() Find(OOP.g.Calculator, "tbBottom").Text))

        DVXApp.UI(Sub() OOP.g.WriteAVSScripts(False, ""))
        Assert.Contains("Crop(8,6,-8,-12)", File.ReadAllText(Path.ChangeExtension(Source, ".avs")))
    End Sub

    ''' <summary>
    ''' Action > External Preview starts the player named in the settings with the movie's script.
    ''' </summary>
    <Fact()> Public Sub ExternalPreview()
        DVXApp.Run(GetType(PreviewTests), NameOf(ExternalPreviewBody))
    End Sub

    Public Shared Sub ExternalPreviewBody()
        WithSource(AddressOf ExternalPreviewSteps)
    End Sub

    Private Shared Sub ExternalPreviewSteps()
        Dim log As String = Path.ChangeExtension(Source, ".played")
        Environment.SetEnvironmentVariable("MPLAYER2_LOG", log)
        OOP.s.ExternalPreview = DVXApp.Root & "stubs/programs/mplayer2.exe"
        DVXApp.UI(Sub() OOP.g.Main.OpenExternalPreview())
        DVXApp.WaitFor(Function() File.Exists(log), 10)
        Dim script As String = Path.ChangeExtension(Source, ".avs")
        Assert.Equal(script, File.ReadAllText(log).Trim)
        Assert.Contains("AVISource(""" & Source & """)", File.ReadAllText(script))
        Environment.SetEnvironmentVariable("MPLAYER2_LOG", Nothing)
    End Sub

    ''' <summary>
    ''' A script AviSynth can't open shows its error in the preview (white text on black) instead
    ''' of ending the program.
    ''' </summary>
    <Fact()> Public Sub PreviewShowsAScriptError()
        DVXApp.Run(GetType(PreviewTests), NameOf(PreviewShowsAScriptErrorBody))
    End Sub

    Public Shared Sub PreviewShowsAScriptErrorBody()
        WithSource(AddressOf PreviewShowsAScriptErrorSteps)
    End Sub

    Private Shared Sub PreviewShowsAScriptErrorSteps()
        Dim f As PreviewForm = OpenPreview()
        DVXApp.UI(Sub() OOP.p.AVS = OOP.p.AVS.Replace("Crop(", "Crop(1000+"))
        Key(f, Keys.F9)
        Dim shown As Bitmap = Nothing
        DVXApp.UI(Sub()
                      Dim video As Control = Find(f, "pVideo")
                      shown = New Bitmap(video.ClientSize.Width, video.ClientSize.Height)
                      video.DrawToBitmap(shown, video.ClientRectangle)
                  End Sub)
        Assert.True(CBool(DVXApp.UI(Function() f.Visible)))
        Dim colours = From y In Enumerable.Range(0, 20) From x In Enumerable.Range(0, 200) Select shown.GetPixel(x, y).ToArgb
        Assert.Contains(Color.White.ToArgb, colours)
        Assert.DoesNotContain(colours, Function(c) c <> Color.White.ToArgb AndAlso c <> Color.Black.ToArgb AndAlso Color.FromArgb(c).GetSaturation > 0.5)
    End Sub

End Class
