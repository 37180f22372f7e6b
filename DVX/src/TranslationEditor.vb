''' <summary>
''' Edits the English texts and the current language's translations of Trans, key by key, and
''' saves them to the language files on OK.
''' </summary>
Public Class TranslationEditor
    Inherits Form

    ''' <summary>
    ''' lbKeys lists each key of both tables once; selecting a key copies the key and its two texts
    ''' into the boxes, and Set writes the boxes back.
    ''' </summary>
    Public WithEvents lbKeys As New ListBox
    Public WithEvents tbKey As New TextBox
    Public WithEvents tbEnglish As New TextBox
    Public WithEvents tbTranslation As New TextBox
    Public WithEvents bEditEnglish As New Button
    Public WithEvents bEditTranslation As New Button
    Public WithEvents bSet As New Button
    Public WithEvents bRemove As New Button
    Public WithEvents bSearch As New Button
    Public WithEvents bOK As New Button
    Public WithEvents bCancel As New Button

    Public Sub New()
        Text = Res("Translation Editor") & " - " & g.Language
        ClientSize = New Size(640, 400)
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False

        lbKeys.Sorted = True
        lbKeys.SetBounds(8, 8, 280, 384)
        lbKeys.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left

        Dim y As Integer = 8
        For Each i As Object() In New Object() {New Object() {Res("Key"), tbKey, Nothing}, _
                                                New Object() {"English", tbEnglish, bEditEnglish}, _
                                                New Object() {g.Language, tbTranslation, bEditTranslation}}
            Dim l As New Label
            l.Text = CStr(i(0))
            l.SetBounds(296, y, 336, 16)
            Dim tb As TextBox = DirectCast(i(1), TextBox)
            tb.Multiline = i(2) IsNot Nothing
            tb.SetBounds(296, y + 18, 304, If(tb.Multiline, 72, 20))
            Controls.Add(l)
            Controls.Add(tb)
            If i(2) IsNot Nothing Then
                Dim b As Button = DirectCast(i(2), Button)
                b.Text = "..."
                b.SetBounds(604, y + 18, 28, 24)
                Controls.Add(b)
            End If
            y += If(tb.Multiline, 100, 48)
        Next

        ' English needs no translation table, so only its own texts are edited.
        tbTranslation.Enabled = g.Language <> "English"
        bEditTranslation.Enabled = tbTranslation.Enabled

        Dim x As Integer = 296
        ' Set, Remove and Search share one row below the text rows, 88 apart, at x = 296, 384 and
        ' 472.
        For Each b As Button In New Button() {bSet, bRemove, bSearch}
            b.SetBounds(x, y, 80, 24)
            Controls.Add(b)
            x += 88
        Next
        bSet.Text = Res("Set")
        bRemove.Text = Res("Remove")
        bSearch.Text = Res("Search") & "..."

        bOK.Text = Res("OK")
        bOK.SetBounds(464, 368, 80, 24)
        bCancel.Text = Res("Cancel")
        bCancel.SetBounds(552, 368, 80, 24)
        bCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {lbKeys, bOK, bCancel})
        CancelButton = bCancel

        ' Change tracking starts before any edit is made here; both OK and the Closed handler read
        ' it through WasModiefied.
        Trans.InitChangedState()
        LoadKeys()
    End Sub

    Private Sub LoadKeys()
        lbKeys.Items.Clear()
        For Each key As String In Trans.EnglishTable.Keys
            lbKeys.Items.Add(key)
        Next
        ' Keys that exist only in the translation table are added as well. Contains keeps a key
        ' that is in both tables from showing twice, and Sorted orders the list whatever the order
        ' of adding.
        For Each key As String In Trans.TranslationTable.Keys
            If Not lbKeys.Items.Contains(key) Then lbKeys.Items.Add(key)
        Next
    End Sub

    Private Sub lbKeys_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbKeys.SelectedIndexChanged
        ' SelectedIndex is -1 after the list is cleared or after its selected key is removed, and
        ' the boxes then keep their text.
        If lbKeys.SelectedIndex < 0 Then Exit Sub
        tbKey.Text = CStr(lbKeys.SelectedItem)
        tbEnglish.Text = Trans.EnglishTable.GetValue(tbKey.Text)
        tbTranslation.Text = Trans.TranslationTable.GetValue(tbKey.Text)
    End Sub

    Private Sub bSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bSet.Click
        ' A key that is not in the English table yet is added to it, with the key as its text
        ' when no English text is given.
        Trans.SetEnglisch(tbKey.Text, If(tbEnglish.Text = "", tbKey.Text, tbEnglish.Text))
        If tbTranslation.Enabled Then Trans.SetTranslation(tbKey.Text, tbTranslation.Text)
        If Not lbKeys.Items.Contains(tbKey.Text) Then lbKeys.Items.Add(tbKey.Text)
        ' When this changes the selection, SelectedIndexChanged reloads the boxes from the tables,
        ' so an English box left empty then shows the key.
        lbKeys.SelectedItem = tbKey.Text
    End Sub

    Private Sub bRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bRemove.Click
        ' The boxes keep their text, so pressing Set right after Remove puts the key back.
        Trans.RemoveKey(tbKey.Text)
        lbKeys.Items.Remove(tbKey.Text)
    End Sub

    Private Sub bSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bSearch.Click
        ' Keys whose key, English text or translation contains the text of the key field.
        Dim f As New TranslationSearchResults
        For Each key As String In lbKeys.Items
            ' The key, its English text and its translation are joined and lowered before the
            ' test. An empty key field therefore matches every key, and a match can span two
            ' parts: key "ab" with English "cd" matches "bc".
            If (key & Trans.EnglishTable.GetValue(key) & Trans.TranslationTable.GetValue(key)).ToLower.Contains(tbKey.Text.ToLower) Then
                f.lb.Items.Add(key)
            End If
        Next
        If f.ShowDialog() = DialogResult.OK AndAlso f.lb.SelectedIndex > -1 Then lbKeys.SelectedItem = f.lb.SelectedItem
    End Sub

    Private Sub bEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bEditEnglish.Click, bEditTranslation.Click
        ' One handler serves both "..." buttons; the sender picks the box whose text is edited and
        ' replaced.
        Dim tb As TextBox = If(sender Is bEditEnglish, tbEnglish, tbTranslation)
        Dim f As New LocalizedStringEditorForm
        f.tb.Text = tb.Text
        ' The edited text passes through StringHelp.FixBreak on its way back; Cancel in the editor
        ' leaves the box unchanged.
        If f.ShowDialog() = DialogResult.OK Then tb.Text = StringHelp.FixBreak(f.tb.Text)
    End Sub

    Private Sub bOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bOK.Click
        ' Unchanged tables are not written. Setting DialogResult closes the modal dialog and tells
        ' the Closed handler not to reload.
        If Trans.WasModiefied Then Trans.Save()
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Closing with the window's close box also leaves DialogResult at Cancel, so it reloads just
    ''' as the Cancel button does.
    ''' </summary>
    Private Sub TranslationEditor_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed
        ' Cancel drops every change by reading the files again.
        If DialogResult <> DialogResult.OK AndAlso Trans.WasModiefied Then Trans.Load()
    End Sub

End Class
