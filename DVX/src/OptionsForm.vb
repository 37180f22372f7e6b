Partial Public Class OptionsForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Translation runs first, before the title and node captions below are set through Res.
        ControlTranslationProvider1.Translate()

        'Add any initialization after the InitializeComponent() call
        Me.Text = Res("Project Options")

        'The bindingobject must be set to this instance instead of the static initializer
        BindingObject = p

        ' Categories appear in this order, each node pairing a translated caption with the options
        ' page type for that category.
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Assistant"), GetType(OptionsAssistant)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Advanced"), GetType(OptionsQuick)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Muxing"), GetType(OptionsMuxing)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("General"), GetType(OptionsGeneral)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Decrypt"), GetType(OptionsDecrypt)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Codec"), GetType(OptionsCodec)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Chapters"), GetType(OptionsChapters)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Calculations"), GetType(OptionsCalculations)))
        tvSettings.Nodes.Add(New SettingsTreeNode(Res("Demux"), GetType(OptionsDemux)))

        ' The tree is expanded before SelectLastControl runs.
        tvSettings.ExpandAll()
        SelectLastControl()
    End Sub

#End Region

	Private Sub bHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bHelp.Click
		g.ShowHelp("DVXOptionsDialog.htm")
	End Sub

End Class
