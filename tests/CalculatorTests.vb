Imports System.Collections.Generic
Imports System.Reflection
Imports DVX.OOP

''' <summary>
''' The calculator and the assistant, with a source loaded.
''' </summary>
Public Class CalculatorTests

    ''' <summary>
    ''' A 10 s 320x240 AVI made by ffmpeg in a new folder.
    ''' </summary>
    Friend Shared Function MakeSource() As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath, "dvx10-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim source As String = IO.Path.Combine(dir, "movie.avi")
        Diagnostics.Process.Start("ffmpeg", "-v error -y -f lavfi -i testsrc=size=320x240:rate=25:duration=10 -c:v mpeg4 -q:v 4 """ & source & """").WaitForExit()
        Return source
    End Function

    ''' <summary>
    ''' Starts DVX and opens a new source by its source field, as a double click or a drop does, then
    ''' waits for the loading to end.
    ''' </summary>
    Friend Shared Function StartWithSource() As String
        Dim source As String = MakeSource()
        DVXApp.Start()
        DVXApp.UI(Sub()
                      Paths.GetPackage("VirtualDubMod").SetPath(DVXApp.Root & "stubs/programs/VirtualDubMod.exe")
                      ' The avifil32 stand-in does not yet open the scripts with a 0x0 resize written
                      ' while the source is new, so the target size the loading replaces is set first.
                      p.Width = 320
                      p.Height = 240
                  End Sub)
        g.Main.BeginInvoke(New MethodInvoker(Sub() g.Main.tbSource.Text = source))
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() p.SourceFrames > 0 AndAlso Not Application.OpenForms.OfType(Of DVX.WaitForm).Any)), 60)
        Return source
    End Function

    ''' <summary>
    ''' A Friend member (designer fields are Friend) of a DVX object.
    ''' </summary>
    Friend Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType.GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(o)
    End Function

    <Fact()> Public Sub SmartCropKeepsTheStartingCropWhenNoCandidateFits()
        DVXApp.Run(GetType(CalculatorTests), NameOf(SmartCropBody))
    End Sub

    Public Shared Sub SmartCropBody()
        DVXApp.Start()
        DVXApp.UI(Sub()
                      p.SourceWidth = 720
                      p.SourceHeight = 576
                      p.Width = 640
                      p.Height = 480
                      p.CropWidthMod = 16
                      p.CropLeft = 24
                      p.CropRight = 24
                      g.SmartCrop()
                      Assert.Equal({24, 24}, {p.CropLeft, p.CropRight})
                  End Sub)
    End Sub

    <Fact()> Public Sub SizeAndBitrateFollowEachOtherForTwoContainers()
        DVXApp.Run(GetType(CalculatorTests), NameOf(SizeAndBitrateBody))
    End Sub

    Public Shared Sub SizeAndBitrateBody()
        Dim source As String = StartWithSource()
        Dim bitrates As New List(Of Integer)

        For Each container In {"avi", "mkv"}
            DVXApp.UI(Sub()
                          g.Main.tbTarget.Text = IO.Path.ChangeExtension(source, container)
                          g.Calculator.tbSize.Text = "5"
                          Dim bitrate As Integer = CInt(g.Calculator.tbBitrate.Text)
                          Assert.True(bitrate > 500 AndAlso bitrate < 5000, container & ": " & bitrate)
                          Assert.Equal(bitrate, p.Bitrate)

                          ' The bitrate typed back gives the size it came from.
                          g.Calculator.tbSize.Text = "1"
                          g.Calculator.tbBitrate.Text = bitrate.ToString
                          Assert.Equal("5", g.Calculator.tbSize.Text)
                          Assert.Equal(5, p.Size)
                          bitrates.Add(bitrate)
                      End Sub)
        Next

        ' Matroska's overhead is smaller than AVI's, so the same size leaves more for the video.
        Assert.True(bitrates(1) > bitrates(0), String.Join(" ", bitrates))
    End Sub

    <Fact()> Public Sub NextWalksTheTipsToTheConfirmation()
        DVXApp.Run(GetType(CalculatorTests), NameOf(NextWalksTheTipsBody))
    End Sub

    Public Shared Sub NextWalksTheTipsBody()
        Dim source As String = StartWithSource()
        ' Before encoding, the required packages are checked and the confirmation shows BeSweet's
        ' command lines: those with no stand-in here are set to blank files of their names, as the
        ' paths dialog would set them.
        DVXApp.UI(Sub()
                      s.WarningWrongPrograms = False
                      For Each package As DVX.Package In Paths.GetPackages()
                          If (package.IsRequired OrElse package.Name = "BeSweet") AndAlso package.GetPath(False) = "" Then
                              Dim path As String = IO.Path.GetDirectoryName(source) & "/" & package.Filename
                              IO.File.WriteAllText(path, "")
                              package.SetPath(path)
                          End If
                      Next
                  End Sub)
        Dim tips As New List(Of String)
        Dim tip As String = CStr(DVXApp.UI(Function() g.Main.lblTip.Text))

        Do While tip <> Res("ResOK")
            Assert.DoesNotContain(tip, tips)
            tips.Add(tip)
            Assert.True(tips.Count < 20, String.Join(" | ", tips))
            tip = CStr(DVXApp.UI(Function()
                                     g.Main.bNext.PerformClick()
                                     Return g.Main.lblTip.Text
                                 End Function))
        Loop

        Assert.Contains(Res("Please crop the video in order to remove black borders"), tips)
        Assert.Contains(Res("ResMakeCompTest"), tips)
        ' At the confirmation the settings are shown; Cancel goes back without encoding.
        DVXApp.Dialog(Of DVX.EncodeConfirmForm)(Sub() g.Main.bNext.PerformClick(),
                                                 Sub(f)
                                                     Assert.Contains(p.Bitrate.ToString, f.tb.Text)
                                                     f.DialogResult = DialogResult.Cancel
                                                 End Sub)
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() Not Application.OpenForms.OfType(Of DVX.EncodeConfirmForm).Any)))
        Assert.False(CBool(DVXApp.UI(Function() Application.OpenForms.OfType(Of DVX.LogForm).Any)))
    End Sub

End Class
