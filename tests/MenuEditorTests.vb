Imports System.Diagnostics
Imports System.Reflection
Imports DVX
Imports DVX.OOP
Imports VBLib.MenuSpace

''' <summary>
''' The menu editors of the main window, the script editor and the preview.
''' </summary>
Public Class MenuEditorTests

    ''' <summary>
    ''' Depth-first search of the tree, parents before children; returns the first node with that
    ''' text, or Nothing.
    ''' </summary>
    Shared Function Node(ByVal nodes As TreeNodeCollection, ByVal text As String) As TreeNode
        For Each n As TreeNode In nodes
            If n.Text = text Then Return n
            Dim found = Node(n.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Searches the root itself first, then each sub-item recursively in order; returns Nothing if
    ''' no item has that text.
    ''' </summary>
    Shared Function Item(ByVal root As GenericMenuItem, ByVal text As String) As GenericMenuItem
        If root.Text = text Then Return root
        For Each i As GenericMenuItem In root.SubItems
            Dim found = Item(i, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The texts of a menu's items at every level, one item a line, sub-items indented.
    ''' </summary>
    Shared Function Texts(ByVal menu As Menu, Optional ByVal indent As String = "") As String
        ' Example: File holding Open and Exit gives "File", "  Open" and "  Exit", each ending in
        ' a line feed.
        Dim ret = ""
        For Each i As MenuItem In menu.MenuItems
            ' A MenuItem is itself a Menu, so the same function lists its sub-items one indent
            ' deeper.
            ret &= indent & i.Text & vbLf & Texts(i, indent & "  ")
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Waits for the open menu editor and runs act in it.
    ''' </summary>
    Shared Sub InEditor(ByVal act As Action(Of DVXMenuEditor))
        ' Polls from the UI thread until a visible menu editor exists.
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() Application.OpenForms.OfType(Of DVXMenuEditor).Any(Function(f) f.Visible))))
        DVXApp.UI(Sub() act(Application.OpenForms.OfType(Of DVXMenuEditor).First))
    End Sub

    Shared Sub WaitDone(ByVal r As IAsyncResult)
        DVXApp.WaitFor(Function() r.IsCompleted)
    End Sub

    Shared Sub PressHotKey(ByVal f As DVXMenuEditor, ByVal k As Keys)
        ' The protected OnKeyDown is called through reflection on the hotkey box, since a key
        ' press cannot be sent to it otherwise.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.tbHotKey, {New KeyEventArgs(k)})
    End Sub

    <Fact()> Public Sub MainMenuEditedKeptAfterRestartAndReset()
        DVXApp.Run(GetType(MenuEditorTests), NameOf(MainMenuEditBody))
        DVXApp.Run(GetType(MenuEditorTests), NameOf(MainMenuRestartBody))
    End Sub

    Public Shared Sub MainMenuEditBody()
        AviSynthTests.Start()
        ' The editor is modal, so the returned result completes only after the editor closes;
        ' WaitDone waits for it.
        Dim r = AviSynthTests.ClickMenu(g.Main.Menu, "Edit Menu")
        InEditor(Sub(f)
                     f.tv.SelectedNode = Node(f.tv.Nodes, "Translation Editor...")
                     f.miDelete.PerformClick()
                     f.tv.SelectedNode = Node(f.tv.Nodes, "Paths...")
                     f.tbText.Text = "Folders..."
                     PressHotKey(f, Keys.Control Or Keys.K)
                 End Sub)
        ' BeginInvoke lets the template dialog open after this UI call has returned, instead of
        ' blocking inside it.
        InEditor(Sub(f) f.BeginInvoke(New MethodInvoker(AddressOf f.miNewFromTemplate.PerformClick)))
        DVXApp.WaitFor(Function() CBool(DVXApp.UI(Function() Application.OpenForms.OfType(Of DVXMenuTemplateForm).Any(Function(f) f.Visible))))
        DVXApp.UI(Sub()
                      Dim t = Application.OpenForms.OfType(Of DVXMenuTemplateForm).First
                      ' Picking Info... in the template dialog and clicking OK adds that item to
                      ' the menu being edited.
                      t.TheTreeView.SelectedNode = Node(t.TheTreeView.Nodes, "Info...")
                      t.bOK.PerformClick()
                  End Sub)
        InEditor(Sub(f) f.bOK.PerformClick())
        WaitDone(r)

        Dim menu = CStr(DVXApp.UI(Function() Texts(g.Main.Menu)))
        ' Both items are indented, so they sit under a top-level menu, with Info... coming right
        ' after the renamed item and carrying F4.
        Assert.Contains("  Folders..." & vbTab & "Ctrl+K" & vbLf & "  Info..." & vbTab & "F4" & vbLf, menu)
        Assert.DoesNotContain("Translation Editor", menu)
        ' Closing the main window ends this run; the next body restarts on the same settings.
        DVXApp.UI(Sub() g.Main.Close())
        DVXApp.WaitFor(Function() g.Main.IsDisposed)
    End Sub

    Public Shared Sub MainMenuRestartBody()
        DVXApp.StartAgain()
        Dim edited = CStr(DVXApp.UI(Function() Texts(g.Main.Menu)))
        Assert.Contains("Folders..." & vbTab & "Ctrl+K", edited)
        Assert.DoesNotContain("Translation Editor", edited)

        ' Cancel keeps the menu as it is.
        Dim r = AviSynthTests.ClickMenu(g.Main.Menu, "Edit Menu")
        ' Reset is followed by Cancel here, so the assertion below checks that the reset was not
        ' kept.
        InEditor(Sub(f)
                     f.miReset.PerformClick()
                     f.bCancel.PerformClick()
                 End Sub)
        WaitDone(r)
        Assert.Equal(edited, CStr(DVXApp.UI(Function() Texts(g.Main.Menu))))

        ' Reset brings the default menu back.
        r = AviSynthTests.ClickMenu(g.Main.Menu, "Edit Menu")
        InEditor(Sub(f)
                     f.miReset.PerformClick()
                     f.bOK.PerformClick()
                 End Sub)
        WaitDone(r)
        ' The expected text comes from a fresh MainMenu built from g.GetMainDialogMainMenu.
        Assert.Equal(CStr(DVXApp.UI(Function()
                                        Dim m As New MainMenu
                                        GenericMenuItem.BuildMenu(m, g.GetMainDialogMainMenu, Nothing)
                                        Return Texts(m)
                                    End Function)), CStr(DVXApp.UI(Function() Texts(g.Main.Menu))))
    End Sub

    <Fact()> Public Sub ScriptEditorMenuEdited()
        DVXApp.Run(GetType(MenuEditorTests), NameOf(ScriptEditorMenuBody))
    End Sub

    Public Shared Sub ScriptEditorMenuBody()
        AviSynthTests.Start()
        DVXApp.UI(Sub() g.Main.OpenAviSynthEditor())
        Dim ed = AviSynthEditor.Instance
        Dim r = AviSynthTests.ClickMenu(ed.MainMenu, "Edit Menu")
        InEditor(Sub(f)
                     f.tv.SelectedNode = Node(f.tv.Nodes, "Solve All")
                     f.miDelete.PerformClick()
                     f.tv.SelectedNode = Node(f.tv.Nodes, "Credits Script")
                     f.tbText.Text = "Credits"
                     PressHotKey(f, Keys.Control Or Keys.K)
                     f.tv.SelectedNode = Node(f.tv.Nodes, "Stay On Top")
                     PressHotKey(f, Keys.Back)
                     f.bOK.PerformClick()
                 End Sub)
        WaitDone(r)
        DVXApp.UI(Sub()
                      Dim menu = Texts(ed.MainMenu)
                      Assert.Contains("Credits" & vbTab & "Ctrl+K", menu)
                      Assert.DoesNotContain("Solve All", menu)
                      ' The deleted item is gone from the menu definition in the settings as well,
                      ' not only from the shown menu.
                      Assert.Null(Item(s.MainMenuAviSynthEditor, "%translate:Solve All%"))
                      ' The renamed item and its new hotkey still switch to the credits script.
                      p.AVSCredits = "#credits"
                      ' Ctrl+K is sent to the editor form's OnKeyDown to check that the new hotkey
                      ' switches to the credits script.
                      GetType(Form).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ed, {New KeyEventArgs(Keys.Control Or Keys.K)})
                      Assert.Equal("#credits", ed.te.Document.TextContent)
                      Assert.True(ed.miCreditsScript.Checked)
                      Assert.Equal("Credits" & vbTab & "Ctrl+K", ed.miCreditsScript.Text)
                      ' The hotkey taken off "Stay On Top" does nothing any more.
                      Dim onTop = s.AviSynthStayOnTop
                      ' Ctrl+T is sent and the stay-on-top setting must stay unchanged.
                      GetType(Form).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ed, {New KeyEventArgs(Keys.Control Or Keys.T)})
                      Assert.Equal(onTop, s.AviSynthStayOnTop)
                  End Sub)
    End Sub

    <Fact()> Public Sub PreviewMenuEdited()
        DVXApp.Run(GetType(MenuEditorTests), NameOf(PreviewMenuBody))
    End Sub

    Public Shared Sub PreviewMenuBody()
        Dim dir = DVXApp.NewDir("dvx-")
        ' Makes a one-second 160x120 MJPEG source with ffmpeg and waits for it to be written.
        Process.Start(New ProcessStartInfo("ffmpeg", "-v error -f lavfi -i testsrc=size=160x120:rate=25:duration=1 -c:v mjpeg " & dir & "movie.avi") With {.UseShellExecute = False}).WaitForExit()
        AviSynthTests.Start()
        DVXApp.UI(Sub()
                      p.Source = dir & "movie.avi"
                      p.Name = "movie"
                      p.Width = 160
                      p.Height = 120
                      g.Main.OpenAviSynthEditor()
                      AviSynthEditor.Instance.OpenPreview()
                  End Sub)
        Dim pf = CType(DVXApp.UI(Function() Application.OpenForms.OfType(Of PreviewForm).First), PreviewForm)
        ' Pressing M in the preview opens the menu editor for its context menu; r completes once
        ' that editor returns.
        Dim r = g.Main.BeginInvoke(Sub() pf.Preview_KeyDown(pf, New KeyEventArgs(Keys.M)))
        InEditor(Sub(f)
                     f.tv.SelectedNode = Node(f.tv.Nodes, "Info")
                     f.miDelete.PerformClick()
                     f.tv.SelectedNode = Node(f.tv.Nodes, "Reload")
                     f.tbText.Text = "Refresh"
                     PressHotKey(f, Keys.F10)
                     ' A parameter that does not fit Zoom's Single is set back to its default.
                     f.tv.SelectedNode = Node(f.tv.Nodes, "Zoom In")
                     ' "much" cannot be read as a Single, so the check below expects the default
                     ' 0.0F.
                     f.tbParams.Text = "much"
                     f.bOK.PerformClick()
                 End Sub)
        WaitDone(r)
        DVXApp.UI(Sub()
                      Dim menu = Texts(pf.cmMain)
                      Assert.Contains("Refresh" & vbTab & "F10", menu)
                      Assert.DoesNotContain("Info", menu)
                      Assert.Equal(New Object() {0.0F}, Item(s.ContextMenuPreview, "%translate:Zoom In%").Parameters.ToArray)
                  End Sub)
        ' The program is quit before the temporary folder and its movie are deleted.
        DVXApp.Quit()
        Directory.Delete(dir, True)
    End Sub

End Class
