Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the preview on the project's script, as the AviSynth editor does.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the preview")> _
    Public Sub OpenPreview()
        If p.SourceRate <> 25 Then Target.Compare = ""
        Target.Infos()

        Dim prev As New PreviewForm(Filepath.GetDir(p.Source) & p.Name & ".avs")
        prev.Owner = Me
        prev.Show()
    End Sub

    ''' <summary>
    ''' Opens the crop dialog beside the calculator; both stay usable and follow each other.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the crop dialog")> _
    Public Sub OpenCropDialog()
        Dim f As New CropForm
        f.Owner = Me
        f.Show()
    End Sub
End Class
