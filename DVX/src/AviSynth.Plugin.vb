Namespace AviSynth

    ''' <summary>
    ''' A plugin, or the core, as described by one FilterDefs XML file.
    ''' </summary>
    <Serializable()> Public Class Plugin
        Public Name As String
        Public Description As String
        Public Filters As New FilterCollection

        Overrides Function ToString() As String
            Return Name
        End Function
    End Class

End Namespace
