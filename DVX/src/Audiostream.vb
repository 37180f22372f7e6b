''' <summary>
''' A DVD audio stream read from "Stream Information.txt": Name as shown in the stream combo boxes,
''' Value the substream id ("0x80") passed to BeSweet with -substream.
''' </summary>
<Serializable()> Public Class Audiostream
    Public Name As String
    Public Value As String

    Sub New(ByVal name As String, ByVal value As String)
        Me.Name = name
        Me.Value = value
    End Sub

    Overrides Function ToString() As String
        Return Name
    End Function
End Class
