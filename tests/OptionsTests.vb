Imports System.ComponentModel
Imports System.Diagnostics
Imports DVX
Imports DVX.OOP

''' <summary>
''' Action > Project Options and Extras > Settings.
''' </summary>
Public Class OptionsTests

    Shared ReadOnly Temp As String = IO.Path.Combine(IO.Path.GetTempPath, "dvx-options-" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar

    ''' <summary>
    ''' Walks the menu one level per entry of path and clicks the last item found; at each level the
    ''' first item whose text starts with the entry wins, so "Settings" also matches "Settings...".
    ''' First throws if no item matches, and an empty path leaves item Nothing for the click.
    ''' </summary>
    Shared Sub ClickMenu(ByVal ParamArray path As String())
        Dim item As MenuItem = Nothing
        Dim items = g.Main.Menu.MenuItems

        For Each i In path
            item = items.Cast(Of MenuItem).First(Function(x) x.Text.StartsWith(i))
            items = item.MenuItems
        Next

        item.PerformClick()
    End Sub

    ''' <summary>
    ''' Shows the page of the node with this caption, as a click in the tree does.
    ''' </summary>
    Shared Function Page(ByVal f As OptionsBaseForm, ByVal caption As String) As SettingsBase
        ' Only the tree's top-level nodes are searched, by exact caption, and First throws when
        ' none matches; the control is read after the selection so that it belongs to the chosen
        ' node.
        f.tvSettings.SelectedNode = f.tvSettings.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = caption)
        Return f.ActiveSettingsControl
    End Function


    Shared Sub Click(ByVal parent As Control, ByVal name As String)
        ' The button is found by name under parent through DVXApp.Ctl and clicked directly,
        ' without focus or mouse events.
        DVXApp.Ctl(Of Button)(parent, name).PerformClick()
    End Sub

    ''' <summary>
    ''' Opens a dialog through the menu, lets `act` work on it and waits until it is closed.
    ''' </summary>
    Shared Sub WithDialog(ByVal menu As String(), ByVal act As Action(Of OptionsBaseForm))
        ' The dialog's callback does the work, and the wait below blocks on the returned result;
        ' callers rely on that to know the dialog is gone before they check anything.
        Dim r = DVXApp.Dialog(Of OptionsBaseForm)(Sub() ClickMenu(menu), act)
        DVXApp.WaitFor(Function() r.IsCompleted)
    End Sub

    ''' <summary>
    ''' With the Demux page shown: its DVD2AVI button, then "Forced FILM" chosen in the editor's grid.
    ''' </summary>
    Shared Sub ForceFilmInTheDVD2AVIEditor()
        ' The Options form stays open while this runs, and its current page must be Demux, because
        ' the button is looked up on ActiveSettingsControl; the form is fetched inside DVXApp.UI.
        DVXApp.Dialog(Of CommandlineEditor)(Sub() Click(DVXApp.UI(Function() Application.OpenForms.OfType(Of OptionsForm).First.ActiveSettingsControl), "bDVD2AVI"),
            Sub(e)
                Dim grid = DVXApp.Ctl(Of PropertyGrid)(e, "ThePropertyGrid")
                ' As the grid's drop-down does: the chosen option object becomes the value.
                Dim fieldOperation = DirectCast(TypeDescriptor.GetProperties(grid.SelectedObject)("Field Operation"), GridSpace.GridPropertyDescriptor)
                ' The value stored is the GridOption object whose Name is "Forced FILM", not its
                ' name as a string.
                fieldOperation.SetValue(Nothing, fieldOperation.GridProperty.DefaultValues.Cast(Of GridSpace.GridOption).First(Function(o) o.Name = "Forced FILM"))
                ' OK on the editor is what carries the choice back into the project's DVD2AVI
                ' command line; the project tests later expect "-FO=1" there after Options OK and
                ' its absence after Cancel.
                Click(e, "bOK")
            End Sub)
    End Sub

    ''' <summary>
    ''' Each entry is matched by prefix in ClickMenu, so "Project Options" finds the item even with
    ''' a trailing ellipsis.
    ''' </summary>
    Shared ReadOnly OptionsMenu As String() = {"Action", "Project Options"}
    Shared ReadOnly SettingsMenu As String() = {"Extras", "Settings"}

    <Fact()> Public Sub ProjectOptionsReachProjectSavedFileAndMkvmerge()
        ' The body is passed by type and name to DVXApp.Run rather than called here.
        DVXApp.Run(GetType(OptionsTests), NameOf(ProjectOptionsBody))
    End Sub

    Public Shared Sub ProjectOptionsBody()
        DVXApp.Start()
        IO.Directory.CreateDirectory(Temp)
        ' The target starts as an .avi name so that choosing the "ogm" container can be checked in
        ' the target's extension after OK.
        DVXApp.UI(Sub() g.Main.tbTarget.Text = Temp & "film.avi")

        ' The callback only edits pages and never clicks OK: the form must still be open for the
        ' DVD2AVI editor, which is opened from its Demux page afterwards.
        Dim r = DVXApp.Dialog(Of OptionsForm)(Sub() ClickMenu(OptionsMenu),
            Sub(f)
                DVXApp.Ctl(Of ComboBox)(Page(f, "Assistant"), "cbBitrateMax").SelectedItem = 3000
                Dim quick = DVXApp.Ctl(Of PropertyGrid)(Page(f, "Advanced"), "pg_Grid").SelectedObject
                ' The value goes through the property's descriptor, as an edit in the property
                ' grid would, so the grid's own conversion and setter run.
                TypeDescriptor.GetProperties(quick)("CD Size").SetValue(quick, 650)

                Dim muxing = Page(f, "Muxing")
                DVXApp.Ctl(Of CheckBox)(muxing, "cbMkvmergeEnabled").Checked = True
                DVXApp.Ctl(Of RadioButton)(muxing, "rbARCustom").Checked = True
                DVXApp.Ctl(Of TextBox)(muxing, "tbARCustomValue").Text = "16/9"

                DVXApp.Ctl(Of ComboBox)(Page(f, "General"), "cbContainer").SelectedItem = "ogm"
                DVXApp.Ctl(Of TextBox)(Page(f, "Decrypt"), "tbDefaultTargetDir").Text = Temp & "dvd"
                DVXApp.Ctl(Of TrackBar)(Page(f, "Codec"), "tbCompTest").Value = 7

                Dim chapters As Object = DVXApp.Ctl(Of DataGrid)(Page(f, "Chapters"), "dgChapters").DataSource
                ' DataSource is used late-bound; the row's time and name are expected to come back
                ' in the project's Chapters text as "CHAPTER01=00:01:00.000".
                chapters.Rows.Add("00:01:00.000", "Intro")

                ' The combo boxes of the crop mods are named crosswise: the one beside the label
                ' "Width Mod:" must edit the width mod.
                Dim crop = DVXApp.Ctl(Of GroupBox)(Page(f, "Calculations"), "GroupBox1")
                Dim widthLabel = crop.Controls.OfType(Of Label).First(Function(l) l.Text = "Width Mod:")
                ' The combo box is picked by position, 8 pixels right of the label's right edge
                ' and 4 below its top, so the test follows the layout and not the crossed names;
                ' the cast fails if something else sits there.
                DirectCast(crop.GetChildAtPoint(New Drawing.Point(widthLabel.Right + 8, widthLabel.Top + 4)), ComboBox).SelectedItem = 8

                ' Prepare decodes MPEG audio to WAV for DemuxX2.
                DVXApp.Ctl(Of GroupBox)(Page(f, "Demux"), "gbMPEG2").Controls.OfType(Of RadioButton).First(Function(c) c.Text = "X MP2-WAV").Checked = True
            End Sub)

        ' This has to run before OK: it needs the options form open with Demux as its last
        ' selected page.
        ForceFilmInTheDVD2AVIEditor()
        DVXApp.UI(Sub() Click(Application.OpenForms.OfType(Of OptionsForm).First, "bOK"))
        DVXApp.WaitFor(Function() r.IsCompleted)

        DVXApp.UI(Sub() g.Main.SaveProfile(Temp & "film.dvx"))
        ' The same checks run on the live project and on a copy read back from the saved file, so
        ' a value set in memory but not saved, or saved but not applied, fails.
        For Each project In {DVXApp.UI(Function() p), FieldSerialization.Deserialize(GetType(DVXProject), Temp & "film.dvx")}
            Dim x = DirectCast(project, DVXProject)
            Assert.Equal(3000, x.AssistantBitrateMax)
            Assert.Equal(650, x.CDSize)
            Assert.True(x.MkvmergeEnabled AndAlso x.MkvmergeARCustom)
            Assert.Equal("ogm", x.Container)
            Assert.Equal(Temp & "dvd", x.DecryptDefaultTargetDir)
            Assert.Equal(7, x.CompTest)
            Assert.Contains("CHAPTER01=00:01:00.000", x.Chapters)
            Assert.Equal(8, x.CropWidthMod)
            Assert.True(x.DemuxX2 AndAlso Not x.DemuxDisabled)
            Assert.Contains("-FO=1", x.DVD2AVICommandlineDefinition.GetArgs)
        Next
        ' "film.avi" from the start of the test is expected to have become "film.ogm" through the
        ' container choice alone.
        Assert.Equal(Temp & "film.ogm", DVXApp.UI(Function() g.Main.tbTarget.Text))

        ' Muxing puts the custom aspect ratio on the video; DVX's log shows the command line.
        Dim mkvmerge = Temp & "mkvmerge.exe"
        ' A symbolic link named mkvmerge.exe lets the Windows-style file name point at the
        ' system's mkvmerge; the program must be installed for this test.
        Process.Start("ln", "-s /usr/bin/mkvmerge " & mkvmerge).WaitForExit()
        ' The package path, the log form and the mux run in one UI call, so they happen in this
        ' order on the same thread, and the log text is read after the mux.
        Dim logged = CStr(DVXApp.UI(Function()
                                        Paths.GetPackage("mkvmerge").SetPath(mkvmerge)
                                        Dim logForm As New LogForm(False)
                                        Muxing.mkvmerge()
                                        Return Log.mTextBox.Text
                                    End Function))
        ' Track 0 is expected to get the "16/9" typed on the Muxing page, with the target quoted
        ' after it.
        Assert.Contains("--aspect-ratio 0:16/9 """ & Temp & "film.ogm""", logged)
    End Sub

    <Fact()> Public Sub CancelChangesNothingAndDialogsReopenOnTheLastPage()
        DVXApp.Run(GetType(OptionsTests), NameOf(CancelBody))
    End Sub

    Public Shared Sub CancelBody()
        DVXApp.Start()
        ' A clone taken before the dialog, compared later with CompareTo, shows whether Cancel
        ' left any project field changed.
        Dim before = DirectCast(DVXApp.UI(Function() ObjectHelp.GetClone(p)), DVXProject)
        ' Choosing DivX and one pass in the dialog must not reach the codec objects; their passes
        ' are compared by position after Cancel.
        Dim passes = DVXApp.UI(Function() g.InstalledCodecs.Cast(Of Encoder).Select(Function(c) c.Passes).ToArray)

        Dim r = DVXApp.Dialog(Of OptionsForm)(Sub() ClickMenu(OptionsMenu),
            Sub(f)
                DVXApp.Ctl(Of CheckBox)(Page(f, "Muxing"), "cbMkvmergeEnabled").Checked = True
                Dim codecs = DVXApp.Ctl(Of ComboBox)(Page(f, "Codec"), "cbCodecs")
                codecs.SelectedItem = codecs.Items.Cast(Of Encoder).First(Function(c) c.Name = "DivX")
                DVXApp.Ctl(Of ComboBox)(Page(f, "Codec"), "cbPasses").SelectedItem = 1
                ' Demux is selected last on purpose: the DVD2AVI editor opens from it, and the
                ' next opening of Project Options is expected to start on it.
                Page(f, "Demux")
            End Sub)
        ForceFilmInTheDVD2AVIEditor()
        DVXApp.UI(Sub() Click(Application.OpenForms.OfType(Of OptionsForm).First, "bCancel"))
        DVXApp.WaitFor(Function() r.IsCompleted)

        ' Every settings page opens; the options pages all open in the test above.
        WithDialog(SettingsMenu, Sub(f)
                                     For Each n As TreeNode In f.tvSettings.Nodes
                                         Assert.NotNull(Page(f, n.Text))
                                     Next
                                     DVXApp.Ctl(Of CheckBox)(Page(f, "Files"), "cbDeleteImmediately").Checked = True
                                     DVXApp.Ctl(Of TextBox)(Page(f, "General"), "tbWindowsToHide").Text = "mplayer"
                                     Click(f, "bCancel")
                                 End Sub)

        DVXApp.UI(Sub()
                      ' CompareTo checks the whole project; the following asserts name the fields
                      ' the dialogs touched.
                      Assert.Equal(0, before.CompareTo(p))
                      Assert.False(p.MkvmergeEnabled)
                      Assert.DoesNotContain("-FO=1", p.DVD2AVICommandlineDefinition.GetArgs)
                      Assert.False(s.TempFilesDeleteImmediately)
                      Assert.DoesNotContain("mplayer", s.WindowsToHide.ToArray)
                      Assert.Equal(passes, g.InstalledCodecs.Cast(Of Encoder).Select(Function(c) c.Passes).ToArray)
                      ' The chapter text starts with a line break, so the reopened Chapters page
                      ' must still pair the time and the name in its first row.
                      p.Chapters = vbCrLf & "CHAPTER01=00:00:10.000" & vbCrLf & "CHAPTER01NAME=Intro"
                  End Sub)

        WithDialog(OptionsMenu, Sub(f)
                                    Assert.IsType(Of OptionsDemux)(f.ActiveSettingsControl)
                                    ' A blank line before a chapter leaves its time and name together.
                                    Dim chapters As Object = DVXApp.Ctl(Of DataGrid)(Page(f, "Chapters"), "dgChapters").DataSource
                                    Assert.Equal({"00:00:10.000", "Intro"}, {chapters.Rows(0)(0), chapters.Rows(0)(1)})
                                    Click(f, "bCancel")
                                End Sub)
        WithDialog(SettingsMenu, Sub(f)
                                     ' General was the last page selected in the settings dialog
                                     ' above, after Files, so it is expected as the start page.
                                     Assert.IsType(Of SettingsGeneral)(f.ActiveSettingsControl)
                                     Click(f, "bCancel")
                                 End Sub)
    End Sub

    <Fact()> Public Sub FilesAndGeneralSettingsSurviveARestart()
        ' The second body runs after the first has closed DVX, so its checks only pass on values
        ' written at close.
        DVXApp.Run(GetType(OptionsTests), NameOf(ChangeSettingsAndLeaveBody))
        DVXApp.Run(GetType(OptionsTests), NameOf(StartAgainBody))
    End Sub

    Public Shared Sub ChangeSettingsAndLeaveBody()
        DVXApp.Start()
        WithDialog(SettingsMenu, Sub(f)
                                     Dim files = Page(f, "Files")
                                     DVXApp.Ctl(Of CheckBox)(files, "cbDeleteImmediately").Checked = True
                                     ' A blank line and spaces around "*.log" are typed in; after
                                     ' the restart the list must hold exactly "*.d2v" and "*.log".
                                     DVXApp.Ctl(Of TextBox)(files, "tbDelete").Text = "*.d2v" & vbCrLf & vbCrLf & " *.log "
                                     DVXApp.Ctl(Of ComboBox)(Page(f, "General"), "cbProcessPriority").SelectedItem = ProcessPriorityClass.High
                                     Click(f, "bOK")
                                 End Sub)

        ' The window is kept in a local so the wait checks this very form.
        Dim main = g.Main
        DVXApp.UI(Sub() main.Close())
        DVXApp.WaitFor(Function() main.IsDisposed)
    End Sub

    Public Shared Sub StartAgainBody()
        DVXApp.StartAgain()
        DVXApp.UI(Sub()
                      Assert.True(s.TempFilesDeleteImmediately)
                      Assert.Equal({"*.d2v", "*.log"}, s.TempFilesDelete.ToArray)
                      Assert.Equal(ProcessPriorityClass.High, s.ProcessPriority)
                  End Sub)
    End Sub

    <Fact()> Public Sub AviSynthPageResetGivesTheDefaultMenuBack()
        DVXApp.Run(GetType(OptionsTests), NameOf(AviSynthResetBody))
    End Sub

    Public Shared Sub AviSynthResetBody()
        DVXApp.Start()
        Dim groupBox = DVXApp.Ctl(Of GroupBox)(g.Main, "gbAviSynthMenu0")
        Dim original = CStr(DVXApp.UI(Function() groupBox.Text))

        WithDialog(SettingsMenu, Sub(f)
                                     ' The cast fails if the grid holds anything other than an
                                     ' AviSynthMenu.
                                     Dim menu = DirectCast(DVXApp.Ctl(Of PropertyGrid)(Page(f, "AviSynth"), "ThePropertyGrid").SelectedObject, AviSynthMenu)
                                     menu.Categories(0).CategoryName = "Mine"
                                     Click(f, "bOK")
                                 End Sub)
        Assert.Equal("Mine", DVXApp.UI(Function() groupBox.Text))

        WithDialog(SettingsMenu, Sub(f)
                                     ' The dialog reopens on AviSynth, the last page shown, which
                                     ' is where bReset is looked up.
                                     Click(f.ActiveSettingsControl, "bReset")
                                     Click(f, "bOK")
                                 End Sub)
        Assert.Equal(original, DVXApp.UI(Function() groupBox.Text))
        ' The stored category name is expected to be this placeholder, while the box on the main
        ' window shows the text it had at start.
        Assert.Equal("%translate:Source%", DVXApp.UI(Function() s.AviSynthMenu.Categories(0).CategoryName))
    End Sub

    <Fact()> Public Sub SettingsExtrasListsTheDriveCdrdaoScans()
        DVXApp.Run(GetType(OptionsTests), NameOf(DriveScanBody))
    End Sub

    ''' <summary>
    ''' Needs the command interpreter stand-in (stubs/bin/cmd) for cdrdao's scanbus.bat.
    ''' </summary>
    Public Shared Sub DriveScanBody()
        Dim stubs = DVXApp.Root & "stubs/"
        Assert.True(IO.File.Exists(stubs & "bin/cmd"), "stubs/bin/cmd is missing")
        ' The stub directory goes first in PATH so that its cmd is found before any other.
        Environment.SetEnvironmentVariable("PATH", stubs & "bin:" & Environment.GetEnvironmentVariable("PATH"))
        IO.Directory.CreateDirectory(Temp)
        ' cdrdao.exe is copied into the temporary folder, and that copy is the path DVX is given
        ' after start.
        Process.Start("cp", stubs & "programs/cdrdao.exe " & Temp).WaitForExit()

        DVXApp.Start()
        DVXApp.UI(Sub() Paths.GetPackage("cdrdao").SetPath(Temp & "cdrdao.exe"))
        WithDialog(SettingsMenu, Sub(f)
                                     ' The Extras page is expected to preselect the drive line
                                     ' from the stub's scan; OK must then store the same text in
                                     ' the settings.
                                     Assert.Equal("0,1,0: DVX, stand-in burner, 1.0", DVXApp.Ctl(Of ComboBox)(Page(f, "Extras"), "cbDrives").SelectedItem)
                                     Click(f, "bOK")
                                 End Sub)
        Assert.Equal("0,1,0: DVX, stand-in burner, 1.0", DVXApp.UI(Function() s.CDDrive))
    End Sub

End Class
