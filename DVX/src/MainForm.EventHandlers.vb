' Event handlers of the main window, plus script and menu helpers, that copy the user's choices
' into fields of p and then call Recalc or Assistant so derived values and the tip label follow.
' Audio tracks 0 and 1 use mirrored handler pairs: a file text change fills the file, bitrate, VD,
' skew and stream fields in that order, and VerifyAudiostreamSelection then locks or unlocks the
' stream combo. Setting a text box from code runs that box's TextChanged handler, so the open-file
' buttons only write paths into text boxes. GetChangedScript writes the checked AviSynth radio
' values into #Name...#End Name blocks of the scripts, and SetAVSRadios reads those blocks back
' into checked radios. Both script paths clear g.IsActive while they work, and the handlers that
' test g.IsActive do nothing during that time.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports VBLib

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Load "

#Region " Click "

    ''' <summary>
    ''' When a source is already set, the Standard.dvx profile is reopened first, and the open is
    ''' abandoned if OpenProfile returns False. The dialog's result is not read: an empty FileName
    ''' is what marks a cancel.
    ''' </summary>
    Sub bOpenSource_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOpenSourceFile.Click
        If OOP.p.Source <> "" Then
            If Not OpenProfile(Paths.SettingsDir.Path + "Standard.dvx", False) Then Exit Sub
        End If

        Dim dialog As New OpenFileDialog()
        dialog.Filter = FileDialogFilter.GetVideo()
        dialog.InitialDirectory = s.GetString("SourceDir")
        dialog.ShowDialog()

        If dialog.FileName <> "" Then
            s.SetString("SourceDir", Filepath.GetDir(dialog.FileName))

            ' A .d2v file is loaded directly, without the step that lists sibling files.
            If Filepath.GetExt(dialog.FileName) = ".d2v" Then
                LoadIfProfile(dialog.FileName)
            Else
                ' All selected names are stored before SourceFilesForm is shown, so they are
                ' already in place when that form opens.
                p.SourceFiles.SetRange(dialog.FileNames)

                Dim dir As String = Filepath.GetDir(dialog.FileName)
                ' The candidate list holds the files in the same folder that match the chosen name
                ' as cut by StringHelp.DeleteRight(…, 2), then "*", then the extension, then "*";
                ' for a .vob file the pattern ends in "*.vob*".
                Dim form As New SourceFilesForm(
                    DirectoryHelp.GetFilePaths(dir, New String() {StringHelp.DeleteRight(Filepath.GetName(dialog.FileName), 2) + "*" + Filepath.GetExt(dialog.FileName) + "*"}).ToArray())

                ' Only a confirmed dialog with at least one entry in p.SourceFiles goes on, and
                ' the first entry as it stands after the dialog closes becomes both the remembered
                ' folder and the file that is loaded.
                If form.ShowDialog = DialogResult.OK AndAlso p.SourceFiles.Count > 0 Then
                    s.SetString("SourceDir", Filepath.GetDir(p.SourceFiles(0)))
                    LoadIfProfile(p.SourceFiles(0))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The dialog starts in the folder of p.Source. The chosen path is only written to
    ''' tbAudioFile0, whose TextChanged handler does the rest of the work. The button for track 1
    ''' below works the same way.
    ''' </summary>
    Sub bOpenAudio0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOpenAudio0.Click
        Dim dialog As New OpenFileDialog()
        dialog.Filter = FileDialogFilter.GetAudio()
        dialog.InitialDirectory = Filepath.GetDir(p.Source)

        dialog.ShowDialog()

        If dialog.FileName <> "" Then
            s.SetString("SourceDir", Filepath.GetDir(dialog.FileName))
            tbAudioFile0.Text = dialog.FileName
        End If
    End Sub

    Sub bOpenAudio1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOpenAudio1.Click
        Dim dialog As New OpenFileDialog()
        dialog.Filter = FileDialogFilter.GetAudio()
        dialog.InitialDirectory = Filepath.GetDir(p.Source)

        dialog.ShowDialog()

        If dialog.FileName <> "" Then
            s.SetString("SourceDir", Filepath.GetDir(dialog.FileName))
            tbAudioFile1.Text = dialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' The order matters here. File is set first so that SetAudioBitrateFromFile reads the new
    ''' file, VD is fixed with the bitrate just found, and VerifyAudiostreamSelection0 runs after
    ''' SelectAudiostream so it can override the combo.
    ''' </summary>
    Sub tbAudioFile0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAudioFile0.TextChanged

        p.Audio0.File = tbAudioFile0.Text

        ' The bitrate is reset to 0 only when file, BS and VD are all empty; otherwise the old
        ' bitrate carries into SetAudioBitrateFromFile.
        If p.Audio0.File = "" AndAlso p.Audio0.BS = "" AndAlso p.Audio0.VD = "" Then p.Audio0.Bitrate = 0

        Calc.SetAudioBitrateFromFile(p.Audio0)

        p.Audio0.VD = GetFixedVD(p.Audio0.Bitrate, p.Audio0.VD)
        p.Audio0.Skew = GetInt(GetAudioSkew(p.Audio0.File), 0)
        p.Audio0.SelectAudiostream(cbAudiostream0)
        VerifyAudiostreamSelection0()
        Recalc()
    End Sub

    ''' <summary>
    ''' Same sequence as for track 0, applied to p.Audio1 and the track 1 controls.
    ''' </summary>
    Sub tbAudioFile1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAudioFile1.TextChanged

        p.Audio1.File = tbAudioFile1.Text

        If p.Audio1.File = "" AndAlso p.Audio1.BS = "" AndAlso p.Audio1.VD = "" Then p.Audio1.Bitrate = 0

        Calc.SetAudioBitrateFromFile(p.Audio1)

        p.Audio1.VD = GetFixedVD(p.Audio1.Bitrate, p.Audio1.VD)
        p.Audio1.Skew = GetInt(GetAudioSkew(p.Audio1.File), 0)
        p.Audio1.SelectAudiostream(cbAudiostream1)
        VerifyAudiostreamSelection1()
        Recalc()
    End Sub

    ''' <summary>
    ''' AudioForm gets a clone of p.Audio0, not the live object. Afterwards the handler refreshes
    ''' every control from p: it sets both file text boxes, whose TextChanged handlers run when the
    ''' text differs, then the profile, language and stream, then the bitrate, the combo lock state
    ''' and Recalc. The dialog result is ignored.
    ''' </summary>
    Sub bConfigAudio0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bConfigAudio0.Click
        Dim form As New AudioForm(0, DirectCast(ObjectHelp.GetClone(p.Audio0), AudioSettings), Res("Audio Track 1"))
        form.ShowDialog()
        tbAudioFile0.Text = p.Audio0.File
        tbAudioFile1.Text = p.Audio1.File
        SelectAudioProfile(p.Audio0, cbAudioProfiles0)
        cbLanguage0.SelectedItem = p.Audio0.Language
        p.Audio0.SelectAudiostream(cbAudiostream0)
        Calc.SetAudioBitrateFromFile(p.Audio0)
        VerifyAudiostreamSelection0()
        Recalc()
    End Sub

    ''' <summary>
    ''' Track 1 counterpart of bConfigAudio0_Click. It too refreshes both file text boxes.
    ''' </summary>
    Sub bConfigAudio1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bConfigAudio1.Click
        Dim form As New AudioForm(1, DirectCast(ObjectHelp.GetClone(p.Audio1), AudioSettings), Res("Audio Track 2"))
        form.ShowDialog()
        tbAudioFile0.Text = p.Audio0.File
        tbAudioFile1.Text = p.Audio1.File
        SelectAudioProfile(p.Audio1, cbAudioProfiles1)
        cbLanguage1.SelectedItem = p.Audio1.Language
        p.Audio1.SelectAudiostream(cbAudiostream1)
        Calc.SetAudioBitrateFromFile(p.Audio1)
        VerifyAudiostreamSelection1()
        Recalc()
    End Sub

    ''' <summary>
    ''' The handler is skipped while g.IsActive is False, for example while CreateScripts or
    ''' SetAVSRadios is running, and when no profile is selected (SelectedIndex -1).
    ''' </summary>
    Sub cbAudioProfiles0_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAudioProfiles0.SelectedIndexChanged
        If g.IsActive AndAlso cbAudioProfiles0.SelectedIndex > -1 Then
            ' LoadAudioProfile copies only Bitrate, BS and VD. The file-derived bitrate and the VD
            ' fix-up that follow may then change those copies.
            LoadAudioProfile(DirectCast(cbAudioProfiles0.SelectedItem, AudioSettings), p.Audio0, 0)
            Calc.SetAudioBitrateFromFile(p.Audio0)
            p.Audio0.VD = GetFixedVD(p.Audio0.Bitrate, p.Audio0.VD)

            ' For .lst and .vob files whose profile BS uses "-core(", the stream chosen in the combo is
            ' applied again after the profile load, because the load replaced BS.
            If (Filepath.GetExt(p.Audio0.File) = ".lst" OrElse Filepath.GetExt(p.Audio0.File) = ".vob") AndAlso StringHelp.Contains(p.Audio0.BS, "-core(") Then
                p.Audio0.SetAudiostream(DirectCast(cbAudiostream0.SelectedItem, Audiostream))
            End If

            VerifyAudiostreamSelection0()
            Recalc()
        End If
    End Sub

    Sub cbAudioProfiles1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAudioProfiles1.SelectedIndexChanged
        If g.IsActive AndAlso cbAudioProfiles1.SelectedIndex > -1 Then
            LoadAudioProfile(DirectCast(cbAudioProfiles1.SelectedItem, AudioSettings), p.Audio1, 1)
            Calc.SetAudioBitrateFromFile(p.Audio1)
            p.Audio1.VD = GetFixedVD(p.Audio1.Bitrate, p.Audio1.VD)

            ' Same stream re-application as for track 0.
            If (Filepath.GetExt(p.Audio1.File) = ".lst" OrElse Filepath.GetExt(p.Audio1.File) = ".vob") AndAlso StringHelp.Contains(p.Audio1.BS, "-core(") Then
                p.Audio1.SetAudiostream(DirectCast(cbAudiostream1.SelectedItem, Audiostream))
            End If

            VerifyAudiostreamSelection1()
            Recalc()
        End If
    End Sub
#End Region

    Sub VerifyAudiostreamSelection0()
        ' Stream choice is only possible for .lst and .vob files with a BS command line. In every other
        ' case the combo is forced to its first entry and locked.
        If p.Audio0.BS = "" OrElse (Filepath.GetExt(p.Audio0.File) <> ".lst" AndAlso Filepath.GetExt(p.Audio0.File) <> ".vob") Then
            ' Setting SelectedIndex to 0 from code raises cbAudiostream0_SelectedIndexChanged
            ' whenever the index actually changes, so the stream is reset to entry 0 and Assistant
            ' runs.
            cbAudiostream0.SelectedIndex = 0
            cbAudiostream0.Enabled = False
        Else
            cbAudiostream0.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Track 1 counterpart of VerifyAudiostreamSelection0, with the same rule: BS must be non-empty
    ''' and the file extension must be .lst or .vob.
    ''' </summary>
    Sub VerifyAudiostreamSelection1()
        If p.Audio1.BS = "" OrElse (Filepath.GetExt(p.Audio1.File) <> ".lst" AndAlso Filepath.GetExt(p.Audio1.File) <> ".vob") Then
            cbAudiostream1.SelectedIndex = 0
            cbAudiostream1.Enabled = False
        Else
            cbAudiostream1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Fields other than Bitrate, BS and VD keep their values. For track 1, each "stream[0]" in VD
    ''' becomes "stream[1]", so "...stream[0]..." turns into "...stream[1]...". Any other track
    ''' number leaves VD exactly as copied.
    ''' </summary>
    Sub LoadAudioProfile(ByVal source As AudioSettings, ByRef target As AudioSettings, ByVal track As Integer)
        target.Bitrate = source.Bitrate
        target.BS = source.BS
        target.VD = source.VD

        If track = 1 Then
            If StringHelp.Contains(target.VD, "stream[0]") Then
                target.VD = target.VD.Replace("stream[0]", "stream[1]")
            End If
        End If
    End Sub

#Region " Target "

    Sub bNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bNext.Click
        ' _SkipCurrent is added before the label test, so it counts on both branches.
        p.Already += _SkipCurrent

        ' The tip label's text serves as the ready test. Only when it equals the ResOK resource
        ' does the handler check packages, show the preview and start encoding; otherwise
        ' Assistant runs again.
        If lblTip.Text = Res("ResOK") Then
            If Not Paths.VerifyPackages Then Exit Sub
            If ShowSettingsPreview(Res("Start")) = DialogResult.Cancel Then Exit Sub
            StartEncode()
        Else
            Assistant()
        End If
    End Sub

    ''' <summary>
    ''' Typing a target path drives the project fields. Name and TargetPath are always updated,
    ''' while Container changes only when the path has an extension: "movie.mkv" gives "mkv", and
    ''' "movie" keeps the previous container.
    ''' </summary>
    Sub tbTarget_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTarget.TextChanged
        p.Name = Filepath.GetName(tbTarget.Text)
        p.TargetPath = tbTarget.Text

        Dim ext As String = Replace(Filepath.GetExt(tbTarget.Text), ".", "")

        If ext <> "" Then p.Container = ext
        Recalc()
    End Sub

    ''' <summary>
    ''' The filter is built from s.Containers, so {"avi","mkv"} gives "AVI|*.avi|MKV|*.mkv".
    ''' FilterIndex is 1-based, so container "mkv" selects 2, and a container missing from the list
    ''' gives IndexOf -1, which makes the index 0.
    ''' </summary>
    Sub bOpenTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOpenTargetDir.Click
        Dim types As New StringList
        For Each i As String In s.Containers
            types.Add(i.ToUpper & "|" & "*." & i)
        Next

        Dim dialog As New SaveFileDialog()
        dialog.Filter = StringHelp.Join(types.ToArray, "|")
        dialog.FileName = Filepath.GetDirAndName(p.TargetPath)
        dialog.FilterIndex = s.Containers.IndexOf(p.Container) + 1

        If dialog.ShowDialog() <> DialogResult.Cancel AndAlso dialog.FileName <> "" Then
            ' Writing to tbTarget.Text hands the chosen path to tbTarget_TextChanged, which
            ' updates p.
            tbTarget.Text = dialog.FileName
        End If
    End Sub

    Sub tbTargetPath_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbTarget.DoubleClick
        bOpenTargetDir.PerformClick()
    End Sub

#End Region

    Sub tbSource_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSource.TextChanged
        ' p.Source is updated before the block flag is checked, so a blocked change still stores
        ' the source; it only skips the target naming and the file creation.
        p.Source = tbSource.Text

        If _Block_tbSource_TextChanged Then Exit Sub
        If p.Source = "" Then Exit Sub

        Dim name As String = p.VolumeName

        ' An empty volume name or one of the placeholder labels "UNDEFINED" and "DVDVolume" falls
        ' back to the source file name, so a volume named MOVIE with container avi yields a target
        ' file named MOVIE.avi.
        If name = "" OrElse name = "UNDEFINED" OrElse name = "DVDVolume" Then
            name = Filepath.GetName(p.Source)
        End If

        Dim targetDir As String = p.DefaultTargetDir

        If targetDir = "" Then targetDir = Filepath.GetDir(p.Source)
        ' This assignment runs tbTarget_TextChanged, which fills p.Name, p.TargetPath and
        ' p.Container from the new path.
        tbTarget.Text = DirPath.AppendSeparator(targetDir) + name + "." + p.Container

        ' CreateFiles runs behind the wait form only while p.SourceWidth is still 0.
        If p.SourceWidth = 0 Then RunBehindWaitForm(AddressOf CreateFiles)
    End Sub

    Sub tbSource_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSource.DoubleClick
        bOpenSourceFile.PerformClick()
    End Sub

    Sub tbAudioFile0_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAudioFile0.DoubleClick
        bOpenAudio0.PerformClick()
    End Sub

    Sub tbAudioFile1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAudioFile1.DoubleClick
        bOpenAudio1.PerformClick()
    End Sub

    Sub lblTip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTip.Click
        g.ShowHelp("HelpIntro.htm")
    End Sub

    Sub cbAudiostream0_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAudiostream0.SelectedIndexChanged
        ' The stream is applied even for entry 0, but a language is looked up from the combo text
        ' only for later entries. FindStringExact returns -1 when the name is not in cbLanguage0,
        ' which clears that combo's selection.
        p.Audio0.SetAudiostream(DirectCast(cbAudiostream0.SelectedItem, Audiostream))

        If cbAudiostream0.SelectedIndex > 0 Then
            Dim l As LanguageItem = g.GetLanguage(cbAudiostream0.Text)

            If l IsNot Nothing Then
                p.Audio0.Language = l
                cbLanguage0.SelectedIndex = cbLanguage0.FindStringExact(l.Name)
            End If
        End If

        Assistant()
    End Sub

    Sub cbAudiostream1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAudiostream1.SelectedIndexChanged
        ' Same as track 0, except that a failed language lookup shows an error box here.
        p.Audio1.SetAudiostream(DirectCast(cbAudiostream1.SelectedItem, Audiostream))

        If cbAudiostream1.SelectedIndex > 0 Then
            Dim l As LanguageItem = g.GetLanguage(cbAudiostream1.Text)

            If l IsNot Nothing Then
                p.Audio1.Language = l
                cbLanguage1.SelectedIndex = cbLanguage1.FindStringExact(l.Name)
            Else
                MessageBoxHelp.Show("No language found", "DVX Error", MessageBoxIcon.Error)
            End If
        End If

        Assistant()
    End Sub

#End Region

#Region "Menu"

#Region "Main"

    ''' <summary>
    ''' While the window is in normal state and visible, g.Calculator's left edge is kept at this
    ''' form's right edge, with its top aligned to this form's top.
    ''' </summary>
    Sub Main_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        If WindowState = FormWindowState.Normal AndAlso Visible Then
            g.Calculator.Left = Left + Width
            g.Calculator.Top = Top
        End If
    End Sub

#End Region

#Region " Info "

    Sub miSupportDVX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        g.ShowHelp("SupportDVX.htm")
    End Sub

#End Region

#Region " Handle_tbbEncoderMenu "

    ''' <summary>
    ''' Each pass item calls the codec's Set method before showing its dialog, with this form's
    ''' Handle as the owner; the three handlers below follow the same pattern.
    ''' </summary>
    Sub FirstPassClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        p.Codec.SetFirstPass()
        p.Codec.ShowDialogFirstPass(Handle)
    End Sub

    Sub SecondPassClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        p.Codec.SetSecondPass()
        p.Codec.ShowDialogSecondPass(Handle)
    End Sub

    Sub CreditsClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        p.Codec.SetCredits()
        p.Codec.ShowDialogCredits(Handle)
    End Sub

    Sub CompTestCodecClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        p.Codec.SetCompTest()
        p.Codec.ShowDialogCompTest(Handle)
    End Sub

    ''' <summary>
    ''' _CodecMenu maps each menu item built in CodecMenu to its encoder. p.Codec receives a clone
    ''' from ObjectHelp.GetClone, and the toolbar icon follows the new codec's ImageIndex.
    ''' </summary>
    Sub Handle_tbbEncoderMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        MenuHelp.Check(DirectCast(sender, MenuItem))

        p.Codec = DirectCast(VBLib.ObjectHelp.GetClone(_CodecMenu.Item(sender)), Encoder)
        tbbEncoder.ImageIndex = p.Codec.ImageIndex
    End Sub

    ''' <summary>
    ''' Builds one radio item per entry in g.InstalledCodecs and checks the item whose name equals
    ''' p.Codec.Name. A separator and the four pass actions follow, and the finished menu becomes
    ''' the encoder button's drop-down.
    ''' </summary>
    Sub CodecMenu()
        Dim encoderMenu As New ContextMenu()

        For Each i As Encoder In g.InstalledCodecs
            Dim item As New MenuItem(i.Name, AddressOf Handle_tbbEncoderMenu)
            item.RadioCheck = True

            If p.Codec.Name = i.Name Then item.Checked = True

            _CodecMenu.Item(item) = i
            encoderMenu.MenuItems.Add(item)
        Next

        encoderMenu.MenuItems.Add(New MenuItem("-"))
        encoderMenu.MenuItems.Add(New MenuItem(Res("First Pass"), AddressOf FirstPassClick))
        encoderMenu.MenuItems.Add(New MenuItem(Res("Second Pass"), AddressOf SecondPassClick))
        encoderMenu.MenuItems.Add(New MenuItem(Res("Credits"), AddressOf CreditsClick))
        encoderMenu.MenuItems.Add(New MenuItem(Res("Compressibility Check"), AddressOf CompTestCodecClick))
        tbbEncoder.DropDownMenu = encoderMenu
    End Sub

#End Region

#End Region

#Region " Methods "
    Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' WasActivated limits the command-line handling to the first activation. The calculator
        ' placement at the end runs on every activation.
        If Not WasActivated Then
            WasActivated = True
            g.Calculator.Show()

            Dim cl As New CommandlineBuilderOld(Environment.CommandLine)

            ' With "/?" the help text is shown, the "CorrectClosed" value is written, and End
            ' stops the whole process at once.
            If StringHelp.Contains(cl.Args, "/?") Then
                Message.Info(Res("ResCLInfo"), Res("Command line"))
                RegistryHelp.LocalMachine.SetApplicationValue("CorrectClosed", "close")
                End
            End If

            ' "/p" may be a full path to an existing file or a bare name: "/p Movie" with no file
            ' of that name opens Movie.dvx in the settings folder.
            If cl.GetArg("/s") <> "" Then
                If cl.GetArg("/p") <> "" Then
                    If File.Exists(cl.GetArg("/p")) Then
                        OpenProfile(cl.GetArg("/p"), False)
                    Else
                        OpenProfile(Paths.SettingsDir.Path + cl.GetArg("/p") + ".dvx", False)
                    End If
                End If

                ' The source is set through tbSource, which runs tbSource_TextChanged. CreateFiles
                ' and Encode then run directly on this thread, before the PC is shut down with
                ' ShutdownState.Standby.
                tbSource.Text = cl.GetArg("/s")
                CreateFiles()
                g.ShutdownState = ShutdownState.Standby

                Encode()
                g.ShutdownPC()
            ElseIf cl.Args <> "" Then
                ' Other arguments are treated as a single path with surrounding quotes and spaces
                ' trimmed, and are loaded only if that file exists.
                If File.Exists(cl.Args.Trim(""""c, " "c)) Then LoadIfProfile(cl.Args.Trim(""""c, " "c))
            End If
        End If

        If WindowState = FormWindowState.Normal AndAlso Visible Then
            g.Calculator.Owner = Me
            g.Calculator.Left = Left + Width
            g.Calculator.Top = Top
        End If
    End Sub

    <STAThread()> _
    Shared Sub Main()
        ' Visual styles are enabled before the first form is created, and STAThread gives the UI
        ' the single-threaded apartment that Windows Forms expects.
        Application.EnableVisualStyles()
        Application.DoEvents()
        Dim form As New MainForm()
        Application.Run(form)
    End Sub

    ''' <summary>
    ''' Unlike the command-line path, Encode runs on a new thread here, after the log window is
    ''' shown.
    ''' </summary>
    Sub StartEncode()
        Dim form As New LogForm(False)
        form.Show()
        Dim t As New Thread(AddressOf Encode)
        t.Start()
    End Sub

    Sub HideWindows()
        Dim t As New Thread(AddressOf HideWindowsThread)
        t.Start()
    End Sub

    ''' <summary>
    ''' Does nothing unless g.MinimizedWindows is set. Otherwise it makes three rounds, at about 3,
    ''' 6 and 9 seconds, and each round hides every window named in s.WindowsToHide.
    ''' </summary>
    Sub HideWindowsThread()
        If Not g.MinimizedWindows Then Exit Sub

        For i = 0 To 2
            System.Threading.Thread.Sleep(3000)

            For Each i2 As String In s.WindowsToHide
                Win32Window.Hide(i2)
            Next
        Next
    End Sub

#Region " AviSynth Menu "
    ''' <summary>
    ''' The four group box captions come from categories 0 to 3. Each radio button takes the name of
    ''' the item at the same position in its category, so every category must have at least as many
    ''' items as buttons.
    ''' </summary>
    Sub SetAviSynthMenuText()
        gbAviSynthMenu0.Text = g.SolveTranslateMacro(s.AviSynthMenu.Categories(0).CategoryName)
        gbAviSynthMenu1.Text = g.SolveTranslateMacro(s.AviSynthMenu.Categories(1).CategoryName)
        gbAviSynthMenu2.Text = g.SolveTranslateMacro(s.AviSynthMenu.Categories(2).CategoryName)
        gbAviSynthMenu3.Text = g.SolveTranslateMacro(s.AviSynthMenu.Categories(3).CategoryName)

        For catIndex = 0 To _AviSynthMenuCategories.Count - 1
            Dim buttons As RadioButton() = DirectCast(_AviSynthMenuCategories(catIndex), RadioButton())

            For itemIndex = 0 To buttons.Length - 1
                buttons(itemIndex).Text = g.SolveTranslateMacro(s.AviSynthMenu.Categories(catIndex).Items(itemIndex).Name)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only runs when a credits start is set. The movie script gets Trim(0,%credits_start%) and the
    ''' credits script gets Trim(%credits_start%+1,0), so the first covers the frames up to the
    ''' credits start and the second covers the rest. Each line is added only if its script has no
    ''' trim yet, and the editor is then reloaded with the selected script.
    ''' </summary>
    Sub AddTrim()
        If p.CreditsStart > 0 Then
            If Not StringHelp.Contains(p.AVS.ToLower, "trim") Then
                p.AVS = GetTrimScript(p.AVS, "Trim(0,%credits_start%)")
            End If

            If Not StringHelp.Contains(p.AVSCredits.ToLower, "trim") Then
                p.AVSCredits = GetTrimScript(p.AVSCredits, "Trim(%credits_start%+1,0)")
            End If

            If AviSynthEditor.Instance IsNot Nothing AndAlso AviSynthEditor.Instance.miCreditsScript IsNot Nothing Then
                If AviSynthEditor.Instance.miCreditsScript.Checked Then
                    AviSynthEditor.Instance.SetText(p.AVSCredits)
                Else
                    AviSynthEditor.Instance.SetText(p.AVS)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends the line on a new line unless "Trim" already occurs, so "Source()" becomes
    ''' "Source()", a newline, then the line.
    ''' </summary>
    Function GetTrimScript(ByVal script As String, ByVal line As String) As String
        If Not StringHelp.Contains(script, "Trim") Then
            script = script + Environment.NewLine + line
        End If

        Return script
    End Function

    ''' <summary>
    ''' g.IsActive is False while the scripts are rewritten and is set True on exit, even if it was
    ''' False on entry.
    ''' </summary>
    Sub CreateScripts()
        If g.IsActive Then
            g.IsActive = False

            Dim isCreditsScript As Boolean = False

            If AviSynthEditor.Instance IsNot Nothing AndAlso AviSynthEditor.Instance.miCreditsScript IsNot Nothing Then
                If AviSynthEditor.Instance.miCreditsScript.Checked Then
                    isCreditsScript = True
                End If
            End If

            Dim isMovieScript As Boolean = False

            If AviSynthEditor.Instance IsNot Nothing AndAlso AviSynthEditor.Instance.miMovieScript IsNot Nothing Then
                If AviSynthEditor.Instance.miMovieScript.Checked Then
                    isMovieScript = True
                End If
            End If

            ' A script is skipped only when the other script is selected in the editor and either
            ' Ctrl alone is held or s.AviSynthMenuChangesOnlySelected is set. Ctrl+Shift does not
            ' equal Keys.Control, so with that chord both scripts change. If neither script is
            ' selected, both are always rewritten.
            If (Control.ModifierKeys <> Keys.Control AndAlso Not s.AviSynthMenuChangesOnlySelected) OrElse Not isCreditsScript Then
                p.AVS = GetChangedScript(p.AVS)
            End If

            If (Control.ModifierKeys <> Keys.Control AndAlso Not s.AviSynthMenuChangesOnlySelected) OrElse Not isMovieScript Then
                p.AVSCredits = GetChangedScript(p.AVSCredits)
            End If

            If isCreditsScript Then
                AviSynthEditor.Instance.SetText(p.AVSCredits)
            ElseIf isMovieScript Then
                AviSynthEditor.Instance.SetText(p.AVS)
            End If

            ' AddTrim runs last, so any trim line that is missing is appended to the rewritten
            ' scripts.
            AddTrim()
        End If

        g.IsActive = True
    End Sub

    ''' <summary>
    ''' For each checked radio, everything from the first "#Name" to the last "#End Name" is
    ''' replaced, because [\s\S]+ is greedy. A "Resize" region with the value
    ''' "LanczosResize(640,480)" becomes "#Resize", CRLF, the value, CRLF, "#End Resize". An empty
    ''' value leaves only the two markers on separate lines. A missing region produces one warning
    ''' for each checked radio.
    ''' </summary>
    Private Function GetChangedScript(ByVal script As String) As String
        Dim pattern As String
        Dim value As String

        For catIndex = 0 To _AviSynthMenuCategories.Count - 1
            Dim buttons As RadioButton() = DirectCast(_AviSynthMenuCategories(catIndex), RadioButton())
            Dim cat = s.AviSynthMenu.Categories(catIndex)

            For itemIndex = 0 To buttons.Length - 1
                Dim b = buttons(itemIndex)
                Dim item = cat.Items(itemIndex)

                If b.Checked Then
                    pattern = "#" + cat.CategoryRegionName + "[\s\S]+#End " + cat.CategoryRegionName
                    value = item.Value

                    If value <> "" Then value += vbCrLf

                    If Regex.Match(script, pattern).Success Then
                        script = Regex.Replace(script, pattern, "#" + cat.CategoryRegionName + vbCrLf + value + "#End " + cat.CategoryRegionName)
                    Else
                        MessageBoxHelp.Show("The AviSynth script menu region """ + cat.CategoryRegionName + """ couldn't be found in the script.", "DVX Warning", MessageBoxIcon.Warning)
                    End If
                End If
            Next
        Next

        ' The Extras region is always rewritten from p.AviSynthExtras, whatever radios are
        ' checked, and follows the same format and warning rule.
        pattern = "#Extras[\s\S]+#End Extras"
        value = p.AviSynthExtras

        If value <> "" Then value += vbCrLf

        If Regex.Match(script, pattern).Success Then
            script = Regex.Replace(script, pattern, "#Extras" + vbCrLf + value + "#End Extras")
        Else
            MessageBoxHelp.Show("The AviSynth script menu region ""Extras"" couldn't be found in the script.", "DVX Warning", MessageBoxIcon.Warning)
        End If

        Return script
    End Function

    ''' <summary>
    ''' Works in reverse of GetChangedScript. It reads each region from the credits script when the
    ''' editor has it selected, otherwise from the movie script, and checks the radio whose item
    ''' value equals the region text once CR and LF are trimmed from both ends. A block written by
    ''' GetChangedScript therefore matches its item again. Radios are only ever set to checked here,
    ''' never cleared, and g.IsActive ends True as in CreateScripts.
    ''' </summary>
    Sub SetAVSRadios()
        If g.IsActive Then
            g.IsActive = False

            Dim isCreditsScript As Boolean = False

            If AviSynthEditor.Instance IsNot Nothing AndAlso AviSynthEditor.Instance.miCreditsScript IsNot Nothing Then
                If AviSynthEditor.Instance.miCreditsScript.Checked Then
                    isCreditsScript = True
                End If
            End If

            Dim script As String

            If isCreditsScript Then
                script = p.AVSCredits
            Else
                script = p.AVS
            End If

            For catIndex = 0 To _AviSynthMenuCategories.Count - 1
                Dim buttons As RadioButton() = DirectCast(_AviSynthMenuCategories(catIndex), RadioButton())
                Dim cat = s.AviSynthMenu.Categories(catIndex)

                For itemIndex = 0 To buttons.Length - 1
                    Dim b = buttons(itemIndex)
                    Dim item = cat.Items(itemIndex)
                    Dim reg As New Regex("#" + cat.CategoryRegionName + "([\s\S]+)#End " + cat.CategoryRegionName)

                    If reg.IsMatch(script) Then
                        Dim value = reg.Match(script).Groups(1).Value

                        If value.Trim(ControlChars.Lf, ControlChars.Cr) = cat.Items(itemIndex).Value.Trim(ControlChars.Lf, ControlChars.Cr) Then
                            b.Checked = True
                        End If
                    End If
                Next
            Next
        End If

        g.IsActive = True
    End Sub

#End Region

#End Region

End Class
