Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The language picked for a track. -1 (no row, e.g. FindStringExact found none) leaves it.
    ''' </summary>
    Sub cbLanguage0_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbLanguage0.SelectedIndexChanged
        If cbLanguage0.SelectedIndex > -1 Then p.Audio0.Language = DirectCast(cbLanguage0.SelectedItem, LanguageItem)
    End Sub

    Sub cbLanguage1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbLanguage1.SelectedIndexChanged
        If cbLanguage1.SelectedIndex > -1 Then p.Audio1.Language = DirectCast(cbLanguage1.SelectedItem, LanguageItem)
    End Sub

    ''' <summary>
    ''' A ticked subtitle is muxed; LoadSubtitles blocks this while it fills the list. The size
    ''' and the tips count enabled subtitles.
    ''' </summary>
    Sub clbSubtitles_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles clbSubtitles.ItemCheck
        If _Block_clbSubtitles_ItemCheck Then Exit Sub
        DirectCast(clbSubtitles.Items(e.Index), Subtitle).Enabled = e.NewValue = CheckState.Checked
        Recalc()
        Assistant()
    End Sub

    ''' <summary>
    ''' The list order is the track order Muxing gives mkvmerge; Number stays the stream in the .idx.
    ''' </summary>
    Sub miMoveToTop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miMoveToTop.Click
        Dim i = TryCast(clbSubtitles.SelectedItem, Subtitle)
        If i Is Nothing Then Exit Sub
        p.Subtitles.Remove(i)
        p.Subtitles.Insert(0, i)
        LoadSubtitles()
        clbSubtitles.SelectedIndex = 0
    End Sub
End Class
