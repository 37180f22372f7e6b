' Handles the project side of the main form. It opens and saves .dvx profiles and keeps the
' recent-profiles menu. It loads dropped files, and once a source is set it demuxes and decodes it
' and then searches the source folder for audio, subtitle and chapter files. CreateFiles makes its
' control updates through Invoke so they run on the UI thread. OldProfile holds a clone of p taken
' after each open or save, and IsSaveCanceled compares p against it to decide whether to ask about
' unsaved changes.
Imports System.IO
Imports VBLib

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The menu items are built by OpenContext with the profile path as their caption, so the item
    ''' text is the path to open.
    ''' </summary>
    Sub ctnOpen_Click(ByVal sender As Object, ByVal e As EventArgs)
        OpenProfile(DirectCast(sender, MenuItem).Text)
    End Sub

    ''' <summary>
    ''' Ctrl+click opens the editor for the menu item bound to this radio button. A plain click
    ''' rebuilds the scripts and then refreshes the assistant.
    ''' </summary>
    Sub AVSRadio_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If ModifierKeys = Keys.Control Then
            Dim ui As New AviSynthMenuEditor(GetAviSynthMenuItem(DirectCast(sender, RadioButton)))
            ui.ShowDialog()
        Else
            Me.ActiveControl = Me.gbAviSynthMenu0

            CreateScripts()
            Assistant()
        End If
    End Sub

    Sub CreateFiles()
        ' The flag stays set until the last line of this method, so it covers every step below,
        ' including the Invoke calls.
        _Block_tbSource_TextChanged = True

        Prepare.Demux()
        Prepare.DemuxAVI(p.DemuxShowDialog, True)
        Prepare.DemuxSubtiles()
        Prepare.RunDVD2AVI()

        ' Runs after the demux steps because it scans the source directory for the files they
        ' write.
        ' The steps that fill controls run on the UI thread (this runs on a worker thread).
        Invoke(New MethodInvoker(AddressOf FindFiles))

        ' When demux processing is deferred, audio decoding is skipped here.
        If Not p.DemuxProcessLater Then
            Decode()
        End If

        Source.GetData()

        ' A source width of 0 after GetData skips cropping, resizing and the comparison test.
        If p.SourceWidth > 0 Then
            If p.AutoCropAndResize Then
                ' AutoCrop runs on the calling thread, while FixMod, AutoResize and SmartCrop run
                ' together in one Invoke, in that order.
                g.AutoCrop()
                Invoke(New MethodInvoker(Sub()
                                             g.FixMod()
                                             g.AutoResize()
                                             g.SmartCrop()
                                         End Sub))
            Else
                ' Target height is the width divided by the ratio, rounded by CInt and passed
                ' through FixMod with p.ResizeHeightMod. For example, width 720 and ratio 1.5 give
                ' 480 before FixMod.
                Invoke(New MethodInvoker(Sub() g.Calculator.tbTargetHeight.Text = CStr(g.FixMod(CInt(p.Width / g.GetRatio), p.ResizeHeightMod))))
            End If

            If p.AutoCompTest Then StartCompTest()
        End If

        Invoke(New MethodInvoker(AddressOf Assistant))
        WaitForm._IsActiv = False
        Invoke(New MethodInvoker(AddressOf Refresh))

        _Block_tbSource_TextChanged = False
    End Sub

    Sub FindFiles()
        ' The whole body runs only while p.SourceWidth is 0. Otherwise nothing is reset, searched
        ' or written.
        If p.SourceWidth = 0 Then
            tbAudioFile0.Text = ""
            tbAudioFile1.Text = ""
            p.Chapters = ""
            p.Audio0.Subtitle = ""
            p.Audio1.Subtitle = ""

            Dim sourceLength As Integer = Filepath.GetName(p.Source).Length - 3
            Dim file, subInfo, subline As String

            ' Files are checked in the order GetFilePaths returns them, so where several files
            ' match, the last one wins.
            For Each file In DirectoryHelp.GetFilePaths(Filepath.GetDir(p.Source))
                ' A chapter file is found by its name, but its content is used only if it contains
                ' CHAPTER01NAME.
                If StringHelp.Contains(file, "Chapter Information - OGG") Then
                    Dim content = StringHelp.FromFile(file)
                    If StringHelp.Contains(content, "CHAPTER01NAME") Then p.Chapters = content
                End If

                ' A subtitle is found when the lowercased path contains the track's lowercased
                ' language name and the extension is .srt.
                If StringHelp.Contains(file.ToLower, p.Audio0.Language.Name.ToLower) AndAlso Filepath.GetExt(file) = ".srt" Then
                    p.Audio0.Subtitle = file
                End If

                If StringHelp.Contains(file.ToLower, _
                    p.Audio1.Language.Name.ToLower) _
                    AndAlso Filepath.GetExt(file) = ".srt" Then

                    p.Audio1.Subtitle = file
                End If

                If file.EndsWith("Stream Information.txt") Then
                    subInfo = StringHelp.FromFile(file)

                    If StringHelp.Contains(subInfo, " 16:9 ") Then g.Calculator.cb169.Checked = True
                    ' The 4:3 check runs after the 16:9 one, so a file containing both leaves the
                    ' box unchecked.
                    If StringHelp.Contains(subInfo, " 4:3 ") Then g.Calculator.cb169.Checked = False

                    ' The number counts only subtitles that were added, so a rejected line does
                    ' not use up an index.
                    Dim number As Integer = 0

                    For Each subline In StringHelp.SplitLines(subInfo)
                        If StringHelp.Contains(subline, "Subtitle") Then
                            Try
                                Dim s = New Subtitle

                                ' A line such as "0x21 - Subtitle - English - [SubPicture 01:
                                ' Normal]" gives "English - Normal". A line without this shape
                                ' makes Result throw, and the catch below reports it.
                                s.Name = System.Text.RegularExpressions.Regex.Match( _
                                    subline, "0x[A-Z0-9]{2} - Subtitle - (.+) - \[SubPicture \d\d: (.+)\]").Result("$1 - $2")

                                s.Language = g.GetLanguage(s.Name)
                                s.Number = number

                                ' A name with no recognised language is thrown with the raw line
                                ' as its message, shown in the error box and not added.
                                If s.Language Is Nothing Then Throw New Exception(subline)
                                p.Subtitles.Add(s)
                                number += 1
                            Catch ex As Exception
                                MessageBoxHelp.Show(ex.ToString, "DVX Error", MessageBoxIcon.Error)
                            End Try
                        End If
                    Next

                    ' Runs once for each stream-information file, after all of its lines are read.
                    LoadSubtitles()
                End If
            Next

            Dim file2 As String

            ' First pass: only .wav and .ac3 files whose name matches the track's language, and
            ' only for tracks with a non-empty VD setting.
            For Each file2 In DirectoryHelp.GetFilePaths(Filepath.GetDir(p.Source), New String() {"*.wav", "*.ac3"})
                If p.Audio0.File = "" AndAlso g.IsLanguage(p.Audio0.Language, file2) AndAlso p.Audio0.VD <> "" Then
                    tbAudioFile0.Text = file2
                End If

                If p.Audio1.File = "" AndAlso g.IsLanguage(p.Audio1.Language, file2) AndAlso p.Audio1.VD <> "" Then
                    tbAudioFile1.Text = file2
                End If
            Next

            ' Second pass: a wider set of extensions with no language check. It skips a file
            ' already assigned to the other track and needs a VD or BS setting on the track.
            For Each file2 In DirectoryHelp.GetFilePaths(Filepath.GetDir(p.Source), New String() {"*.wav", "*.ac3", "*.raw", "*.mp2", "*.mpa", "*.mp3"})
                If p.Audio0.File = "" AndAlso file2 <> p.Audio1.File Then If p.Audio0.VD <> "" OrElse p.Audio0.BS <> "" Then tbAudioFile0.Text = file2
                If p.Audio1.File = "" AndAlso file2 <> p.Audio0.File Then If p.Audio1.VD <> "" OrElse p.Audio1.BS <> "" Then tbAudioFile1.Text = file2
            Next

            p.Audiostreams = g.GetAudiostreams()
            cbAudiostream0.Items.Clear()
            cbAudiostream1.Items.Clear()

            cbAudiostream0.Items.AddRange(p.Audiostreams.ToArray)
            cbAudiostream1.Items.AddRange(p.Audiostreams.ToArray)

            ' When the first source file is a .vob, the source paths are written one per line to
            ' two identical lists beside the source, such as movie_VobList1.lst for movie.vob.
            ' Each list is offered only to its own track, and only if that track has a BS setting.
            If p.SourceFiles.Count > 0 AndAlso Filepath.GetExt(p.SourceFiles(0)) = ".vob" Then
                Dim vobList = StringHelp.Join(p.SourceFiles.ToArray, vbCrLf)
                StringHelp.ToFile(Filepath.GetDirAndName(p.Source) & "_VobList1.lst", vobList)
                StringHelp.ToFile(Filepath.GetDirAndName(p.Source) & "_VobList2.lst", vobList)

                If p.Audio0.File = "" AndAlso p.Audio0.BS <> "" Then
                    tbAudioFile0.Text = Filepath.GetDirAndName(p.Source) & "_VobList1.lst"
                End If

                If p.Audio1.File = "" AndAlso p.Audio1.BS <> "" Then
                    tbAudioFile1.Text = Filepath.GetDirAndName(p.Source) & "_VobList2.lst"
                End If
            End If

            ' Runs last because it acts only on tracks whose file is a .lst list.
            DetectAudiostream()
        End If
    End Sub

    Public Sub SaveProfile(ByVal path As String)
        FieldSerialization.Serialize(p, path)
        OpenContext(path)
        Text = "DVX - " & Filepath.GetNameAndExt(path)
        ' Taking the snapshot right after writing makes IsSaveCanceled see no pending changes
        ' until p is edited again.
        OldProfile = DirectCast(ObjectHelp.GetClone(p), DVXProject)
    End Sub

    ''' <summary>
    ''' Returns True only when the user picks Cancel, or picks Yes and the save dialog does not
    ''' save. With no changes, or on No, it falls through and returns False.
    ''' </summary>
    Public Function IsSaveCanceled() As Boolean
        If OldProfile.CompareTo(p) <> 0 Then

            Select Case Message.Question(Res("Save Changes?"), Res("Save Project"), MessageBoxButtons.YesNoCancel)
                Case DialogResult.Yes
                    If Not SaveDialog() Then Return True
                Case DialogResult.Cancel
                    Return True
            End Select

        End If
    End Function

    Sub OpenContext(ByVal path As String)
        ' The standard profile never enters the recent list, and the menu is not rebuilt for it.
        If path = Paths.SettingsDir.Path & "Standard.dvx" Then Exit Sub

        If path <> "" Then
            ' Removing before inserting moves an existing entry to the front instead of listing it
            ' twice.
            s.RecentProfiles.Remove(path)
            s.RecentProfiles.Insert(0, path)
        End If

        ' Only one entry is dropped, which keeps the list at 9 because the insert above adds at
        ' most one.
        If s.RecentProfiles.Count > 9 Then s.RecentProfiles.RemoveAt(9)

        Dim menu As New ContextMenu
        tbbOpenProject.DropDownMenu = menu

        Dim i As String
        For Each i In s.RecentProfiles
            ' Paths that no longer exist stay in the list but get no menu item.
            If File.Exists(i) Then
                menu.MenuItems.Add(New MenuItem(i, AddressOf ctnOpen_Click))
            End If
        Next
    End Sub

    Sub ShowSaveDialog()
        SaveDialog()
    End Sub

    Function SaveDialog() As Boolean
        Dim d As New SaveFileDialog
        d.InitialDirectory = GetProjectDir()
        d.DefaultExt = "dvx"
        d.Filter = FileDialogFilter.GetDVXProject()
        d.FileName = p.Name
        d.ShowDialog()

        ' The dialog result is not checked; only the chosen name matching *.dvx decides whether
        ' the project is saved.
        If Not d.FileName Like "*.dvx" Then Return False

        ' The save folder is recorded only for projects without a source, the same case in which
        ' GetProjectDir uses it.
        If p.Source = "" Then
            Frequently.UpdateDirectories(s.MostFrequentProfilesDir, Filepath.GetDir(d.FileName))
        End If

        SaveProfile(d.FileName)
        Return True
    End Function

    ''' <summary>
    ''' Where the project dialogs start: the source's folder, without a source the folder projects
    ''' are most often saved in.
    ''' </summary>
    Function GetProjectDir() As String
        If p.Source = "" Then
            Return Frequently.GetMostFrequentDir(s.MostFrequentProfilesDir)
        Else
            Return Filepath.GetDir(p.Source)
        End If
    End Function

    Function OpenProfile(ByVal path As String, _
        Optional ByVal preventMessage As Boolean = False) As Boolean

        ' Returns False without loading anything if the user cancels saving the current project.
        If IsSaveCanceled() Then Return False

        Text = "DVX - " & Filepath.GetNameAndExt(path)
        OpenContext(path)

        p = DirectCast(FieldSerialization.Deserialize(GetType(DVXProject), path), DVXProject)

        ' These values are read before the controls below are filled and are written to the
        ' controls afterwards. This way the controls get the values as loaded, not as they stand
        ' after earlier controls are set.
        Dim w As Integer = p.Width
        Dim h As Integer = p.Height
        Dim size As Integer = p.Size
        Dim bitrate As Integer = p.Bitrate

        g.Calculator.lbTargetLength.Text = GetLength(p.TargetSeconds)
        g.Calculator.lbSourceLength.Text = GetLength(p.SourceSeconds)

        SelectAudioProfile(p.Audio0, cbAudioProfiles0)
        SelectAudioProfile(p.Audio1, cbAudioProfiles1)
        LoadSubtitles()
        SetAVSRadios()

        If Not AviSynthEditor.Instance Is Nothing Then
            If Not AviSynthEditor.Instance.miCreditsScript Is Nothing AndAlso _
                AviSynthEditor.Instance.miCreditsScript.Checked Then

                AviSynthEditor.Instance.SetText(p.AVSCredits)
            Else
                AviSynthEditor.Instance.SetText(p.AVS)
            End If
        End If

        ' Same reason as above for the target path, audio files and skews, which are restored
        ' after tbSource and the language and stream lists are filled.
        Dim targetPath As String = p.TargetPath
        Dim audioFile0 As String = p.Audio0.File
        Dim audioFile1 As String = p.Audio1.File
        Dim audioSkew0 As Integer = p.Audio0.Skew
        Dim audioSkew1 As Integer = p.Audio1.Skew

        tbSource.Text = p.Source
        cbLanguage0.SelectedIndex = cbLanguage0.FindStringExact(p.Audio0.Language.Name)
        cbLanguage1.SelectedIndex = cbLanguage1.FindStringExact(p.Audio1.Language.Name)

        cbAudiostream0.Items.Clear()
        cbAudiostream1.Items.Clear()
        cbAudiostream0.Items.AddRange(p.Audiostreams.ToArray)
        cbAudiostream1.Items.AddRange(p.Audiostreams.ToArray)
        p.Audio0.SelectAudiostream(cbAudiostream0)
        p.Audio1.SelectAudiostream(cbAudiostream1)

        tbAudioFile0.Text = audioFile0
        tbAudioFile1.Text = audioFile1
        p.Audio0.Skew = audioSkew0
        p.Audio1.Skew = audioSkew1

        ' Only the field that drives the calculation is filled; the calculator derives the other
        ' one.
        If p.CalcBitrate Then
            g.Calculator.tbSize.Text = size.ToString
        Else
            g.Calculator.tbBitrate.Text = bitrate.ToString
        End If

        g.Calculator.cb169.Checked = p.Source169
        g.Calculator.tbTargetWidth.Text = w.ToString
        g.Calculator.tbTargetHeight.Text = h.ToString
        tbTarget.Text = targetPath
        ' The snapshot is taken after every control is filled, so changes made while loading do
        ' not count as unsaved edits.
        OldProfile = DirectCast(ObjectHelp.GetClone(p), DVXProject)

        Assistant()
        tbbEncoder.ImageIndex = p.Codec.ImageIndex
        CodecMenu()

        Return True
    End Function

    Sub DetectAudiostream()
        ' For a track fed from a .lst list with -core( in its BS settings, the first stream whose
        ' name matches the track's language is selected. The loop stops at that first match.
        If Filepath.GetExt(p.Audio0.File) = ".lst" AndAlso StringHelp.Contains(p.Audio0.BS, "-core(") Then
            For Each i As Audiostream In p.Audiostreams
                If g.IsLanguage(p.Audio0.Language, i.Name) Then
                    p.Audio0.SetAudiostream(i)
                    p.Audio0.SelectAudiostream(cbAudiostream0)
                    Exit For
                End If
            Next
        End If

        If Filepath.GetExt(p.Audio1.File) = ".lst" AndAlso StringHelp.Contains(p.Audio1.BS, "-core(") Then
            For Each i As Audiostream In p.Audiostreams
                If g.IsLanguage(p.Audio1.Language, i.Name) Then
                    p.Audio1.SetAudiostream(i)
                    p.Audio1.SelectAudiostream(cbAudiostream1)
                    Exit For
                End If
            Next
        End If
    End Sub

    Sub SelectAudioProfile(ByVal activeSettings As AudioSettings, ByVal cb As ComboBox)
        ' IsActive is cleared while the combo box is refilled and set again at the end.
        g.IsActive = False

        cb.Items.Clear()
        cb.Items.AddRange(s.AudioProfiles.ToArray)

        cb.SelectedItem = activeSettings.GetMatchingProfile(cb.Items)

        ' When no saved profile matches, a copy of the track's settings named Customized is
        ' appended and selected.
        If cb.SelectedItem Is Nothing Then
            Dim item As AudioSettings = activeSettings.GetNew(Res("Customized"))
            cb.Items.Add(item)
            cb.SelectedItem = item
        End If

        g.IsActive = True
    End Sub

    Sub Decode()
        If p.DemuxDecode Then
            ' An .mp2 or .mpa track is run through BeSweet into a 2-channel .wav with the same
            ' path and name. For example, D:\a\t.mp2 becomes D:\a\t.wav, and the track is then
            ' pointed at that .wav.
            If Filepath.GetExt(p.Audio0.File) = ".mp2" OrElse Filepath.GetExt(p.Audio0.File) = ".mpa" Then
                ProcessHelp.Start(Paths.GetPath("BeSweet") & _
                    "-core( -input """ & p.Audio0.File & """ -output """ & Filepath.GetDirAndName(p.Audio0.File) & _
                    ".wav"" -2ch ) -ota( -g max )", True)

                tbAudioFile0.Text = Filepath.GetDirAndName(p.Audio0.File) & ".wav"
            End If

            If Filepath.GetExt(p.Audio1.File) = ".mp2" OrElse Filepath.GetExt(p.Audio1.File) = ".mpa" Then
                ProcessHelp.Start(Paths.GetPath("BeSweet") & _
                    "-core( -input """ & p.Audio1.File & """ -output """ & Filepath.GetDirAndName(p.Audio1.File) & _
                    ".wav"" -2ch ) -ota( -g max )", True)

                tbAudioFile1.Text = Filepath.GetDirAndName(p.Audio1.File) & ".wav"
            End If
        End If
    End Sub

    Function GetAudioSkew(ByVal value As String) As String
        ' Names shorter than 6 characters, or without ms. just before a 3-character extension,
        ' give "0".
        Dim ret As String = "0"
        Dim extraChars As Integer

        ' For example, "x40ms.ac3" has length 9, so "ms." is found at position 4. The window reads
        ' "0", then "40", then "x40", which ends the loop, and "40" is returned.
        If value.Length >= 6 AndAlso Mid(value.ToLower, value.Length - 5, 3) = "ms." Then
            ' The window grows one character left from just before "ms" until it is no longer
            ' numeric. The first character, which ended the loop, is then dropped. A window that
            ' reaches the start of the name is all digits and is returned whole.
            Do
                If value.Length - (6 + extraChars) < 1 Then Return Trim(ret)
                ret = Mid(value, value.Length - (6 + extraChars), 1 + extraChars)
                extraChars += 1
            Loop Until Not StringHelp.IsNumeric(ret)

            Return Trim(ret.Substring(1))
        End If

        Return ret
    End Function

    Sub FormMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Every drag is accepted as a copy; filtering happens on drop.
        e.Effect = DragDropEffects.Copy
    End Sub

    Sub FormMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim i As String
        Dim files As String() = TryCast(e.Data.GetData(DataFormats.FileDrop), String())

        ' Drops that carry no file list are ignored, and each dropped file is handled in order.
        If files Is Nothing Then Exit Sub

        For Each i In files
            LoadIfProfile(i)
        Next
    End Sub

    Sub FormMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing is cancelled when the user cancels the save prompt. Otherwise the window
        ' position, settings and registry values are written.
        If IsSaveCanceled() Then
            e.Cancel = True
        Else
            s.WindowPositions.Save(Me, WindowPositions.Mode.Position)
            FieldSerialization.Serialize(s, StartupSettingsDir & "Settings.dat")
            RegistryHelp.LocalMachine.SetApplicationValue("CorrectClosed", "close")
            RegistryHelp.LocalMachine.SetApplicationValue("Language", g.Language)
        End If
    End Sub

    Sub LoadIfProfile(ByVal path As String)
        If Not Paths.VerifyPackages Then Exit Sub

        ' Quotes are stripped so that quoted paths compare and open as plain paths.
        path = Replace(path, ControlChars.Quote, "")
        Dim i As String

        For Each i In New String() {".ac3", ".wav", ".mp2", ".mp3", ".mpa"}
            If Filepath.GetExt(path) = i Then
                ' The first audio file goes to track 0 and the second to track 1. When both are
                ' filled, a further file is ignored.
                If tbAudioFile0.Text <> "" AndAlso tbAudioFile1.Text = "" Then
                    tbAudioFile1.Text = path
                End If

                If tbAudioFile0.Text <> "" Then
                    Return
                Else
                    tbAudioFile0.Text = path
                    Return
                End If
            End If
        Next

        ' A .dvx file is opened as a project, and the method ends whether or not the open
        ' succeeds.
        If Filepath.GetExt(path) = ".dvx" Then
            If OpenProfile(path) Then Exit Sub
        Else
            ' The comparison ignores case and extension. A source with a different folder or name
            ' resets to the standard profile first, while the same name with another extension
            ' does not.
            If p.Source <> "" AndAlso _
                Filepath.GetDirAndName(p.Source).ToLower <> _
                Filepath.GetDirAndName(path).ToLower Then

                OpenProfile(Paths.SettingsDir.Path & "Standard.dvx")
            End If

            g.Calculator.UpdateControls()

            ' The source file list is filled only when it is empty.
            If path <> "" AndAlso p.SourceFiles.Count = 0 Then
                If StringHelp.Contains(path, ",") Then
                    MessageBoxHelp.Show("Filenames with comma are not supported by the DVD2AVI command line interface.", "Warning", MessageBoxIcon.Warning)
                    Exit Sub
                End If

                If Filepath.GetExt(path) = ".d2v" Then
                    p.SourceFiles.SetRange(g.GetPathsInD2V(path))
                Else
                    ' Without a .d2v, every file with the dropped file's extension in its folder
                    ' is collected, such as all .vob files next to a dropped .vob.
                    p.SourceFiles.SetRange(DirectoryHelp.GetFilePaths(Filepath.GetDir(path), New String() {"*" & Filepath.GetExt(path)}))
                End If
            End If

            tbSource.Text = path
        End If
    End Sub

    Sub ResetInfo(ByVal lb As Label)
        lb.Text = ""
        lb.BackColor = SystemColors.Control
    End Sub

    Function ShowSettingsPreview(ByVal confirmButton As String) As DialogResult
        Dim ui As New EncodeConfirmForm(confirmButton)
        ui.tb.Text = g.SolveMacros(GetPreview(p))
        ' With the confirm button focused, pressing Enter confirms the preview.
        ui.ActiveControl = ui.bConfirm
        Return ui.ShowDialog()
    End Function

    Sub Recalc()
        ' Calls the change handler of whichever field is the input: size when the bitrate is
        ' calculated, bitrate otherwise.
        If p.CalcBitrate Then
            g.Calculator.tbSize_TextChanged(Nothing, Nothing)
        Else
            g.Calculator.tbBitrate_TextChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub ChangeTargetContainer(ByVal extNoDot As String)
        ' For example, extNoDot "mkv" turns D:\out\film.avi into D:\out\film.mkv.
        p.TargetPath = Filepath.GetDirAndName(p.TargetPath) & "." & extNoDot
        p.Container = extNoDot
    End Sub

    Private Sub ProcessBatch(ByVal batch As String, ByVal path As String)
        ' The batch is written beside the given path with a .bat extension, its macros are
        ' resolved, and it is run at the process priority from the settings.
        path = Filepath.GetDirAndName(path) & ".bat"
        StringHelp.ToFile(path, g.SolveMacros(batch))
        ProcessHelp.Start(path, True, s.ProcessPriority)
    End Sub
End Class
