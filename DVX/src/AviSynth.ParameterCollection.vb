Namespace AviSynth

    <Serializable()> Public Class ParameterCollection
        Inherits ObjectList

        Default Public Shadows Property Item(ByVal index As Integer) As Parameter
            Get
                Return DirectCast(MyBase.Item(index), Parameter)
            End Get
            Set(ByVal value As Parameter)
                MyBase.Item(index) = value
            End Set
        End Property

        ''' <summary>
        ''' Replaces the contents, for example with the items of a list box.
        ''' </summary>
        Sub SetItems(ByVal items As ICollection)
            SetRange(items)
        End Sub
    End Class

End Namespace
