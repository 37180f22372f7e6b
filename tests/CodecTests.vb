Imports System.Reflection
Imports DVX.OOP

''' <summary>
''' The compressibility check, the encoder choice and the codec settings.
''' </summary>
Public Class CodecTests

    ''' <summary>
    ''' The item of the menu whose text starts with text, searched through all submenus.
    ''' </summary>
    Shared Function FindItem(ByVal items As Menu.MenuItemCollection, ByVal text As String) As MenuItem
        ' Searches depth-first: each item is checked before its submenu, so a match nearer the top
        ' wins. The "&" mnemonic markers are stripped before comparing. Nothing is returned when
        ' no item of any depth matches.
        For Each i As MenuItem In items
            If i.Text.Replace("&", "").StartsWith(text) Then Return i
            Dim found = FindItem(i.MenuItems, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The collection is passed as a function and read only inside the posted delegate, so the menu
    ''' is read on the UI thread. BeginInvoke returns at once, since the click may open a modal
    ''' window that would block an Invoke.
    ''' </summary>
    Shared Sub Click(ByVal items As Func(Of Menu.MenuItemCollection), ByVal text As String)
        g.Main.BeginInvoke(New MethodInvoker(Sub() FindItem(items(), text).PerformClick()))
    End Sub

    Shared Function MainMenu() As Menu.MenuItemCollection
        Return g.Main.Menu.MenuItems
    End Function

    Shared Function EncoderMenu() As Menu.MenuItemCollection
        Return g.Main.tbbEncoder.DropDownMenu.MenuItems
    End Function

    ''' <summary>
    ''' The checks below treat "no DVX.WaitForm open" as the sign that a started operation has
    ''' ended.
    ''' </summary>
    Shared Function Idle() As Boolean
        Return CBool(DVXApp.UI(Function() Not Application.OpenForms.OfType(Of DVX.WaitForm).Any))
    End Function

    <Fact()> Public Sub CompressibilityCheckShowsTheSampledTestEncode()
        DVXApp.Run(GetType(CodecTests), NameOf(CompressibilityBody))
    End Sub

    Public Shared Sub CompressibilityBody()
        Dim source As String = CalculatorTests.StartWithSource()
        ' The source path minus its extension plus "_Temp.avi": .../movie.avi gives
        ' .../movie_Temp.avi.
        Dim temp As String = IO.Path.ChangeExtension(source, Nothing) & "_Temp.avi"

        Click(AddressOf MainMenu, Res("Compressibility Check"))
        ' Both are needed: the file can exist before the wait window has closed.
        DVXApp.WaitFor(Function() IO.File.Exists(temp) AndAlso Idle(), 60)

        ' Bits per pixel and frame of the test file; its frames are those of the sampled script.
        Dim frames As Integer = CInt(Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("ffprobe", "-v error -select_streams v:0 -show_entries stream=nb_frames -of csv=p=0 """ & temp & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd.Trim)
        Dim comp As Double = CDbl(DVXApp.UI(Function() p.Comresibility))
        ' Worked example at 320x240: a 40 000-byte test file gives 320 000 bits / 14 frames / 76
        ' 800 pixels ≈ 0.298 bits per pixel, compared to six decimals.
        Assert.Equal(14, frames)
        Assert.Equal(New IO.FileInfo(temp).Length * 8 / frames / CInt(DVXApp.UI(Function() p.Width * p.Height)), comp, 6)
        Assert.InRange(comp, 0.01, 2)
        Assert.Equal(Math.Round(comp, 2).ToString, CStr(DVXApp.UI(Function() g.Calculator.lblComp.Text)))
        ' The source is 10 s at 25 fps, so 250 frames. A 14-frame range every 280 frames yields
        ' one range, which is the 14 frames checked above.
        Assert.Contains("SelectRangeEvery(280,14)", IO.File.ReadAllText(IO.Path.ChangeExtension(source, Nothing) & "_Temp.avs"))

        ' Without a result file the check says so and the value stays.
        IO.File.Delete(temp)
        ' Deleting the source as well keeps the second check from making a new test file.
        IO.File.Delete(source)
        Click(AddressOf MainMenu, Res("Compressibility Check"))
        Dim box As Form = Nothing
        DVXApp.WaitFor(Function()
                           ' The error box is found by its caption among all open forms, read on
                           ' the UI thread.
                           box = CType(DVXApp.UI(Function() Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(f) f.Text = Res("DVX Error"))), Form)
                           Return box IsNot Nothing
                       End Function)
        ' The box's private string fields are scanned for the message, so no field name is relied
        ' on.
        Assert.Contains(box.GetType.GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Select(Function(f) TryCast(f.GetValue(box), String)), Function(t) t = "CompTest failed")
        ' Setting DialogResult on the box's own thread ends its modal loop.
        box.Invoke(Sub() box.DialogResult = DialogResult.OK)
        DVXApp.WaitFor(AddressOf Idle)
        Assert.Equal(comp, CDbl(DVXApp.UI(Function() p.Comresibility)))
        Assert.Equal(Math.Round(comp, 2).ToString, CStr(DVXApp.UI(Function() g.Calculator.lblComp.Text)))
    End Sub

    <Fact()> Public Sub ChosenCodecPersistsInTheProject()
        DVXApp.Run(GetType(CodecTests), NameOf(ChosenCodecBody))
    End Sub

    Public Shared Sub ChosenCodecBody()
        DVXApp.Start()
        ' GetTempFileName creates an empty file. Appending ".dvx" gives a different, unused path
        ' for the project.
        Dim project As String = IO.Path.GetTempFileName & ".dvx"
        ' The order is checked too: XviD first, then DivX.
        Assert.Equal({"XviD", "DivX"}, DVXApp.UI(Function() g.InstalledCodecs.Cast(Of DVX.Encoder).Select(Function(c) c.Name).ToArray))
        Click(AddressOf EncoderMenu, "DivX")
        ' Click only posts the click, so the codec name is polled until the change lands.
        DVXApp.WaitFor(Function() CStr(DVXApp.UI(Function() p.Codec.Name)) = "DivX")

        DVXApp.UI(Sub()
                      g.Main.SaveProfile(project)
                      ' Opening Standard.dvx switches back to XviD. The DivX seen after reopening
                      ' the project must then come from the saved file.
                      g.Main.OpenProfile(Paths.SettingsDir.Path & "Standard.dvx")
                      Assert.Equal("XviD", p.Codec.Name)
                      g.Main.OpenProfile(project)
                      Assert.Equal("DivX", p.Codec.Name)
                      Assert.Equal(p.Codec.ImageIndex, g.Main.tbbEncoder.ImageIndex)
                  End Sub)
    End Sub

    <Fact()> Public Sub XviDFormValuesAreWrittenToTheEncoder()
        DVXApp.Run(GetType(CodecTests), NameOf(XviDFormBody))
    End Sub

    Public Shared Sub XviDFormBody()
        DVXApp.Start()
        Dim options As DVX.OptionsForm = Nothing
        ' Action > Encoder... opens the options on the codec page; "Common" opens XviD's form.
        DVXApp.Dialog(Of DVX.OptionsForm)(Sub() FindItem(MainMenu, Res("Encoder")).PerformClick(), Sub(f) options = f)
        ' The options form opened on the codec page, which holds the "Common" button.
        Dim page = DirectCast(DVXApp.UI(Function() options.ActiveSettingsControl), DVX.OptionsCodec)
        DVXApp.Dialog(Of DVX.XviDForm)(Sub() page.bCommon.PerformClick(),
                                        Sub(f)
                                            ' Index 3 is asserted below as max_bframes 2 and
                                            ' use_bvop 1.
                                            f.cbBFrames.SelectedIndex = 3
                                            f.cbIFrames.Text = "300"
                                            f.cbChromaMotion.Checked = False
                                            f.cbXviDPasses.Text = "1"
                                            f.bnOK.PerformClick()
                                        End Sub)
        ' Either way, the XviD form's modal loop is over, so the options form's OK can be clicked.
        ' bOK is Friend, hence the reflective lookup.
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() Not options.Visible OrElse Not Application.OpenForms.OfType(Of DVX.XviDForm).Any)))
        DVXApp.UI(Sub() CType(CalculatorTests.Member(options, "bOK"), Button).PerformClick())

        ' Each value is checked in a different one of the codec's static tables, so the form's
        ' settings reach more than one pass.
        DVXApp.UI(Sub()
                      Assert.Equal("XviD", p.Codec.Name)
                      Assert.Equal(2, p.Codec.StaticFirstPass("max_bframes"))
                      Assert.Equal(1, p.Codec.StaticSecondPass("use_bvop"))
                      Assert.Equal(300, p.Codec.StaticCompTest("max_key_interval"))
                      Assert.Equal(0, p.Codec.StaticCredits("chromame"))
                      Assert.Equal(1, p.Codec.Passes)
                      Assert.Equal(0, p.Codec.StaticSecondPass("mode"))
                  End Sub)
    End Sub

    <Fact()> Public Sub ReturnValueDesiredSizeReachesTheCodecRegistry()
        DVXApp.Run(GetType(CodecTests), NameOf(DesiredSizeBody))
    End Sub

    Public Shared Sub DesiredSizeBody()
        CalculatorTests.StartWithSource()
        DVXApp.UI(Sub() g.Calculator.tbSize.Text = "5")
        Dim bitrate As Integer = CInt(DVXApp.UI(Function() p.Bitrate))
        ' Mono keeps the registry as XML under ~/.mono/registry. The file is deleted so that only
        ' values written by this click are read.
        Dim values As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".mono/registry/CurrentUser/software/gnu/xvid/values.xml")
        If IO.File.Exists(values) Then IO.File.Delete(values)

        ' The encoder drop-down's "First Pass" writes the pass values, then opens the codec's dialog.
        Click(AddressOf EncoderMenu, Res("First Pass"))
        ' The text as read then: each value written after it rewrites the file.
        Dim text As String = ""
        ' The file is rewritten per value, so the text kept is the first read that holds
        ' desired_size.
        DVXApp.WaitFor(Function()
                           text = If(IO.File.Exists(values), IO.File.ReadAllText(values), "")
                           Return text.Contains("desired_size")
                       End Function, 60)

        ' XviD's "Return ..." value for 10 s at 25 fps: the video's KB plus 0.024 KB a frame.
        Dim expected As Integer = CInt((((bitrate * 10) / 8) / 1.024) + (10 * 25 * 0.024))
        Assert.Matches("name=""desired_size""\s+type=""int"">" & expected & "<", text)
        ' The same write sets mode to 1, beside the size.
        Assert.Matches("name=""mode""\s+type=""int"">1<", text)
    End Sub

End Class
