Imports DVX
Imports DVX.OOP

''' <summary>
''' The jobs list: projects added as jobs from the program, kept over a restart and
''' encoded one after another. Sources are 2 s 160x120 AVIs made by ffmpeg.
''' </summary>
Public Class JobsTests

    Friend Shared Dir As String

    Shared Function MakeSource(ByVal name As String) As String
        Dim source As String = Dir & name & ".avi"
        DVXApp.FFmpeg("-f lavfi -i testsrc=size=160x120:rate=25:duration=2 -c:v mpeg4 """ & source & """")
        Return source
    End Function

    ''' <summary>
    ''' Opens a source in the source box and sets its target; the sources have no sound, so the
    ''' audio tracks are set to "Disabled".
    ''' </summary>
    Shared Sub Load(ByVal source As String, ByVal target As String)
        g.Main.BeginInvoke(New MethodInvoker(Sub() g.Main.tbSource.Text = source))
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() p.Source = source AndAlso p.SourceFrames > 0 AndAlso Not Application.OpenForms.OfType(Of WaitForm).Any)), 60)
        DVXApp.UI(Sub()
                      g.Main.tbTarget.Text = target
                      For Each cb In {g.Main.cbAudioProfiles0, g.Main.cbAudioProfiles1}
                          cb.SelectedItem = cb.Items.Cast(Of AudioSettings).First(Function(i) i.Name = "%translate:Disabled%")
                      Next
                      g.Calculator.tbSize.Text = "1"
                  End Sub)
    End Sub

    ''' <summary>
    ''' Action > Jobs, act on the dialog, wait until the menu target has returned.
    ''' </summary>
    Shared Sub Jobs(ByVal act As Action(Of JobsForm))
        Dim r = DVXApp.Dialog(Of JobsForm)(Sub() CodecTests.FindItem(CodecTests.MainMenu, Res("Jobs")).PerformClick(), act)
        DVXApp.WaitFor(Function() r.IsCompleted)
    End Sub

    <Fact()> Public Sub JobsKeptOverARestartRunInOrderWithOneShutdown()
        Dir = DVXApp.NewDir("dvx18-")
        Environment.SetEnvironmentVariable("DVX_TEST_JOBS", Dir)
        DVXApp.Run(GetType(JobsTests), NameOf(AddJobsBody))
        DVXApp.Run(GetType(JobsTests), NameOf(RunJobsBody))
    End Sub

    Public Shared Sub AddJobsBody()
        Dir = Environment.GetEnvironmentVariable("DVX_TEST_JOBS")
        Dim a As String = MakeSource("a"), b As String = MakeSource("b")
        DVXApp.Start()
        DVXApp.UI(Sub()
                      Paths.GetPackage("VirtualDubMod").SetPath(DVXApp.Root & "stubs/programs/VirtualDubMod.exe")
                      p.Width = 160
                      p.Height = 120
                  End Sub)

        Load(a, Dir & "out-a.avi")
        Jobs(Sub(f)
                 f.bAdd.PerformClick()
                 f.bClose.PerformClick()
             End Sub)
        Load(b, Dir & "out-b.avi")
        Jobs(Sub(f)
                 f.bAdd.PerformClick()
                 ' A third job with its own target, removed again.
                 g.Main.tbTarget.Text = Dir & "removed.avi"
                 f.bAdd.PerformClick()
                 f.bRemove.PerformClick()
                 f.bUp.PerformClick()
                 f.bClose.PerformClick()
             End Sub)

        ' File > Exit, the save question answered No.
        g.Main.BeginInvoke(New MethodInvoker(AddressOf g.Main.ExitDVX))
        DVXApp.AnswerMessageBox(DialogResult.No, Res("Save Project"))
        DVXApp.WaitFor(Function() g.Main.IsDisposed)
    End Sub

    ''' <summary>
    ''' DVX started again on the same settings; the jobs run with power-off chosen (standby, as /s
    ''' chooses it, is EncodeTests.CommandLineBody's).
    ''' </summary>
    Public Shared Sub RunJobsBody()
        Dir = Environment.GetEnvironmentVariable("DVX_TEST_JOBS")
        ' The stand-ins write what they do to DVX_STUB_LOG; user32's line is the power-off.
        Dim stubLog As String = Dir & "stub.log"
        Environment.SetEnvironmentVariable("DVX_STUB_LOG", stubLog)
        DVXApp.RecordOpened()
        DVXApp.StartAgain()
        DVXApp.UI(Sub() g.ShutdownState = ShutdownState.Shutdown)
        Jobs(Sub(f)
                 Assert.Equal({"out-b", "out-a"}, f.lbJobs.Items.Cast(Of String).ToArray)
                 f.bRun.PerformClick()
             End Sub)

        ' No click from here: the shutdown state is applied after the last job only.
        Dim powerOff As Func(Of Integer) = Function() If(IO.File.Exists(stubLog), IO.File.ReadAllLines(stubLog).Count(Function(l) l.StartsWith("user32: ExitWindowsEx would power the computer off")), 0)
        DVXApp.WaitFor(Function() powerOff() > 0, 90)
        Assert.Equal(1, powerOff())
        Assert.True(IO.File.Exists(Dir & "out-a.avi") AndAlso IO.File.Exists(Dir & "out-b.avi"))
        Assert.True(IO.File.GetLastWriteTime(Dir & "out-b.avi") < IO.File.GetLastWriteTime(Dir & "out-a.avi"))
        Assert.False(IO.File.Exists(Dir & "removed.avi"))
        Assert.Equal(2, IO.Directory.GetFiles(Paths.JobsDir).Length)
    End Sub

End Class
