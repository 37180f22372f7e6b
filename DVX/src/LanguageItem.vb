''' <summary>
''' One row of the language tables in Global: display name, three-letter code (mkvmerge, VirtualDub
''' comments) and two-letter code.
''' </summary>
<Serializable()> Public Class LanguageItem
    Public Name As String
    Public ID3 As String
    Public ID2 As String

    Sub New(ByVal name As String, ByVal id3 As String, ByVal id2 As String)
        Me.Name = name
        Me.ID3 = id3
        Me.ID2 = id2
    End Sub

    ''' <summary>
    ''' The first g.LanguageItems row with this two-letter code, so rows with an empty name that
    ''' only add a second three-letter code are never returned ahead of the named row. Nothing when
    ''' no row has the code.
    ''' </summary>
    Shared Function FromID2(ByVal id2 As String) As LanguageItem
        For Each i As LanguageItem In g.LanguageItems
            If i.ID2 = id2 Then Return i
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Items loaded with a project or the settings are copies of the table rows. Equal values let
    ''' Source.GetCommentID and the language combo boxes find the row again.
    ''' </summary>
    Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other = TryCast(obj, LanguageItem)
        Return other IsNot Nothing AndAlso other.Name = Name AndAlso other.ID3 = ID3 AndAlso other.ID2 = ID2
    End Function

    Overrides Function GetHashCode() As Integer
        Return (Name & "|" & ID3 & "|" & ID2).GetHashCode
    End Function

    Overrides Function ToString() As String
        Return Name
    End Function
End Class
