Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the script editor on the project's scripts. There is one editor at a time: an open
    ''' one is brought to the front.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the AviSynth editor")> _
    Public Sub OpenAviSynthEditor()
        If AviSynthEditor.Instance Is Nothing Then
            Dim editor As New AviSynthEditor
            editor.Show()
        Else
            AviSynthEditor.Instance.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Edits the main menu; OK keeps the edited menu in the settings and builds it anew.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the menu editor")> _
    Public Sub OpenMainMenuEditor()
        Dim f As New DVXMenuEditor(s.MainMenuMainForm, GetType(MainForm), AddressOf g.GetMainDialogMainMenu)

        If f.ShowDialog() = DialogResult.OK Then
            s.MainMenuMainForm = f.TheGenericMenuItem
            GenericMenuItems = DVXMenuEditor.Rebuild(TheMainMenu, GenericMenuItems, s.MainMenuMainForm, Me)
        End If

        f.Dispose()
    End Sub
End Class
