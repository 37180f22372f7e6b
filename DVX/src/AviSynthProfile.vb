''' <summary>
''' A named script snippet in the AviSynth editor's profile list.
''' </summary>
<Serializable()> Public Class AviSynthProfile
    Public Name As String
    Public Script As String

    Sub New(ByVal name As String, ByVal script As String)
        Me.Name = name
        Me.Script = script
    End Sub

    Overrides Function ToString() As String
        Return Name
    End Function
End Class
