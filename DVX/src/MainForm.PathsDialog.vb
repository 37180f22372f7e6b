Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Extras > Paths: every package with its status, and the settings and AviSynth plugin folders.
    ''' </summary>
    <Name("Paths")> _
    Public Sub OpenPathsDialog()
        Dim f As New PathsForm
        f.ShowDialog()
    End Sub
End Class
