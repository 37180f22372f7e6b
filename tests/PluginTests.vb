Imports System.Collections.Generic
Imports System.Reflection
Imports Microsoft.Win32
Imports DVX.OOP

''' <summary>
''' Plug-ins: the editor compiles the example, the next start loads it and it takes part (jobs 27, 28).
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

    Shared Function OpenEditor() As DVX.PluginEditor
        CodecTests.Click(AddressOf CodecTests.MainMenu, Res("Plugin Editor"))
        Return DVXApp.WaitForForm(Of DVX.PluginEditor)()
    End Function

    Shared Sub CloseEditor(ByVal editor As DVX.PluginEditor)
        editor.Invoke(New MethodInvoker(AddressOf editor.Close))
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() Not Application.OpenForms.OfType(Of DVX.PluginEditor).Any)))
    End Sub

    ''' <summary>
    ''' File > Compile, into the file the dialog offers, which must be dll.
    ''' </summary>
    Shared Sub Compile(ByVal editor As DVX.PluginEditor, ByVal dll As String)
        editor.BeginInvoke(New MethodInvoker(AddressOf editor.miCompile.PerformClick))
        ProjectFileTests.FileDialog(dll)
    End Sub

    ''' <summary>
    ''' The settings dialog, opened on its Plugins page.
    ''' </summary>
    Shared Function OpenPluginsPage() As DVX.SettingsPlugins
        Dim page As DVX.SettingsPlugins = Nothing
        DVXApp.UI(Sub() s.SetString("LastControlSettingsForm", Res("Plugins")))
        DVXApp.Dialog(Of DVX.SettingsForm)(Sub() Call New DVX.SettingsForm().ShowDialog(), Sub(f) page = CType(f.ActiveSettingsControl, DVX.SettingsPlugins))
        Return page
    End Function

    ''' <summary>
    ''' A new source in the running program, as CalculatorTests.StartWithSource opens it, with
    ''' the packages the encode checks as CalculatorTests.NextWalksTheTipsBody sets them.
    ''' </summary>
    Shared Function LoadSource() As String
        Dim source As String = CalculatorTests.MakeSource()
        DVXApp.UI(Sub()
                      DVX.Paths.GetPackage("VirtualDubMod").SetPath(CalculatorTests.Root & "stubs/programs/VirtualDubMod.exe")
                      p.Width = 320
                      p.Height = 240
                      s.WarningWrongPrograms = False
                      For Each package As DVX.Package In DVX.Paths.GetPackages()
                          If (package.IsRequired OrElse package.Name = "BeSweet") AndAlso package.GetPath(False) = "" Then
                              IO.File.WriteAllText(IO.Path.GetDirectoryName(source) & "/" & package.Filename, "")
                              package.SetPath(IO.Path.GetDirectoryName(source) & "/" & package.Filename)
                          End If
                      Next
                      g.Main.tbSource.Text = source
                  End Sub)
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
