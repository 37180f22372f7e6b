Imports System.Collections.Generic
Imports System.Reflection
Imports Microsoft.Win32
Imports DVX.OOP

''' <summary>
''' Plug-ins: the editor compiles the example, the next start loads it and it takes part.
''' </summary>
Public Class PluginTests

    Const Tip As String = "ExamplePlugin says hello. Click Next to go on."

    <Fact()> Public Sub EditorCompilesTheExampleAndTheNextStartUsesIt()
        DVXApp.Run(GetType(PluginTests), NameOf(CompileBody))
        DVXApp.Run(GetType(PluginTests), NameOf(ActiveBody))
        DVXApp.Run(GetType(PluginTests), NameOf(InactiveBody))
    End Sub

    Public Shared Sub CompileBody()
        DVXApp.Start()
        Dim dll As String = DVX.Paths.PluginsDir.Replace("\", "/") & "ExamplePlugin.dll"
        Dim editor As DVX.PluginEditor = OpenEditor()
        Try
            Assert.Equal(IO.File.ReadAllText(DVXApp.BinDir & "ExamplePlugin.cs"), CStr(DVXApp.UI(Function() editor.tec.Document.TextContent)))
            Compile(editor, dll)
            Assert.Contains(Res("Please restart DVX"), Answer())
            Assert.True(IO.File.Exists(dll))
        Finally
            CloseEditor(editor)
        End Try
        DVXApp.ExitProgram()
    End Sub

    Public Shared Sub ActiveBody()
        DVXApp.StartAgain()

        ' Listed and active in Settings > Plugins.
        Dim page As DVX.SettingsPlugins = OpenPluginsPage()
        Dim list As CheckedListBox = DVXApp.Ctl(Of CheckedListBox)(page, "clbPlugins")
        DVXApp.UI(Sub()
                      Assert.Equal({"ExamplePlugin"}, list.Items.Cast(Of Object).Select(Function(i) i.ToString))
                      Assert.True(list.GetItemChecked(0))
                      list.SelectedIndex = 0
                      Assert.Equal(Res("Active") & " 1.0.0.0", DVXApp.Ctl(Of Label)(page, "lStatus").Text & " " & DVXApp.Ctl(Of Label)(page, "lVersion").Text)
                  End Sub)
        DVXApp.UI(AddressOf page.Form.Close)

        ' Its tip shows in the assistant, and Next goes on past it.
        Dim source As String = LoadSource()
        Dim target As String = IO.Path.GetDirectoryName(source) & "/target.avi"
        DVXApp.UI(Sub()
                      g.Main.tbTarget.Text = target
                      g.Calculator.tbSize.Text = "1"
                  End Sub)
        Dim tips As New List(Of String)
        Do
            tips.Add(CStr(DVXApp.UI(Function() g.Main.lblTip.Text)))
            Assert.True(tips.Count < 20, String.Join(" | ", tips))
            If tips.Last = Res("ResOK") Then Exit Do
            DVXApp.UI(Sub() g.Main.bNext.PerformClick())
        Loop
        Assert.Contains(Tip, tips)

        ' An encode's log names it and holds the line it writes at the end. The encode runs on the
        ' program's thread, as in batch mode, and leaves no folder to open at its end.
        DVXApp.UI(Sub() g.MinimizedWindows = True)
        g.Main.BeginInvoke(New MethodInvoker(AddressOf g.Main.Encode))
        Dim log As String = IO.Path.ChangeExtension(target, Nothing) & "_DVX.log"
        DVXApp.WaitFor(Function() IO.File.Exists(log) AndAlso IO.File.ReadAllText(log).Contains("ExamplePlugin: the encoding has ended."), 90)
        DVXApp.UI(Sub() g.MinimizedWindows = False)
        Assert.Matches("Loaded DVX Plugins -+\s+ExamplePlugin: 1\.0\.0\.0", IO.File.ReadAllText(log))

        ' Deactivated: the restart notice, then it is listed but not created.
        page = OpenPluginsPage()
        DVXApp.UI(Sub()
                      DVXApp.Ctl(Of CheckedListBox)(page, "clbPlugins").SetItemChecked(0, False)
                      CType(CalculatorTests.Member(page.Form, "bOK"), Button).PerformClick()
                  End Sub)
        Assert.Contains(Res("Please restart DVX."), Answer())
        DVXApp.ExitProgram()
    End Sub

    Public Shared Sub InactiveBody()
        DVXApp.StartAgain()
        DVXApp.UI(Sub()
                      Assert.Equal({"ExamplePlugin"}, DVX.DVXPluginHelp.HelpObjects.Cast(Of DVX.DVXPluginHelp).Select(Function(h) h.ToString))
                      Assert.Null(DVX.DVXPluginHelp.HelpObjects.Cast(Of DVX.DVXPluginHelp).Single.PluginInstance)
                  End Sub)
    End Sub

    <Fact()> Public Sub SourceThatDoesNotCompileShowsItsErrorsAndMakesNoDll()
        DVXApp.Run(GetType(PluginTests), NameOf(CompileErrorBody))
    End Sub

    ''' <summary>
    ''' A Visual Basic plug-in opened in the editor: with an error in it, then as written (using
    ''' DateTime and vbLf with no Imports of its own).
    ''' </summary>
    Public Shared Sub CompileErrorBody()
        DVXApp.Start()
        Dim vb As String = IO.Path.GetTempFileName & "TipPlugin.vb"
        Dim dll As String = DVX.Paths.PluginsDir.Replace("\", "/") & "TipPlugin.dll"
        IO.File.WriteAllText(vb, "Public Class TipInformation" & vbLf & "    Inherits DVX.DVXPluginInformation" & vbLf & "End Class" & vbLf &
                                 "Public Class TipPlugin" & vbLf & "    Inherits DVX.DVXPlugin ' the hooks" & vbLf &
                                 "    Public Loaded As String = DateTime.Now.ToString & vbLf" & vbLf & "End Class" & vbLf)
        Dim editor As DVX.PluginEditor = OpenEditor()
        Try
            editor.BeginInvoke(New MethodInvoker(AddressOf editor.miOpen.PerformClick))
            ProjectFileTests.FileDialog(vb)
            DVXApp.WaitFor(Function() CStr(DVXApp.UI(Function() editor._Path)) = vb)
            DVXApp.UI(Sub() editor.tec.Document.TextContent = editor.tec.Document.TextContent.Replace("DVXPlugin '", "DVXPlugins '"))
            Compile(editor, dll)
            Assert.Matches("5,\d+: error BC30002: Type 'DVX.DVXPlugins' is not defined", Answer())
            Assert.False(IO.File.Exists(dll))

            DVXApp.UI(Sub() editor.tec.Document.TextContent = IO.File.ReadAllText(vb))
            Compile(editor, dll)
            Assert.Contains(Res("Please restart DVX"), Answer())
            Assert.True(IO.File.Exists(dll))

            ' File > Open, No to saving the edit, then Cancel in the file dialog: the edit stays.
            DVXApp.UI(Sub() editor.tec.Document.TextContent &= "' edited" & vbLf)
            Dim open = editor.BeginInvoke(New MethodInvoker(AddressOf editor.miOpen.PerformClick))
            DVXApp.AnswerMessageBox(DialogResult.No, Res("Save"))
            ProjectFileTests.FileDialog(Nothing)
            DVXApp.WaitFor(Function() open.IsCompleted)
            Assert.EndsWith("' edited" & vbLf, CStr(DVXApp.UI(Function() editor.tec.Document.TextContent)))
        Finally
            CloseEditor(editor)
        End Try
    End Sub

    <Fact()> Public Sub WarningOnlyAfterARunThatDidNotClose()
        DVXApp.Run(GetType(PluginTests), NameOf(KilledRunBody))
        ' A start that ends on the command-line help closes properly too (and, started after a
        ' closed run, shows no warning before its help).
        DVXApp.ConfirmCommandLineHelp()
        DVXApp.Run(GetType(PluginTests), NameOf(NoWarningBody))
    End Sub

    ''' <summary>
    ''' The example plug-in built into the Plugins folder, and the run before left "open" as a
    ''' killed run leaves it.
    ''' </summary>
    Public Shared Sub KilledRunBody()
        DVXApp.Seed()
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\DVX")
        Dim plugins As String = CStr(key.GetValue("SettingsDir")) & "Plugins/"
        IO.Directory.CreateDirectory(plugins)
        Process.Start("mcs", "-target:library -r:""" & DVXApp.BinDir & "DVX.exe"" -out:""" & plugins & "ExamplePlugin.dll"" """ & DVXApp.BinDir & "ExamplePlugin.cs""").WaitForExit()
        key.SetValue("CorrectClosed", "open")
        key.Close()

        DVXApp.StartAgain(False)
        Dim warning As String = Answer()
        DVXApp.WaitForMain()
        Assert.Contains(Res("ResCorrectClosed"), warning)
        DVXApp.UI(Sub()
                      Assert.Null(DVX.DVXPluginHelp.HelpObjects.Cast(Of DVX.DVXPluginHelp).Single.PluginInstance)
                      Assert.Contains("ExamplePlugin", s.InactivePlugins.Cast(Of String))
                  End Sub)
        DVXApp.ExitProgram()
    End Sub

    Public Shared Sub NoWarningBody()
        DVXApp.StartAgain()
        Assert.False(CBool(DVXApp.UI(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType.Name = "MessageBoxForm"))))
        Assert.Equal("open", Registry.LocalMachine.OpenSubKey("Software\DVX").GetValue("CorrectClosed"))
    End Sub

    Shared Function OpenEditor() As DVX.PluginEditor
        DVXApp.ClickMenu(Res("Extras"), Res("Plugin Editor") & "...")
        Return DVXApp.WaitForForm(Of DVX.PluginEditor)()
    End Function

    ''' <summary>
    ''' Closes the editor; the question about unsaved text gets No.
    ''' </summary>
    Shared Sub CloseEditor(ByVal editor As DVX.PluginEditor)
        editor.BeginInvoke(New MethodInvoker(AddressOf editor.Close))
        DVXApp.WaitFor(Function()
                           For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList
                               box.Invoke(Sub() box.Controls.OfType(Of Button).First(Function(b) b.Text = "No").PerformClick())
                           Next
                           Return Not CBool(DVXApp.UI(Function() Application.OpenForms.OfType(Of DVX.PluginEditor).Any))
                       End Function)
    End Sub

    ''' <summary>
    ''' File > Compile, into dll (entered in the file dialog).
    ''' </summary>
    Shared Sub Compile(ByVal editor As DVX.PluginEditor, ByVal dll As String)
        editor.BeginInvoke(New MethodInvoker(AddressOf editor.miCompile.PerformClick))
        ProjectFileTests.FileDialog(dll)
    End Sub

    ''' <summary>
    ''' Extras > Settings, opened on its Plugins page.
    ''' </summary>
    Shared Function OpenPluginsPage() As DVX.SettingsPlugins
        Dim page As DVX.SettingsPlugins = Nothing
        DVXApp.UI(Sub() s.SetString("LastControlSettingsForm", Res("Plugins")))
        DVXApp.Dialog(Of DVX.SettingsForm)(Sub() DVXApp.ClickMenu(Res("Extras"), Res("Settings") & "..."), Sub(f) page = CType(f.ActiveSettingsControl, DVX.SettingsPlugins))
        Return page
    End Function

    ''' <summary>
    ''' A new source in the running program, as CalculatorTests.StartWithSource opens it, with
    ''' the packages the encode checks as CalculatorTests.NextWalksTheTipsBody sets them.
    ''' </summary>
    Shared Function LoadSource() As String
        Dim source As String = CalculatorTests.MakeSource()
        DVXApp.UI(Sub()
                      DVX.Paths.GetPackage("VirtualDubMod").SetPath(DVXApp.Root & "stubs/programs/VirtualDubMod.exe")
                      p.Width = 320
                      p.Height = 240
                      s.WarningWrongPrograms = False
                      For Each package As DVX.Package In DVX.Paths.GetPackages()
                          If (package.IsRequired OrElse package.Name = "BeSweet") AndAlso package.GetPath(False) = "" Then
                              IO.File.WriteAllText(IO.Path.GetDirectoryName(source) & "/" & package.Filename, "")
                              package.SetPath(IO.Path.GetDirectoryName(source) & "/" & package.Filename)
                          End If
                      Next
                  End Sub)
        g.Main.BeginInvoke(New MethodInvoker(Sub() g.Main.tbSource.Text = source))
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() p.SourceFrames > 0 AndAlso Not Application.OpenForms.OfType(Of DVX.WaitForm).Any)), 60)
        Return source
    End Function

    ''' <summary>
    ''' Waits for a message box, closes it and gives its title and text.
    ''' </summary>
    Shared Function Answer() As String
        Dim box As Form = Nothing
        DVXApp.WaitFor(Function()
                           box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.GetType.Name = "MessageBoxForm")
                           Return box IsNot Nothing
                       End Function)
        Return CStr(box.Invoke(Function()
                                   Dim text As String = String.Join(vbLf, box.GetType.GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Select(Function(f) TryCast(f.GetValue(box), String)).Where(Function(t) t IsNot Nothing))
                                   box.Controls.OfType(Of Button).First.PerformClick()
                                   Return text
                               End Function))
    End Function

End Class
