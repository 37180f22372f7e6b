Imports System.Reflection
Imports DVX.OOP

Public Class ProjectFileTests

    <Fact()> Public Sub ProjectSavedWithCtrlSOpensAgainFromMenuAndRecentList()
        DVXApp.Run(GetType(ProjectFileTests), NameOf(SaveAndOpenBody))
    End Sub

    Public Shared Sub SaveAndOpenBody()
        DVXApp.Start()
        Dim dir = DVXApp.NewDir("dvxp-")
        Dim file = dir & "movie.dvx"
        SetProject(dir & "movie.avi", 1400, "DivX")

        Key(Keys.Control Or Keys.S)
        FileDialog(file)
        DVXApp.WaitFor(Function() IO.File.Exists(file))
        Assert.Equal("DVX - movie.dvx", DVXApp.UI(Function() g.Main.Text))

        Menu("ResetStandardProject")
        WaitForProject("", 700, "XviD")

        Menu("OpenDVXProjectFile")
        FileDialog(file)
        WaitForProject(dir & "movie.avi", 1400, "DivX")
        Assert.Equal(dir & "movie.avi", DVXApp.UI(Function() g.Main.tbSource.Text))
        Assert.Equal("1400", DVXApp.UI(Function() g.Calculator.Controls.Find("tbSize", True)(0).Text))

        Menu("ResetStandardProject")
        WaitForProject("", 700, "XviD")

        ' The recent list leaves out the standard project, so the saved file comes first.
        g.Main.BeginInvoke(New MethodInvoker(Sub() g.Main.tbbOpenProject.DropDownMenu.MenuItems(0).PerformClick()))
        WaitForProject(dir & "movie.avi", 1400, "DivX")
    End Sub

    <Fact()> Public Sub NewSourceStartsFromTheSavedStandardProject()
        DVXApp.Run(GetType(ProjectFileTests), NameOf(StandardProjectBody))
    End Sub

    Public Shared Sub StandardProjectBody()
        DVXApp.Start()
        Dim dir = DVXApp.NewDir("dvxp-")
        SetProject(dir & "movie.avi", 1234, "DivX")
        Menu("SaveStandardDVXProjectFile")
        DVXApp.WaitFor(Function() IO.File.Exists(DVX.Paths.SettingsDir.Path & "Standard.dvx"))

        ' Another source: the standard project is loaded first (after the question about the
        ' unsaved project), the file dialog then is left with Cancel.
        g.Main.BeginInvoke(New MethodInvoker(AddressOf g.Main.bOpenSourceFile.PerformClick))
        DVXApp.AnswerMessageBox(DialogResult.No)
        FileDialog(Nothing)
        WaitForProject("", 1234, "DivX")
        Assert.Equal(0, DVXApp.UI(Function() p.SourceWidth + p.SourceFiles.Count))

        Menu("ResetStandardProject")
        WaitForProject("", 700, "XviD")
        Menu("LoadStandardDVXProjectFile")
        WaitForProject("", 700, "XviD")
    End Sub

    <Fact()> Public Sub ClosingWithUnsavedChangesAsksToSave()
        DVXApp.Run(GetType(ProjectFileTests), NameOf(ClosingBody))
    End Sub

    Public Shared Sub ClosingBody()
        DVXApp.Start()
        Dim size = g.Calculator.Controls.Find("tbSize", True)(0)
        DVXApp.UI(Sub() size.Text = "1400")

        g.Main.BeginInvoke(New MethodInvoker(AddressOf g.Main.Close))
        DVXApp.AnswerMessageBox(DialogResult.Cancel)
        Assert.True(DVXApp.UI(Function() g.Main.Visible))

        ' Back to the loaded value: nothing to save, so the window closes without a question.
        DVXApp.UI(Sub() size.Text = "700")
        g.Main.BeginInvoke(New MethodInvoker(AddressOf g.Main.Close))
        DVXApp.WaitFor(Function() g.Main.IsDisposed)
    End Sub

    <Fact()> Public Sub UnsavedChangeIsSeenInsideTheProjectsParts()
        DVXApp.Run(GetType(ProjectFileTests), NameOf(CompareBody))
    End Sub

    ''' <summary>
    ''' Changes made in the codec pass dialogs, audio, project options and subtitle lists sit in
    ''' objects inside the project; the save question depends on CompareTo seeing them.
    ''' </summary>
    Public Shared Sub CompareBody()
        Dim a As New DVX.DVXProject
        a.Codec = DVX.Encoder.GetDivXDefaults()
        a.Audio0 = New DVX.AudioSettings
        a.DVD2AVICommandlineDefinition = DVX.CommandlineDefinition.GetDVD2AVIDefinition()
        a.Subtitles.Add(New DVX.Subtitle)

        For Each change In New Action(Of DVX.DVXProject)() { _
            Sub(x) x.Codec.SetStatic("VBR Mode", 1, DVX.Encoder.Pass.Second), _
            Sub(x) x.Codec.BinaryCredits = New Byte() {1}, _
            Sub(x) x.Audio0.Skew = 120, _
            Sub(x) CType(x.DVD2AVICommandlineDefinition.Switches(0), DVX.CommandlineSwitch).Value = "-IA=3", _
            Sub(x) CType(x.Subtitles(0), DVX.Subtitle).Enabled = True, _
            Sub(x) x.SetString("x", "y")}

            Dim b = CType(ObjectHelp.GetClone(a), DVX.DVXProject)
            Assert.Equal(0, a.CompareTo(b))
            change(b)
            Assert.Equal(1, a.CompareTo(b))
        Next
    End Sub

    <Fact()> Public Sub ToolbarOpenAndSaveDoWhatTheMenuDoes()
        DVXApp.Run(GetType(ProjectFileTests), NameOf(ToolbarBody))
    End Sub

    Public Shared Sub ToolbarBody()
        DVXApp.Start()
        Dim dir = DVXApp.NewDir("dvxp-")
        Dim file = dir & "clip.dvx"
        SetProject(dir & "clip.avi", 1400, "DivX")

        Click(g.Main.tbbSaveProject)
        FileDialog(file)
        DVXApp.WaitFor(Function() IO.File.Exists(file))

        Menu("ResetStandardProject")
        WaitForProject("", 700, "XviD")

        Click(g.Main.tbbOpenProject)
        FileDialog(file)
        WaitForProject(dir & "clip.avi", 1400, "DivX")
        Assert.Equal("DVX - clip.dvx", DVXApp.UI(Function() g.Main.Text))
    End Sub

    Shared Sub WaitForProject(ByVal source As String, ByVal size As Integer, ByVal codec As String)
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() p.Source = source AndAlso p.Size = size AndAlso p.Codec.Name = codec)), 10)
    End Sub

    ''' <summary>
    ''' A project as the user sets it up: a source (taken as prepared, which is the source job's
    ''' part), the size in the calculator and a codec from the encoder button's menu.
    ''' </summary>
    Shared Sub SetProject(ByVal source As String, ByVal size As Integer, ByVal codec As String)
        DVXApp.UI(Sub()
                      g.Main._Block_tbSource_TextChanged = True
                      g.Main.tbSource.Text = source
                      g.Main._Block_tbSource_TextChanged = False
                      p.SourceWidth = 320
                      p.SourceHeight = 240
                      g.Calculator.Controls.Find("tbSize", True)(0).Text = size.ToString
                      If Not g.InstalledCodecs.Cast(Of DVX.Encoder).Any(Function(c) c.Name = codec) Then
                          g.InstalledCodecs.Add(s.Codecs.Cast(Of DVX.Encoder).First(Function(c) c.Name = codec))
                          g.Main.CodecMenu()
                      End If
                      g.Main.tbbEncoder.DropDownMenu.MenuItems.Cast(Of MenuItem).First(Function(i) i.Text = codec).PerformClick()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Clicks the main menu item whose target is `method`, without waiting (it may open a dialog).
    ''' </summary>
    Shared Sub Menu(ByVal method As String)
        g.Main.BeginInvoke(New MethodInvoker(Sub() g.Main.GenericMenuItems.Keys.Cast(Of MenuItem).First( _
            Function(i) g.Main.GenericMenuItems(i).MethodName = method).PerformClick()))
    End Sub

    ''' <summary>
    ''' A plain left click on the button part of a toolbar button, without waiting.
    ''' </summary>
    Shared Sub Click(ByVal b As ToolBarButton)
        g.Main.BeginInvoke(New MethodInvoker(Sub()
                                                 Dim r = b.Rectangle
                                                 Dim a As New MouseEventArgs(MouseButtons.Left, 1, r.Left + 8, r.Top + 8, 0)
                                                 For Each m In {"OnMouseDown", "OnMouseUp"}
                                                     GetType(Control).GetMethod(m, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(b.Parent, {a})
                                                 Next
                                             End Sub))
    End Sub

    ''' <summary>
    ''' A key press on the main window, without waiting.
    ''' </summary>
    Shared Sub Key(ByVal k As Keys)
        g.Main.BeginInvoke(New MethodInvoker(Sub() GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g.Main, {New KeyEventArgs(k)})))
    End Sub

    ''' <summary>
    ''' Waits for Mono's file dialog, enters `path` as file name and confirms; Nothing cancels.
    ''' </summary>
    Shared Sub FileDialog(ByVal path As String)
        Dim d As FileDialog = Nothing
        Dim field = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(d)
        DVXApp.WaitFor(Function()
                           d = CType(DVXApp.UI(Function() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).Select( _
                               Function(f) f.GetType.GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)).OfType(Of FileDialog).FirstOrDefault), FileDialog)
                           Return d IsNot Nothing
                       End Function)
        DVXApp.UI(Sub()
                      If path Is Nothing Then
                          CType(field("cancelButton"), Button).PerformClick()
                      Else
                          CType(field("fileNameComboBox"), ComboBox).Text = path
                          CType(field("openSaveButton"), Button).PerformClick()
                      End If
                  End Sub)
    End Sub

End Class
