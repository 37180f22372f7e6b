''' <summary>
''' An AviSynth plugin DLL. AviSynth loads plugins only from its plugin folder, so that is where the
''' file has to be and where it is looked for first.
''' </summary>
Public MustInherit Class AviSynthPluginPackage
    Inherits Package

    Sub New()
        SearchMethods.Insert(0, New DictionaryEntry("AviSynth plugin directory", New StringDelegate(AddressOf FindInPluginDir)))
    End Sub

    Public Overrides ReadOnly Property FixedDir() As String
        Get
            Return Paths.AviSynthPluginsDir.Path
        End Get
    End Property

    Private Function FindInPluginDir() As String
        Return FindInDir(Paths.AviSynthPluginsDir.Path)
    End Function
End Class
