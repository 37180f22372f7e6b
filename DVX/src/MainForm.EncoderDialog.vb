Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the project options on the Codec page, where the encoder, its passes and its pass and
    ''' common settings are chosen. After OK the encoder button and its drop-down show the codec.
    ''' </summary>
    <Name("Open the encoder dialog")> _
    Public Sub OpenEncoderDialog()
        ' OptionsForm opens on the page last selected in it, stored under its form name.
        s.SetString("LastControlOptionsForm", Res("Codec"))

        If New OptionsForm().ShowDialog() = DialogResult.OK Then
            tbbEncoder.ImageIndex = p.Codec.ImageIndex
            CodecMenu()
            Assistant()
        End If
    End Sub
End Class
