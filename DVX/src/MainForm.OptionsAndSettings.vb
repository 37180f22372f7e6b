Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Action > Project Options: the pages write p back on OK, then the calculator, the assistant
    ''' and the encoder button follow the project as after opening one.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the project options")> _
    Public Sub OpenOptionsDialog()
        Dim f As New OptionsForm

        If f.ShowDialog() = DialogResult.OK Then
            Recalc()
            tbbEncoder.ImageIndex = p.Codec.ImageIndex
            CodecMenu()
        End If
    End Sub

    ''' <summary>
    ''' Extras > Settings: the pages write s back on OK themselves.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the settings")> _
    Public Sub OpenSettingsDialog()
        Dim f As New SettingsForm
        f.ShowDialog()
    End Sub
End Class
