' Edits the audio settings of one project track (mTrack 0 for Audio0, any other value for Audio1)
' by keeping the working AudioSettings mp in step with two editable scripts: a BeSweet command
' line in tbBS and a VD script in tbVD. Changing any BeSweet option control rebuilds both scripts
' in BeSweetControlChanged, while text typed into tbBS is parsed back into those controls by
' tbBS_TextChanged. The shared flag g.IsAudioActive is cleared during either pass so the two
' handlers do not set each other off. Stored profiles in lbProfiles can be loaded, saved under a
' name and deleted, and the list is written to s.AudioProfiles on save and on closing. OK and Run
' store mp into the project track, and Run then starts ExecuteAudio on a separate thread.
Imports System.ComponentModel

Partial Public Class AudioForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every option list is filled before LoadAudioSettings(mp) runs, because loading selects
    ''' entries in those lists and parses the stored script into them. mTrack and mp must be set
    ''' before any control text changes, since several change handlers write into mp without
    ''' checking the flag.
    ''' </summary>
    Sub New(ByVal track As Integer, ByVal audioProfile As AudioSettings, ByVal title As String)
        InitializeComponent()

        s.WindowPositions.Restore(Me, WindowPositions.Mode.Position)

        TheControlTranslationProvider.Translate()

        mTrack = track
        mp = audioProfile
        ' After mp is set: the text change writes mp.Skew.
        tbSkew.Text = "0"
        Text = title

        lbBeSweet.Items.Add(pCore)
        lbBeSweet.Items.Add(pAzid)
        lbBeSweet.Items.Add(pShibatch)
        lbBeSweet.Items.Add(pOta)
        lbBeSweet.Items.Add(pBoost)
        lbBeSweet.Items.Add(pLame)
        lbBeSweet.Items.Add(pOgg)
        lbBeSweet.Items.Add(pBsn)

        ' If no entry matches exactly, FindStringExact returns -1 and the list is left with no
        ' selection.
        lbBeSweet.SelectedIndex = lbBeSweet.FindStringExact("core")
        lbProfiles.Items.AddRange(s.AudioProfiles.ToArray)
        ' HideSelection False keeps the selected text visible in both script boxes while focus is
        ' on another control.
        tbBS.HideSelection = False
        tbVD.HideSelection = False

        ' Every file in the source file's directory whose extension compares equal to ".srt" is
        ' offered as a subtitle choice.
        For Each i In DirectoryHelp.GetFilePaths(Filepath.GetDir(p.Source))
            If Filepath.GetExt(i) = ".srt" Then cbSubtitle.Items.Add(i)
        Next

        Dim lal As New ObjectList
        ' Only languages that have both a Name and an ID2 are listed.
        For Each el In g.LanguageItems
            If el.Name <> "" AndAlso el.ID2 <> "" Then lal.Add(el)
        Next
        cbLanguage.Items.AddRange(lal.ToArray)

        ' Index 0 of each option list is the localized Disabled entry. BeSweetControlChanged
        ' treats index 0 as "option off", and tbBS_TextChanged resets each list to index 0 before
        ' reading the script, so that entry must stay first.
        cbAzidDynamic.Items.AddRange(New String() {Res("Disabled"), "normal", "light", "heavy", "inverse"})
        ' This list has no Disabled entry. Index 1 ("surround") is the default: it is left out of
        ' the azid section when the script is built, and it is restored first when a script is
        ' parsed.
        cbStereo.Items.AddRange(New String() {"stereo", "surround", "surround2"})
        cbBoost.Items.AddRange(New String() {Res("Disabled"), "LigH", "Dg", "Tera"})
        cbLame.Items.AddRange(New String() {Res("Disabled"), "96", "128", "160", "192", "224", "256"})
        cbOGG.Items.AddRange(New String() {Res("Disabled"), "0.001", "0.050", "0.100", "0.200", "0.300", "0.400", "0.500"})
        cbShibatchRate.Items.AddRange(New String() {Res("Disabled"), "44100", "48000"})

        cbBsnChannel.Items.AddRange(New String() {Res("Disabled"), "2ch", "6chold", "6chnew"})
        cbBsnVbr.Items.AddRange(New String() {Res("Disabled"), "vbr_tape", "vbr_radio", "vbr_internet", "vbr_streaming", "vbr_normal", "vbr_extreme", "vbr_audiophile", "vbr_transcoding"})
        cbBsnCodecQuality.Items.AddRange(New String() {Res("Disabled"), "codecquality_fast", "codecquality_high"})
        cbBsnAacProfile.Items.AddRange(New String() {Res("Disabled"), "aacprofile_lc", "aacprofile_he"})
        cbBsnDownmix.Items.AddRange(New String() {Res("Disabled"), "downmix", "downmix_no"})
        cbBsnUsePNS.Items.AddRange(New String() {Res("Disabled"), "usepns", "usepns_no"})
        cbBsnMuxIntoVideo.Items.AddRange(New String() {Res("Disabled"), "muxintovideo", "muxintovideo_no"})
        cbBsnExportAAC.Items.AddRange(New String() {Res("Disabled"), "exportaac", "exportaac_no"})
        cbBsnHintForStreaming.Items.AddRange(New String() {Res("Disabled"), "hintforstreaming", "hintforstreaming_no"})
        cbBsnBitrate.Items.Add(Res("Disabled"))
        ' The bitrate list also starts with Disabled, followed by the integers that GetIntegerList
        ' builds from 30, 300 and 10.
        cbBsnBitrate.Items.AddRange(ObjectList.GetIntegerList(30, 300, 10).ToArray)
        cbAudiostream.Items.AddRange(p.Audiostreams.ToArray)

        ' The constructor loads mp itself, including its language. Later profile loads pass a
        ' clone and keep the current language.
        LoadAudioSettings(mp)
    End Sub

    ''' <summary>
    ''' Does nothing when no profile is selected. The loaded profile is never assigned to mp. Its
    ''' values reach mp only through the change handlers of the boxes that LoadAudioSettings writes
    ''' them into.
    ''' </summary>
    Private Sub LoadAudioProfile()
        If lbProfiles.SelectedIndex <> -1 Then LoadAudioSettings(DirectCast(lbProfiles.SelectedItem, AudioSettings).Clone, False)
    End Sub

    Private Sub LoadAudioSettings(ByVal pr As AudioSettings, Optional ByVal loadLanguage As Boolean = True)
        ' Clearing the flag stops BeSweetControlChanged and tbBS_TextChanged from reacting while
        ' the controls are filled. The skew, bitrate, language and VD handlers do not check the
        ' flag, so they still write into mp.
        g.IsAudioActive = False
        ' A stream already chosen in cbAudiostream overrides the profile's stream if its Value is
        ' not empty. With no selection the DirectCast yields Nothing, and the check skips it.
        Dim lalstr = DirectCast(cbAudiostream.SelectedItem, Audiostream)
        If lalstr IsNot Nothing AndAlso lalstr.Value <> "" Then pr.SetAudiostream(lalstr)

        ' The profile's VD script is passed through GetFixedVD together with the bitrate of the
        ' track being edited.
        If mTrack = 0 Then
            pr.VD = GetFixedVD(p.Audio0.Bitrate, pr.VD)
        Else
            pr.VD = GetFixedVD(p.Audio1.Bitrate, pr.VD)
        End If

        ' A zero bitrate is shown only when the box is still empty. For example, Bitrate 0 with an
        ' empty box shows "0", while Bitrate 0 with "128" already in the box leaves "128".
        If pr.Bitrate <> 0 Then tbBitrate.Text = pr.Bitrate.ToString
        If tbBitrate.Text = "" Then tbBitrate.Text = pr.Bitrate.ToString
        If loadLanguage Then cbLanguage.SelectedIndex = cbLanguage.FindStringExact(pr.Language.Name)
        If pr.Subtitle <> "" Then cbSubtitle.Text = pr.Subtitle
        If pr.Skew <> 0 Then tbSkew.Text = pr.Skew.ToString

        If mTrack = 0 Then
            tbVD.Text = StringHelp.FixBreak(pr.VD)
        Else
            ' For track 1, each stream[0] reference is rewritten to stream[1], so the script
            ' addresses stream index 1 instead of 0.
            Dim value = Replace(pr.VD, "stream[0]", "stream[1]")
            tbVD.Text = StringHelp.FixBreak(value)
        End If

        ' The batch text is set while the flag is still off, so it does not trigger a rebuild.
        tbBatch.Text = pr.Batch
        g.IsAudioActive = True
        ' The flag is set again just before this line so that tbBS_TextChanged parses the
        ' profile's script into the option controls and stores it in mp.BS. If the text is
        ' unchanged, TextChanged does not fire and the controls keep their current state.
        tbBS.Text = pr.BS
        SelectAudioProfile()
        EnableSaveButton()
        DoubleDelay()
    End Sub

    Sub SelectAudioProfile()
        ' Highlights whichever stored profile GetMatchingProfile returns for the current mp. It is
        ' called after each edit so that the list follows the settings.
        lbProfiles.SelectedItem = mp.GetMatchingProfile(lbProfiles.Items)
    End Sub

    '####################################################################################################
    'profiles
    '####################################################################################################

    Private Sub lbProfiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbProfiles.DoubleClick
        LoadAudioProfile()
    End Sub

    Private Sub lbProfiles_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbProfiles.KeyUp
        ' Return loads the highlighted profile, the same as a double-click or the Load button.
        If e.KeyCode = Keys.Return Then LoadAudioProfile()
    End Sub

    Private Sub bLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bLoad.Click
        LoadAudioProfile()
    End Sub

    '####################################################################################################

    Private Sub bOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOK.Click
        If mTrack = 0 Then
            ' The track's current File is copied into mp before mp replaces the track settings, so
            ' the file path survives the switch.
            mp.File = p.Audio0.File
            p.Audio0 = mp
        Else
            mp.File = p.Audio1.File
            p.Audio1 = mp
        End If

        ' Closing also runs Audio_Closing, which writes the profile list back to settings.
        Me.Close()
    End Sub

    Private Sub bPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOpen.Click
        ProcessHelp.Start(mp.File)
    End Sub

    Private Sub BeSweetControlChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cbx2ch.CheckedChanged, tbAzidLFE.TextChanged, cbAzidDynamic.SelectedIndexChanged, _
        cbxAzidReduction.CheckedChanged, tbBoostLimit.TextChanged, tbBoost.TextChanged, _
        cbBoost.SelectedIndexChanged, cbLame.SelectedIndexChanged, cbOGG.SelectedIndexChanged, _
        tbAzidGain.TextChanged, rbPre.CheckedChanged, rbHybrid.CheckedChanged, cbAzidAutoGain.CheckedChanged, _
        cbLameCBR.CheckedChanged, cbStereo.SelectedIndexChanged, rbDelayDisabled.CheckedChanged, _
        rbDelayAuto.CheckedChanged, rbDelayFix.CheckedChanged, cbLameError.CheckedChanged, _
        cbLameScale.CheckedChanged, cbLogfile.CheckedChanged, cbOGG51.CheckedChanged, _
        rbBeSweetOTOPostGain.CheckedChanged, cbShibatchRate.SelectedIndexChanged, _
        cbBsnChannel.SelectedIndexChanged, cbBsnConfig.CheckedChanged, cbAudiostream.SelectedIndexChanged, _
        cbBsnBackup.CheckedChanged, cbBsnVbr.SelectedIndexChanged, cbBsnCodecQuality.SelectedIndexChanged, _
        cbBsnAacProfile.SelectedIndexChanged, cbBsnDownmix.SelectedIndexChanged, cbBsnUsePNS.SelectedIndexChanged, _
        cbBsnMuxIntoVideo.SelectedIndexChanged, cbBsnExportAAC.SelectedIndexChanged, _
        cbBsnHintForStreaming.SelectedIndexChanged, cbBsnBitrate.SelectedIndexChanged, _
        tbBatch.TextChanged
        ' Without this guard, setting tbAzidGain, cbAzidAutoGain, cbLanguage or tbBitrate below
        ' would re-enter this handler through the events it listens to.
        If g.IsAudioActive Then
            g.IsAudioActive = False

            tbBoost.Enabled = cbBoost.SelectedIndex > 0
            ' Auto gain wins over a typed gain. With auto gain checked, the gain box is emptied
            ' first, so the next check never unchecks it. Auto gain is unchecked only when it was
            ' off and a gain is present.
            If cbAzidAutoGain.Checked Then tbAzidGain.Text = ""
            If tbAzidGain.Text <> "" Then cbAzidAutoGain.Checked = False
            tbAzidGain.Enabled = Not cbAzidAutoGain.Checked
            cbOGG51.Enabled = Not cbOGG.SelectedIndex = 0

            Dim beSweetCore As New CommandlineBuilderOld("")
            Dim bsn As CommandlineBuilder
            Dim vd As New VDScript

            ' The core section is left open here, with the output path ending in "%output%.". The
            ' extension cases below complete it, and the closing parenthesis is appended after the
            ' flags.
            beSweetCore.Args = """%BeSweet.exe%"" -core( -input ""%input%"" -output ""%output%."

            'outputformat
            beSweetCore.Add(cbLame.SelectedIndex > 0, "mp3""")
            beSweetCore.Add(cbOGG.SelectedIndex > 0, "ogg""")
            ' wav is the fallback when neither the lame list nor the ogg list is past its Disabled
            ' entry.
            beSweetCore.Add(Not cbLame.SelectedIndex >= 1 AndAlso Not cbOGG.SelectedIndex >= 1, "wav""")

            'flags
            beSweetCore.Add(cbLogfile.Checked, "-logfile ""%logfile%""")
            beSweetCore.Add(cbx2ch.Checked, "-2ch")

            ' Index 0 of the stream list never adds -substream. Picking another stream also
            ' selects the language that g.GetLanguage finds for the stream's text, which updates
            ' mp.Language through cbLanguage_SelectedIndexChanged.
            If cbAudiostream.SelectedIndex > 0 Then
                Dim ai As Audiostream = DirectCast(cbAudiostream.SelectedItem, Audiostream)
                beSweetCore.Add("-substream " & ai.Value)

                If g.GetLanguage(cbAudiostream.Text) IsNot Nothing Then
                    cbLanguage.SelectedIndex = cbLanguage.FindStringExact(g.GetLanguage(cbAudiostream.Text).Name)
                End If
            End If

            beSweetCore.Args &= ")"

            'azid
            beSweetCore.Add(" -azid(")
            beSweetCore.Add(cbxAzidReduction.Checked, "-n1")
            ' "-s" is written only for choices other than the surround default.
            beSweetCore.Add(cbStereo.SelectedIndex <> 1, "-s " & cbStereo.Text)
            beSweetCore.Add(cbAzidDynamic.SelectedIndex <> 0, "-c " & cbAzidDynamic.Text)
            beSweetCore.Add(tbAzidLFE.Text <> "", "-L " & tbAzidLFE.Text)
            beSweetCore.Add(tbAzidGain.Text <> "", "-g " & tbAzidGain.Text)
            beSweetCore.Add(cbAzidAutoGain.Checked, "--maximize")
            beSweetCore.Args &= ")"

            'shibatch
            beSweetCore.Add(" -shibatch(")
            beSweetCore.Add(cbShibatchRate.Text = "44100", "--rate 44100")
            beSweetCore.Add(cbShibatchRate.Text = "48000", "--rate 48000")
            beSweetCore.Args &= ")"

            'ota
            beSweetCore.Add(" -ota(")
            ' The gain and delay radio buttons each add their own switch. Fixed delay passes the
            ' %audio_skew% macro.
            beSweetCore.Add(rbPre.Checked, "-g max")
            beSweetCore.Add(rbBeSweetOTOPostGain.Checked, "-G max")
            beSweetCore.Add(rbHybrid.Checked, "-hybridgain")
            beSweetCore.Add(rbDelayFix.Checked, "-d %audio_skew%")
            beSweetCore.Add(rbDelayAuto.Checked, "-d auto")
            beSweetCore.Args &= ")"

            'boost
            Dim cbx = New CommandlineBuilder
            ' Only the variant named in cbBoost picks the key (/b=, /b2= or /b3=). A limit alone
            ' is still enough to create the boost section.
            If cbBoost.Text = "LigH" Then cbx.Append(tbBoost.Text <> "", "/b=" & tbBoost.Text)
            If cbBoost.Text = "Dg" Then cbx.Append(tbBoost.Text <> "", "/b2=" & tbBoost.Text)
            If cbBoost.Text = "Tera" Then cbx.Append(tbBoost.Text <> "", "/b3=" & tbBoost.Text)
            cbx.Append(tbBoostLimit.Text <> "", "/l=" & tbBoostLimit.Text)
            If cbx.Value <> "" Then beSweetCore.Args &= " -boost( " & cbx.Value & ")"

            'lame
            Dim cbl = New CommandlineBuilder
            ' The lame section appears as soon as any of these switches is set, even without a
            ' preset.
            cbl.Append(cbLameScale.Checked, "--scale 1")
            cbl.Append(cbLameError.Checked, "-p")
            cbl.Append(cbLame.SelectedIndex > 0, "--alt-preset")
            cbl.Append(cbLameCBR.Checked AndAlso cbLame.SelectedIndex > 0, "cbr")
            cbl.Append(cbLame.SelectedIndex > 0, "%bitrate%")

            If cbl.Value <> "" Then
                beSweetCore.Args &= " -lame( " & cbl.Value & ")"
                ' The output is renamed only if it still ends in .wav, for example when just
                ' --scale 1 filled the lame section. A chosen preset already wrote mp3 above.
                beSweetCore.Args = beSweetCore.Args.Replace("%output%.wav", "%output%.mp3")
                ' Writing tbBitrate raises tbBitrate_TextChanged, which stores the chosen rate in
                ' mp.Bitrate.
                If cbLame.SelectedIndex > 0 Then tbBitrate.Text = cbLame.Text
                If cbLameCBR.Checked Then
                    vd.stream(mTrack).SetSource("%output%.mp3", VDScript.InputType.MP3, 0)
                Else
                    vd.stream(mTrack).SetSource("%output%.mp3", VDScript.InputType.MP3, 1)
                End If

                vd.stream(mTrack).AddComment("%LanguageID%", "", "%LanguageString%")
                vd.stream(mTrack).SetMode(AudioMode.DirectStreamCopy)
                vd.stream(mTrack).SetInterleave("%audio_skew%")
            End If

            'ogg
            Dim cb = New CommandlineBuilder
            ' The quality text is passed after -q, for example "-q 0.300".
            cb.Append(cbOGG.SelectedIndex > 0, "-q " & cbOGG.Text)
            cb.Append(cbOGG51.Checked, "-6ch")

            If cb.Value <> "" Then
                beSweetCore.Args &= " -ogg( " & cb.Value & ")"
                beSweetCore.Args = beSweetCore.Args.Replace("%output%.wav", "%output%.ogg")

                ' Each listed quality maps to a fixed bitrate for mp.Bitrate. For example, 0.300
                ' sets "104". Any other text leaves the bitrate unchanged.
                Select Case cbOGG.Text
                    Case "0.001" : tbBitrate.Text = "58"
                    Case "0.050" : tbBitrate.Text = "73"
                    Case "0.100" : tbBitrate.Text = "81"
                    Case "0.200" : tbBitrate.Text = "90"
                    Case "0.300" : tbBitrate.Text = "104"
                    Case "0.400" : tbBitrate.Text = "127"
                    Case "0.500" : tbBitrate.Text = "155"
                End Select

                vd.stream(mTrack).SetSource("%output%.ogg", VDScript.InputType.OGG)
                vd.stream(mTrack).AddComment("%LanguageID%", "", "%LanguageString%")
                vd.stream(mTrack).SetMode(AudioMode.DirectStreamCopy)
                vd.stream(mTrack).SetInterleave("%audio_skew%")
            End If

            'bsn
            bsn = New CommandlineBuilder

            ' Each list past Disabled contributes "-" plus its text, for example "-vbr_normal".
            ' The bitrate list adds "-cbr %bitrate%" and copies its value into tbBitrate.
            bsn.Append(cbBsnChannel.SelectedIndex > 0, "-" & cbBsnChannel.Text)
            bsn.Append(cbBsnVbr.SelectedIndex > 0, "-" & cbBsnVbr.Text)
            bsn.Append(cbBsnCodecQuality.SelectedIndex > 0, "-" & cbBsnCodecQuality.Text)
            bsn.Append(cbBsnAacProfile.SelectedIndex > 0, "-" & cbBsnAacProfile.Text)
            bsn.Append(cbBsnDownmix.SelectedIndex > 0, "-" & cbBsnDownmix.Text)
            bsn.Append(cbBsnUsePNS.SelectedIndex > 0, "-" & cbBsnUsePNS.Text)
            bsn.Append(cbBsnMuxIntoVideo.SelectedIndex > 0, "-" & cbBsnMuxIntoVideo.Text)
            bsn.Append(cbBsnExportAAC.SelectedIndex > 0, "-" & cbBsnExportAAC.Text)
            bsn.Append(cbBsnHintForStreaming.SelectedIndex > 0, "-" & cbBsnHintForStreaming.Text)
            bsn.Append(cbBsnBitrate.SelectedIndex > 0, "-cbr %bitrate%")
            bsn.Append(cbBsnConfig.Checked, "-config")
            bsn.Append(cbBsnBackup.Checked, "-backup")

            If cbBsnBitrate.SelectedIndex > 0 Then tbBitrate.Text = cbBsnBitrate.Text

            If bsn.Value <> "" Then
                beSweetCore.Args &= " -bsn( " & bsn.Value & ")"
                ' As with lame and ogg, only an output still ending in .wav is renamed to .mp4.
                beSweetCore.Args = beSweetCore.Args.Replace("%output%.wav", "%output%.mp4")
            End If

            ' Sections that were opened but received no switches are removed when they appear as "
            ' -name( )".
            beSweetCore.Args = beSweetCore.Args.Replace(" -ota( )", "")
            beSweetCore.Args = beSweetCore.Args.Replace(" -azid( )", "")
            beSweetCore.Args = beSweetCore.Args.Replace(" -shibatch( )", "")

            'vdfs

            Dim value As String = VDScript.Text

            If mTrack = 1 Then
                value = Replace(value, "stream[0]", "stream[1]")
            End If

            mp.VD = value

            ' The same GetFixedVD pass as in LoadAudioSettings, using the bitrate of the edited
            ' track.
            If mTrack = 0 Then
                mp.VD = GetFixedVD(p.Audio0.Bitrate, mp.VD)
            Else
                mp.VD = GetFixedVD(p.Audio1.Bitrate, mp.VD)
            End If

            ' Setting tbVD raises tbVD_TextChanged, which is not flag-guarded and stores the box
            ' text back into mp.VD.
            tbVD.Text = mp.VD
            VDScript.List.Clear()
            ' tbBS_TextChanged sees the cleared flag and does not parse this text, so mp.BS is
            ' assigned here directly.
            tbBS.Text = beSweetCore.Args
            mp.BS = StringHelp.FixBreak(tbBS.Text)
            mp.Batch = tbBatch.Text

            SelectAudioProfile()
            EnableSaveButton()
            DoubleDelay()
            g.IsAudioActive = True
        End If
    End Sub

    Private Sub tbSkew_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSkew.TextChanged
        ' GetInt is called with 0 as its fallback argument. This handler ignores the flag, so
        ' loads and rebuilds also update mp.Skew.
        mp.Skew = GetInt(tbSkew.Text, 0)
    End Sub

    Private Sub cbLanguage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLanguage.SelectedIndexChanged
        ' No selection gives Nothing through DirectCast, and that Nothing is stored in
        ' mp.Language.
        mp.Language = DirectCast(cbLanguage.SelectedItem, LanguageItem)
    End Sub

    Private Sub Audio_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        s.WindowPositions.Save(Me, WindowPositions.Mode.Position)
        ' The list is written back in full, so deletions made with the Delete button are kept only
        ' from this point on.
        s.AudioProfiles.SetRange(lbProfiles.Items)
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        Dim name = tbProfile.Text

        ' The same condition as EnableSaveButton: a name and at least one non-empty script.
        If tbProfile.Text <> "" AndAlso (tbBS.Text <> "" OrElse tbVD.Text <> "") Then
            ListBoxHelp.DeleteItem(name, lbProfiles)
            lbProfiles.Items.Add(mp.GetNew(name))
            ' Saving writes the profile list to settings at once, not only on close.
            s.AudioProfiles.SetRange(lbProfiles.Items)
            SelectAudioProfile()
        End If
    End Sub

    Private Sub bDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDelete.Click
        ' The entry is removed only from the list box. Audio_Closing persists the removal.
        lbProfiles.Items.Remove(lbProfiles.SelectedItem)
    End Sub

    Private Sub tbBitrate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBitrate.TextChanged
        ' Text that CDbl cannot convert is ignored, and the previous bitrate stays in place. For
        ' example, typing "12x" over 128 keeps 128, and cbLame then shows "128".
        Try
            mp.Bitrate = CDbl(tbBitrate.Text)
        Catch
        End Try

        cbLame.Text = mp.Bitrate.ToString
        SelectAudioProfile()
    End Sub

    Private Sub bMacroVD_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles bMacroVD.Click
        ' The macro dialog is modal and works on the tbVD box it is given.
        Dim macrosForm As New MacrosForm(tbVD)
        macrosForm.StartPosition = FormStartPosition.WindowsDefaultLocation
        macrosForm.ShowDialog()
    End Sub

    Private Sub bOpenSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOpenSubtitle.Click
        Dim o As New OpenFileDialog
        o.Filter = FileDialogFilter.GetLinePlusAll(Res("SubRip Subtitle"), "*.srt")
        ' The start folder comes from the "SourceDir" setting. When a file is picked, its folder
        ' is stored back into that setting.
        o.InitialDirectory = s.GetString("SourceDir")
        o.ShowDialog()

        ' A cancelled dialog leaves FileName empty, and the subtitle is not changed.
        If o.FileName <> "" Then
            s.SetString("SourceDir", Filepath.GetDir(o.FileName))
            cbSubtitle.Text = o.FileName
        End If
    End Sub

    Private Sub bRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRun.Click
        ' The same store into the project track as OK, but the form stays open.
        If mTrack = 0 Then
            mp.File = p.Audio0.File
            p.Audio0 = mp
        Else
            mp.File = p.Audio1.File
            p.Audio1 = mp
        End If

        ' ExecuteAudio runs on a new thread, so the dialog stays responsive while it works.
        Dim t As New Threading.Thread(AddressOf ExecuteAudio)
        t.Start()
    End Sub

    Private Sub bMacroBS_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles bMacroBS.Click
        Dim macrosForm As New MacrosForm(tbBS)
        macrosForm.StartPosition = FormStartPosition.WindowsDefaultLocation
        macrosForm.ShowDialog()
    End Sub

    Private Sub EnableSaveButton()
        bSave.Enabled = tbProfile.Text <> "" AndAlso (tbBS.Text <> "" OrElse tbVD.Text <> "")
    End Sub

    Private Sub tbBS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBS.TextChanged
        ' This is the reverse of BeSweetControlChanged. The flag is cleared so that setting the
        ' option controls below does not rebuild the script and overwrite the text being typed.
        If g.IsAudioActive Then
            g.IsAudioActive = False
            mp.BS = StringHelp.FixBreak(tbBS.Text)

            Dim cl As New CommandlineBuilderOld("")
            cl.Args = StringHelp.FixBreak(tbBS.Text)

            cbx2ch.Checked = cl.Exists("-2ch", "core")
            cbLogfile.Checked = cl.Exists("-logfile", "core")
            mp.SelectAudiostream(cbAudiostream)

            cbxAzidReduction.Checked = cl.Exists("-n1 ", "azid")
            ' The stereo list is reset to surround, and any "-s" argument found in the azid
            ' section then overrides it.
            cbStereo.SelectedIndex = 1
            If StringHelp.Contains(cl.Args, "-azid( ") Then cbStereo.Text = "surround"
            If cl.GetArg("-s ", "azid") <> "" Then cbStereo.Text = cl.GetArg("-s ", "azid")
            cbAzidDynamic.SelectedIndex = 0
            cbAzidDynamic.Text = cl.GetArg("-c ", "azid")
            tbAzidGain.Text = cl.GetArg("-g ", "azid")
            cbAzidAutoGain.Checked = cl.Exists("--maximize ", "azid")
            tbAzidLFE.Text = cl.GetArg("-L ", "azid")

            cbShibatchRate.SelectedIndex = 0
            If cl.Exists("--rate ", "shibatch") Then cbShibatchRate.Text = cl.GetArg("--rate ", "shibatch")

            rbOTANoGain.Checked = True
            rbDelayDisabled.Checked = True
            rbPre.Checked = cl.Exists("-g max", "ota")
            rbBeSweetOTOPostGain.Checked = cl.Exists("-G max ", "ota")
            rbHybrid.Checked = cl.Exists("-hybridgain ", "ota")
            rbDelayFix.Checked = cl.Exists("-d %audio_skew%", "ota")
            rbDelayAuto.Checked = cl.Exists("-d auto ", "ota")

            cbBoost.SelectedIndex = 0
            If cl.Exists("/b=", "boost") Then cbBoost.Text = "LigH"
            If cl.Exists("/b2=", "boost") Then cbBoost.Text = "Dg"
            If cl.Exists("/b3=", "boost") Then cbBoost.Text = "Tera"
            tbBoost.Text = cl.GetArg("=", "boost")
            tbBoostLimit.Text = cl.GetArg("/l=", "boost")

            cbLame.SelectedIndex = 0
            ' The script carries the %bitrate% macro instead of a number, so the lame list takes
            ' the current tbBitrate text whenever "--alt-preset " is present.
            If StringHelp.Contains(tbBS.Text, "--alt-preset ") Then cbLame.Text = tbBitrate.Text
            cbLameCBR.Checked = cl.Exists(" cbr ", "lame")
            cbLameScale.Checked = cl.Exists("--scale 1 ", "lame")
            cbLameError.Checked = cl.Exists("-p ", "lame")

            cbOGG.SelectedIndex = 0
            cbOGG.Text = cl.GetArg("-q ", "ogg")
            cbOGG51.Checked = cl.Exists("-6ch ", "ogg")

            cbBsnConfig.Checked = cl.Exists("-config", "bsn")
            cbBsnBackup.Checked = cl.Exists("-backup", "bsn")
            SetComboBox(cbBsnChannel, cl, "bsn")
            SetComboBox(cbBsnVbr, cl, "bsn")
            SetComboBox(cbBsnCodecQuality, cl, "bsn")
            SetComboBox(cbBsnAacProfile, cl, "bsn")
            SetComboBox(cbBsnDownmix, cl, "bsn")
            SetComboBox(cbBsnUsePNS, cl, "bsn")
            SetComboBox(cbBsnMuxIntoVideo, cl, "bsn")
            SetComboBox(cbBsnExportAAC, cl, "bsn")
            SetComboBox(cbBsnHintForStreaming, cl, "bsn")
            cbBsnBitrate.SelectedIndex = 0
            ' As with lame, a "-cbr" switch selects the bitrate shown in tbBitrate.
            If cl.Exists("-cbr", "bsn") Then cbBsnBitrate.Text = tbBitrate.Text

            SelectAudioProfile()
            EnableSaveButton()
            DoubleDelay()
            g.IsAudioActive = True
        End If
    End Sub

    ''' <summary>
    ''' Resets the list to Disabled, then tests "-" plus each item against the region. When several
    ''' items match, the one later in the list stays selected.
    ''' </summary>
    Private Sub SetComboBox(ByVal cb As ComboBox, ByVal cl As CommandlineBuilderOld, ByVal region As String)
        cb.SelectedIndex = 0

        For Each i As String In cb.Items
            If i <> "" AndAlso cl.Exists("-" & i, region) Then cb.SelectedItem = i
        Next
    End Sub

    Private Sub DoubleDelay()
        ' Shows a warning when both the BeSweet script and the VD script contain the %audio_skew%
        ' macro. It runs after every load, rebuild and script edit, so the warning repeats for as
        ' long as both contain the macro.
        If StringHelp.Contains(mp.BS, "%audio_skew%") AndAlso StringHelp.Contains(mp.VD, "%audio_skew%") Then
            Message.Info(Res("The delay macro was found twice. Please use the default profiles"), Res("Warning"))
        End If
    End Sub

    Private Sub tbVD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbVD.TextChanged
        ' This handler is not flag-guarded. Every programmatic or typed change to tbVD is stored
        ' in mp.VD and rechecks the profile match.
        EnableSaveButton()
        mp.VD = StringHelp.FixBreak(tbVD.Text)
        SelectAudioProfile()
        DoubleDelay()
    End Sub

End Class
