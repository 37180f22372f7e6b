''' <summary>
''' Dialog for decryption options: the target directory box is filled through a folder browser that
''' refuses non-empty folders, and OK stores the demux-audio checkbox in p before closing.
''' </summary>
Public Class DecryptForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.ControlTranslationProvider1.Translate()

    End Sub

#Region " Eigene Funktionen "

    Private Sub bOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOK.Click
        p.DecryptDemuxAudio = cbDecryptDemuxAudio.Checked
        ' Setting DialogResult closes the modal form and returns OK to whoever called ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub bTargetDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bTargetDir.Click
        Dim dir As String
        dir = g.Browse(Res("Please select a empty directory on your hard drive"))
        If dir <> "" Then
            If Not DirectoryHelp.IsEmpty(dir) Then
                Message.Exclamation(Res("The directory is not empty"), Res("Warning"))
            Else
                Me.tbTargetDir.Text = Filepath.TrimSeparator(dir)
            End If
        End If
    End Sub

    Private Sub tbTargetDir_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTargetDir.DoubleClick
        ' Double-clicking the text box runs the same browse-and-check path as the button.
        Me.bTargetDir.PerformClick()
    End Sub
#End Region

End Class
