Namespace AviSynth

    <Serializable()> Public Class FilterCollection
        Inherits ObjectList

        Default Public Shadows Property Item(ByVal index As Integer) As Filter
            Get
                Return DirectCast(MyBase.Item(index), Filter)
            End Get
            Set(ByVal value As Filter)
                MyBase.Item(index) = value
            End Set
        End Property

        ''' <summary>
        ''' The first filter of that name, compared case-insensitively like AviSynth does, or
        ''' Nothing.
        ''' </summary>
        Function GetFilter(ByVal name As String) As Filter
            For Each f As Filter In Me
                If f.Name.ToLower = name.ToLower Then Return f
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Replaces the contents, for example with the items of a list box.
        ''' </summary>
        Sub SetItems(ByVal items As ICollection)
            SetRange(items)
        End Sub
    End Class

End Namespace
