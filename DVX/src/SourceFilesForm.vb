''' <summary>
''' Edits a list of source files: the constructor fills the list box with the given paths, and the
''' add, delete, up and down buttons change it. OK stores the list into p.SourceFiles only if the
''' list is not empty and no path contains a comma; every other way out just sets DialogResult to
''' Cancel.
''' </summary>
Public Class SourceFilesForm

    Public Sub New(ByVal files As String())
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ControlTranslationProvider1.Translate()
        lbFiles.Items.AddRange(files)
    End Sub

    Private Sub bnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnOK.Click
        If lbFiles.Items.Count > 0 Then
            ' Every listed file is checked for a comma; a match cancels without saving
            ' the list.
            For Each i As Object In lbFiles.Items
                If StringHelp.Contains(CStr(i), ",") Then
                    MessageBoxHelp.Show("Filenames with comma are not supported by the DVD2AVI command line interface.", "Warning", MessageBoxIcon.Warning)
                    DialogResult = DialogResult.Cancel
                    Exit Sub
                End If
            Next
            p.SourceFiles.SetRange(lbFiles.Items)
            DialogResult = DialogResult.OK
        Else
            ' An empty list is treated like Cancel, so p.SourceFiles keeps whatever it held
            ' before.
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub bnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub bnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnAdd.Click
        Dim dialog As New OpenFileDialog
        dialog.Multiselect = True
        dialog.Filter = FileDialogFilter.GetVideo
        dialog.InitialDirectory = s.GetString("SourceDir")
        dialog.ShowDialog()
        ' FileNames is an empty array when the dialog is cancelled, so nothing is added; files
        ' that are already listed are not filtered out and can be added twice.
        lbFiles.Items.AddRange(dialog.FileNames)
    End Sub

    Private Sub bnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnDel.Click
        ListBoxHelp.DeleteSelectedItem(lbFiles)
    End Sub

    Private Sub bnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnUp.Click
        ListBoxHelp.MoveSelectedItemUp(lbFiles)
    End Sub

    Private Sub bnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnDown.Click
        ListBoxHelp.MoveSelectedItemDown(lbFiles)
    End Sub

    Private Sub lbFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbFiles.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, so the up, down and delete buttons are all
        ' disabled whenever the list has no selection.
        bnUp.Enabled = lbFiles.SelectedIndex > -1
        bnDown.Enabled = lbFiles.SelectedIndex > -1
        bnDel.Enabled = lbFiles.SelectedIndex > -1
    End Sub
End Class
