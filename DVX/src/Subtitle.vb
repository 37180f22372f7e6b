''' <summary>
''' A DVD subtitle track. Number is the track's position among the accepted subtitles and orders
''' them when Muxing sorts a copy of p.Subtitles.
''' </summary>
<Serializable()> Public Class Subtitle
    Implements IComparable

    Public Name As String = ""
    Public Language As LanguageItem
    Public Number As Integer
    Public Enabled As Boolean

    Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Return Number.CompareTo(DirectCast(obj, Subtitle).Number)
    End Function

    Overrides Function ToString() As String
        Return Name
    End Function
End Class
