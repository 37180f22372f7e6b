''' <summary>
''' Project options read by Muxing: mkvmerge (title, HE-AAC flag, aspect ratio) and the 3ivx MP4
''' mux. The aspect ratio radios are bound to the three Boolean fields; "Don't set" is bound to
''' none and stays checked when all three are False.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> Partial Public Class OptionsMuxing
    Inherits SettingsBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub bMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMacro.Click
        ' Modeless and owned by the dialog, as on the Demux page.
        Dim f As New MacrosForm(Me.tbTitle)
        Me.FindForm.AddOwnedForm(f)
        f.Show()
    End Sub
End Class
