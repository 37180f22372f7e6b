Imports System.Reflection
Imports System.Text.RegularExpressions
Imports DVX
Imports DVX.OOP
Imports Microsoft.Win32

''' <summary>
''' The AviSynth quick-choice buttons, the script editor and the filter description editor.
''' </summary>
Public Class AviSynthTests

    ''' <summary>
    ''' DVX's start with an AviSynth plug-ins folder holding a user function (the editor reads
    ''' user functions there).
    ''' </summary>
    Public Shared Sub Start()
        ' The GUID makes a new plug-ins folder on each run. It is written and registered before
        ' DVXApp.Start, so the folder is in place when DVX starts.
        Dim plugins = Path.Combine(Path.GetTempPath, "dvx-plugins-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(plugins)
        ' The body sits on the same line as the parameter list, which EditorBody uses to check
        ' where the parameter text ends.
        File.WriteAllText(Path.Combine(plugins, "MySharpen.avsi"), "function MySharpen(clip c, float ""amount"") { return c.Sharpen(amount) }")
        Dim key = Registry.LocalMachine.CreateSubKey("SOFTWARE\AviSynth")
        key.SetValue("plugindir2_5", plugins)
        key.Close()
        DVXApp.Start()
    End Sub

    ''' <summary>
    ''' Clicks the menu item whose text starts with text, without waiting (it may open a modal window).
    ''' </summary>
    Public Shared Function ClickMenu(ByVal menu As Menu, ByVal text As String) As IAsyncResult
        ' StartsWith lets the caller leave off the end of the caption. First throws if no item
        ' matches.
        Dim item = MenuHelp.GetItems(menu).Cast(Of MenuItem).First(Function(m) m.Text.StartsWith(text))
        ' BeginInvoke queues the click on the UI thread and returns at once, so a modal window
        ' that the click opens doesn't block the test thread.
        Return g.Main.BeginInvoke(New MethodInvoker(AddressOf item.PerformClick))
    End Function

    ''' <summary>
    ''' Sets whether Mono takes Ctrl as held down (its keyboard state by virtual key).
    ''' </summary>
    Shared Sub SetCtrl(ByVal down As Boolean)
        ' Mono's X11 driver keeps the keyboard state in a private static field, so it is reached
        ' by reflection.
        Dim keyboard = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim table = CType(keyboard.GetType.GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(keyboard), Byte())
        ' The table is indexed by virtual key. The high bit, &H80, marks a key as down, as in
        ' Windows key-state tables, so the form sees Ctrl held without any real key event.
        table(Keys.ControlKey) = If(down, CByte(&H80), CByte(0))
    End Sub

    Shared Function Region(ByVal script As String, ByVal name As String) As String
        ' The lazy [\s\S]*? stops at the first "#End name", and the optional \r?\n? takes a region
        ' with or without a final line break. "#Noise\r\nFluxSmoothT(8)\r\n#End Noise" gives
        ' "FluxSmoothT(8)". With no match, group 1's Value is an empty string.
        Return Regex.Match(script, "#" & name & "\r?\n([\s\S]*?)\r?\n?#End " & name).Groups(1).Value
    End Function

    <Fact()> Public Sub QuickChoiceButtonsSwitchRegions()
        DVXApp.Run(GetType(AviSynthTests), NameOf(QuickChoiceButtonsBody))
    End Sub

    Public Shared Sub QuickChoiceButtonsBody()
        Start()
        Dim dir = DVXApp.NewDir("dvx-")
        DVXApp.UI(Sub()
                      p.Source = dir & "movie.avi"
                      p.Name = "movie"
                      ' Going by the asserts below, button 10 sets the Resize region and button 15
                      ' sets the Noise region, the second in the credits script too.
                      g.Main.rbAviSynthMenu10.PerformClick()
                      g.Main.rbAviSynthMenu15.PerformClick()
                      ' The written movie.avs has the macros solved, while p.AVS keeps
                      ' %target_width% and %target_height%, as the asserts show.
                      g.WriteAVSScripts(False, "")
                  End Sub)
        Dim avs = CStr(DVXApp.UI(Function() p.AVS))
        Assert.Equal("BicubicResize(%target_width%,%target_height%,0,0.5)", Region(avs, "Resize"))
        Assert.Equal("FluxSmoothT(8)", Region(avs, "Noise"))
        Assert.Equal("FluxSmoothT(8)", Region(CStr(DVXApp.UI(Function() p.AVSCredits)), "Noise"))
        Dim written = File.ReadAllText(dir & "movie.avs")
        Assert.Contains("BicubicResize(", written)
        Assert.Contains("FluxSmoothT(8)", written)
        Assert.DoesNotContain("%target_width%", written)

        ' Ctrl+click edits the caption and value of "Low"; a click then writes the new value.
        SetCtrl(True)
        DVXApp.Dialog(Of AviSynthMenuEditor)(Sub() g.Main.rbAviSynthMenu13.PerformClick(),
                                             Sub(f)
                                                 SetCtrl(False)
                                                 Assert.Equal("FluxSmoothT(2)", f.tbValue.Text)
                                                 f.tbName.Text = "Light"
                                                 f.tbValue.Text = "FluxSmoothT(3)"
                                                 f.bOK.PerformClick()
                                             End Sub)
        ' The dialog is answered on its own, so the test waits until it is gone before reading the
        ' script.
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() Not Application.OpenForms.OfType(Of AviSynthMenuEditor).Any)))
        ' Editing the button changes only its caption and value; Noise keeps the value that button
        ' 15 wrote.
        Assert.Equal("FluxSmoothT(8)", Region(CStr(DVXApp.UI(Function() p.AVS)), "Noise"))
        DVXApp.UI(Sub()
                      Assert.Equal("Light", g.Main.rbAviSynthMenu13.Text)
                      g.Main.rbAviSynthMenu13.PerformClick()
                  End Sub)
        Assert.Equal("FluxSmoothT(3)", Region(CStr(DVXApp.UI(Function() p.AVS)), "Noise"))

        ' A script without the Noise region: a warning, and the other regions still switch.
        DVXApp.UI(Sub() p.AVS = Regex.Replace(p.AVS, "#Noise[\s\S]+#End Noise", ""))
        ' The click shows a message box, which would block a synchronous call, so the click is
        ' queued and the box is answered from the test thread.
        g.Main.BeginInvoke(New MethodInvoker(AddressOf g.Main.rbAviSynthMenu9.PerformClick))
        Assert.Contains("""Noise"" couldn't be found", DVXApp.AnswerMessageBox(DialogResult.OK, "DVX Warning"))
        ' The click goes on after the box is closed, so the test polls. Button 9 reaches more than
        ' one region: without Noise it warns, yet Resize still changes.
        DVXApp.WaitFor(Function() Region(CStr(DVXApp.UI(Function() p.AVS)), "Resize").StartsWith("LanczosResize"))
        Assert.DoesNotContain("FluxSmooth", CStr(DVXApp.UI(Function() p.AVS)))
        Directory.Delete(dir, True)
    End Sub

    <Fact()> Public Sub EditorEditsTheProjectScripts()
        DVXApp.Run(GetType(AviSynthTests), NameOf(EditorBody))
    End Sub

    Public Shared Sub EditorBody()
        Start()
        ClickMenu(g.Main.Menu, "AviSynth Editor")
        ' ClickMenu returns before the editor exists, so the test waits for the instance and for
        ' it to be visible.
        DVXApp.WaitFor(Function() AviSynthEditor.Instance IsNot Nothing AndAlso CBool(DVXApp.UI(Function() AviSynthEditor.Instance.Visible)))
        DVXApp.UI(Sub()
                      Dim ed = AviSynthEditor.Instance
                      Assert.Equal(p.AVS, ed.te.Document.TextContent)
                      ' Filter names from FilterDefs are the highlighting's keywords.
                      Dim rules = CType(CType(ed.te.Document.HighlightingStrategy, ICSharpCode.TextEditor.Document.DefaultHighlightingStrategy).Rules(0), ICSharpCode.TextEditor.Document.HighlightRuleSet)
                      Assert.True(rules.KeyWords.ContainsKey("FluxSmoothT"))
                      Assert.True(rules.KeyWords.ContainsKey("MySharpen"))

                      ' A new line after "#Noise", then FluxSmoothT inserted from the tree (by plug-in).
                      Dim text = ed.te.Document.TextContent
                      ' A selection of length 0 puts the caret right after "#Noise", where Enter,
                      ' sent as the text area handles it, starts a new line.
                      ed.SelectText(text.IndexOf("#Noise") + "#Noise".Length, 0)
                      ed.te.ActiveTextAreaControl.TextArea.ExecuteDialogKey(Keys.Enter)
                      ed.miViewByPlugin.PerformClick()
                      ' In the by-plug-in view, functions from the plug-ins folder fall under
                      ' "User".
                      Assert.Equal("MySharpen", ed.tvFilters.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "User").Nodes(0).Text)
                      ' Its parameters end at the first ")", before the body on the same line.
                      Assert.Equal("clip c" & vbCrLf & "float ""amount""", ed.GetParameterText(g.Filters.GetFilter("MySharpen")))
                      Dim node = ed.tvFilters.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "FluxSmooth").Nodes(0)
                      ed.tvFilters.SelectedNode = node
                      ' OnDoubleClick is protected, so it is called by reflection to act as a
                      ' double-click on the selected node, which inserts the call at the caret.
                      GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ed.tvFilters, {EventArgs.Empty})
                      Assert.Equal("FluxSmoothT()", Region(p.AVS, "Noise"))

                      ' The call selected shows in the grid; a parameter changed there rewrites it.
                      ed.SelectText(p.AVS.IndexOf("FluxSmoothT()"), "FluxSmoothT()".Length)
                      ' Selecting exactly the call's text makes the grid's object list pick that
                      ' filter.
                      Assert.Equal("FluxSmoothT", CType(ed.cbGridObjects.SelectedItem, AviSynth.Filter).Name)
                      Dim item = ed.pgParameters.SelectedGridItem
                      ' The selected entry is climbed to its root to reach all of the parameter
                      ' entries.
                      While item.Parent IsNot Nothing : item = item.Parent : End While
                      Dim entry = item.GridItems.Cast(Of GridItem).First(Function(i) i.Label = "[temporal_threshold]")
                      ' The runtime grid entry's SetValue, found by reflection, sets the value as
                      ' typing in the grid would, and the call is rewritten with a named argument.
                      entry.GetType.GetMethod("SetValue").Invoke(entry, {"5", Nothing})
                      Assert.Equal("FluxSmoothT(temporal_threshold=5)", Region(p.AVS, "Noise"))
                      Assert.Equal(p.AVS, ed.te.Document.TextContent)
                      ' Undo takes back the whole rewrite made from the grid.
                      ed.UndoLastEditorAction()
                      Assert.Equal("FluxSmoothT()", Region(p.AVS, "Noise"))

                      ' A string after a variable is quoted again when the call is rewritten.
                      ed.SelectText(0, 0)
                      ' The first argument is a variable, so the quoted pixel_type value follows a
                      ' bare name when the call is parsed and rewritten.
                      ed.te.ActiveTextAreaControl.TextArea.InsertString("v = ""movie.avi""" & vbCrLf & "AVISource(v, pixel_type=""YV12"")" & vbCrLf)
                      ed.SelectText(p.AVS.IndexOf("AVISource("), "AVISource(v, pixel_type=""YV12"")".Length)
                      item = ed.pgParameters.SelectedGridItem
                      While item.Parent IsNot Nothing : item = item.Parent : End While
                      entry = item.GridItems.Cast(Of GridItem).First(Function(i) i.Label = "[audio]")
                      entry.GetType.GetMethod("SetValue").Invoke(entry, {"false", Nothing})
                      Assert.Contains("pixel_type=""YV12""", p.AVS)

                      ' The credits script takes the edits made while it is shown.
                      Dim movie = p.AVS
                      ' Edits made while the credits script is shown go to p.AVSCredits and leave
                      ' the movie script as it was.
                      ed.SwitchToCreditsScript()
                      ed.SelectText(0, 0)
                      ed.te.ActiveTextAreaControl.TextArea.InsertString("#credits" & vbCrLf)
                      Assert.StartsWith("#credits", p.AVSCredits)
                      Assert.Equal(movie, p.AVS)
                  End Sub)

        ' Opened again, the editor has the size it was closed with.
        Dim first = DVXApp.WaitForForm(Of AviSynthEditor)()
        Dim size = DVXApp.UI(Function() first.Size)
        DVXApp.UI(Sub() first.Close())
        ' Reopening through the menu makes a new window, whose size has to match the one the first
        ' was closed with.
        ClickMenu(g.Main.Menu, "AviSynth Editor")
        Dim second = DVXApp.WaitForForm(Of AviSynthEditor)()
        Assert.Equal(size, DVXApp.UI(Function() second.Size))
    End Sub

    <Fact()> Public Sub CodeCompletionFromTheKeyboard()
        DVXApp.Run(GetType(AviSynthTests), NameOf(CodeCompletionBody))
    End Sub

    Public Shared Sub CodeCompletionBody()
        Start()
        DVXApp.UI(Sub() g.Main.OpenAviSynthEditor())
        Dim ed = AviSynthEditor.Instance
        ' Both lambdas read on the UI thread. The tip text joins the visible tips with "|" and is
        ' empty when none is shown.
        Dim text = Function() CStr(DVXApp.UI(Function() ed.te.Document.TextContent))
        Dim tip = Function() CStr(DVXApp.UI(Function() String.Join("|", Application.OpenForms.OfType(Of TipForm).Where(Function(t) t.Visible).Select(Function(t) t.lText.Text))))
        DVXApp.UI(Sub()
                      ed.SetText("BicubicResize(640,352)" & vbCrLf)
                      ed.te.Focus()
                      ' Offset 24 is the start of the second line: "BicubicResize(640,352)" has 22
                      ' characters, plus 2 for the line break.
                      ed.SelectText(24, 0)
                  End Sub)

        ' Ctrl+Space lists the filters from the typed prefix; the arrows and Enter pick one.
        DVXApp.Press(ed, "F", "l", "u", "ctrl+space")
        DVXApp.WaitFor(Function() CStr(DVXApp.UI(Function() ed.mFormCompletion.lb.Text)) = "FluxSmoothT")
        DVXApp.Press(ed, "Down")
        DVXApp.WaitFor(Function() CStr(DVXApp.UI(Function() ed.mFormCompletion.lb.Text)) <> "FluxSmoothT")
        ' Up goes back to FluxSmoothT, and Return replaces the typed "Flu" with the full call and
        ' its parentheses.
        DVXApp.Press(ed, "Up", "Return")
        DVXApp.WaitFor(Function() text() = "BicubicResize(640,352)" & vbCrLf & "FluxSmoothT()")
        Assert.Null(DVXApp.UI(Function() ed.mFormCompletion))

        ' "(" after a filter name shows its parameters while the typing goes on; Escape closes it.
        DVXApp.Press(ed, "Return", "T", "r", "i", "m", "parenleft")
        DVXApp.WaitFor(Function() tip().Contains("int first_frame"))
        DVXApp.Press(ed, "1")
        ' Unlike completion, typing "(" adds no closing parenthesis, so the line ends in "Trim(1".
        DVXApp.WaitFor(Function() text().EndsWith(vbCrLf & "Trim(1"))
        DVXApp.Press(ed, "Escape")
        DVXApp.WaitFor(Function() tip() = "")
        DVXApp.Press(ed, "ctrl+space")
        DVXApp.WaitFor(Function() DVXApp.UI(Function() ed.mFormCompletion) IsNot Nothing)
        DVXApp.Press(ed, "Escape")
        ' The first Escape closed only the tip. A second Escape closes the list without the tip
        ' coming back or any text being inserted.
        DVXApp.WaitFor(Function() DVXApp.UI(Function() ed.mFormCompletion) Is Nothing AndAlso tip() = "")
        Assert.EndsWith(vbCrLf & "Trim(1", text())

        ' An item clicked in the list is inserted by Enter, and the typing goes on in the script:
        ' the keys go to the window that has the focus, as a user's would.
        DVXApp.Press(ed, "Return", "F", "l", "u", "ctrl+space")
        DVXApp.WaitFor(Function() CStr(DVXApp.UI(Function() ed.mFormCompletion.lb.Text)) = "FluxSmoothT")
        Dim lb = ed.mFormCompletion.lb
        ' The item after the selected one is clicked, so the chosen name differs from the one that
        ' was preselected.
        Dim index = CInt(DVXApp.UI(Function() lb.SelectedIndex)) + 1
        Dim name = CStr(DVXApp.UI(Function() lb.Items(index).ToString))
        DVXApp.ClickItem(lb, index)
        DVXApp.WaitFor(Function() CStr(DVXApp.UI(Function() lb.Text)) = name)
        ' xdotool sends Return and then 8 to whichever window has the focus; "8" lands after the
        ' inserted "()" only if the focus has gone back to the script.
        Process.Start("xdotool", "key Return 8").WaitForExit()
        DVXApp.WaitFor(Function() text().EndsWith(vbCrLf & name & "()8"))
    End Sub

    <Fact()> Public Sub ProfileIsOfferedAfterRestart()
        DVXApp.Run(GetType(AviSynthTests), NameOf(ProfileSaveBody))
        DVXApp.Run(GetType(AviSynthTests), NameOf(ProfileLoadBody))
    End Sub

    Public Shared Sub ProfileSaveBody()
        Start()
        DVXApp.UI(Sub()
                      g.Main.OpenAviSynthEditor()
                      Dim ed = AviSynthEditor.Instance
                      ' The selection covers exactly the LanczosResize call, and the profile is
                      ' saved from the selection alone.
                      ed.SelectText(p.AVS.IndexOf("LanczosResize"), "LanczosResize(%target_width%,%target_height%)".Length)
                      ed.dp_DockPanel.SelectedTab = ed.dcProfiles
                      ed.tbNameProfile.Text = "Sharp"
                      ed.bSaveSelectionProfile.PerformClick()
                      ed.CloseEditor()
                      g.Main.Close()
                  End Sub)
        ' ProfileLoadBody starts DVX again, so this body waits until the main window is disposed.
        DVXApp.WaitFor(Function() g.Main.IsDisposed)
    End Sub

    Public Shared Sub ProfileLoadBody()
        DVXApp.StartAgain()
        DVXApp.UI(Sub()
                      g.Main.OpenAviSynthEditor()
                      Dim ed = AviSynthEditor.Instance
                      ed.dp_DockPanel.SelectedTab = ed.dcProfiles
                      ed.lbProfiles.SelectedItem = ed.lbProfiles.Items.Cast(Of AviSynthProfile).First(Function(pr) pr.Name = "Sharp")
                      ed.bLoadProfile.PerformClick()
                      ' Loading the profile replaces the whole editor text with the saved
                      ' selection.
                      Assert.Equal("LanczosResize(%target_width%,%target_height%)", ed.te.Document.TextContent)
                  End Sub)
    End Sub

    <Fact()> Public Sub FilterDescriptionIsSavedAndReloaded()
        DVXApp.Run(GetType(AviSynthTests), NameOf(FilterDescriptionBody))
    End Sub

    Public Shared Sub FilterDescriptionBody()
        Dim defs = DVXApp.BinDir & "FilterDefs"
        ' Every definition file's bytes are kept, so the Finally block can put FilterDefs back as
        ' it was for the tests that follow.
        Dim saved = Directory.GetFiles(defs).ToDictionary(Function(f) f, Function(f) File.ReadAllBytes(f))
        Try
            Start()
            DVXApp.UI(Sub() g.Main.OpenAviSynthEditor())
            Dim editor As FilterEditor = Nothing
            DVXApp.Dialog(Of FilterEditor)(Sub() AviSynthEditor.Instance.OpenFilterDescriptionEditor(),
                                           Sub(f)
                                               ' Picking a plug-in fills the filter fields from its
                                               ' first filter.
                                               f.lbPlugins.SelectedItem = f.lbPlugins.Items.Cast(Of AviSynth.Plugin).First(Function(pl) pl.Name = "FluxSmooth")
                                               Assert.Equal("FluxSmoothT", f.tbFilterName.Text)
                                               f.tbFilterDescription.Text = "Smooths over time."
                                               editor = f
                                           End Sub)
            ' Outside the dialog's act a failure ends the test, whose end answers the editor's question.
            DVXApp.UI(Sub()
                          ' A Boolean default shows and keeps its text.
                          editor.lbPlugins.SelectedItem = editor.lbPlugins.Items.Cast(Of AviSynth.Plugin).First(Function(pl) pl.Name = "Decomb")
                          editor.lbFilters.SelectedItem = editor.lbFilters.Items.Cast(Of AviSynth.Filter).First(Function(fi) fi.Name = "FieldDeinterlace")
                          ' Index 1 is the second parameter of FieldDeinterlace, whose default is
                          ' a Boolean.
                          editor.lbParams.SelectedIndex = 1
                          Assert.Equal("true", editor.tbParamDefault.Text)
                          editor.tbParamDefault.Text = "false"
                          Assert.Equal("false", editor.tbParamDefault.Text)
                          ' A dot typed first into Min, and the fields still follow the selection.
                          editor.lbParams.SelectedIndex = 2
                          editor.tbParamMin.Text = "."
                          editor.lbParams.SelectedIndex = 3
                          Assert.Equal("dthreshold", editor.tbParamName.Text)
                          ' A new plugin named with a character that no file name holds.
                          editor.GetType.GetMethod("NewPlugin", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(editor, Nothing)
                          editor.tbPluginName.Text = "In/Out"
                          editor.BeginInvoke(New MethodInvoker(AddressOf editor.Close))
                      End Sub)
            DVXApp.AnswerMessageBox(DialogResult.Yes, "Save")
            DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() Not Application.OpenForms.OfType(Of FilterEditor).Any)))
            Assert.Contains("<description>Smooths over time.</description>", File.ReadAllText(defs & "/FluxSmooth.xml"))
            Assert.Contains("<parameter name=""full"" type=""bool"" default=""false""", File.ReadAllText(defs & "/Decomb.xml"))
            ' The "/" in the plug-in name becomes "_" in the file name, while the XML keeps the
            ' name as typed.
            Assert.Contains("<plugin name=""In/Out"">", File.ReadAllText(defs & "/In_Out.xml"))
            ' The filters are read again after saving, so the test polls until the new description
            ' shows.
            DVXApp.WaitFor(Function() CStr(DVXApp.UI(Function() g.Filters.GetFilter("FluxSmoothT").Description)) = "Smooths over time.")
            ' The types are written as the loader reads them.
            Assert.Equal(AviSynth.Type.clip, CType(DVXApp.UI(Function() g.Filters.GetFilter("FluxSmoothT").Parameters(0).Type), AviSynth.Type))
        Finally
            For Each f In Directory.GetFiles(defs)
                ' Files made by the test are deleted first, then each saved file is rewritten with
                ' its old bytes.
                If Not saved.ContainsKey(f) Then File.Delete(f)
            Next
            For Each entry In saved
                File.WriteAllBytes(entry.Key, entry.Value)
            Next
        End Try
    End Sub

End Class
