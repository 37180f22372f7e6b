Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the plug-in editor on the last plug-in source, or on ExamplePlugin.cs beside DVX.exe.
    ''' </summary>
    <Name("Plugin Editor")> _
    Public Sub OpenPluginEditor()
        Dim f As New PluginEditor
        f.Show()
    End Sub
End Class
