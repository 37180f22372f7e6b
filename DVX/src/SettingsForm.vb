''' <summary>
''' A settings dialog that translates its controls and title, sets s as the binding object and fills
''' the tree with one node per settings page type; it then expands every node and calls
''' SelectLastControl, and Help opens a fixed help page.
''' </summary>
Public Class SettingsForm

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ControlTranslationProvider1.Translate()
        Text = Res("Settings")
        BindingObject = s

        tvSettings.Nodes.Add(New SettingsTreeNode("AviSynth", GetType(SettingsAviSynth)))
        ' The Advanced label maps to SettingsQuick, and AviSynth is the only node label not passed
        ' through Res.
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Advanced"), GetType(SettingsQuick)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Extras"), GetType(SettingsExtras)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Files"), GetType(SettingsFiles)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("General"), GetType(SettingsGeneral)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Plugins"), GetType(SettingsPlugins)))
        tvSettings.ExpandAll()
        SelectLastControl()
    End Sub

    Private Sub bHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bHelp.Click
        g.ShowHelp("DVXSettingsDialog.htm")
    End Sub

End Class
