' Settings page where the default target directory is chosen through a browse button, which
' double-clicking the text box also triggers.
Imports OOP

<System.ComponentModel.ToolboxItem(False)> Partial Public Class OptionsDecrypt
    Inherits SettingsBase

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub tbDefaultTargetDir_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDefaultTargetDir.DoubleClick
        ' Routes the double-click through the button's handler, so both gestures share one path.
        bDefaultTargetDir.PerformClick()
    End Sub

    Private Sub bDecryptDefaultTargetDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bDefaultTargetDir.Click
        Dim s As String = g.Browse()
        ' An empty result from the browse call leaves the existing text unchanged.
        If s <> "" Then tbDefaultTargetDir.Text = Filepath.TrimSeparator(s)
    End Sub

End Class
