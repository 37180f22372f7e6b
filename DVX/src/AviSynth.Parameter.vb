Namespace AviSynth

    ''' <summary>
    ''' One argument of a filter. Default and Value are script text; Min, Max and Step describe
    ''' the range offered for numbers, Items the drop-down values.
    ''' </summary>
    <Serializable()> Public Class Parameter
        Public Name As String
        Public Type As Type
        Public [Default] As String = ""
        Public Value As String = ""
        Public Description As String = ""
        Public [Optional] As Boolean
        Public ParameterList As Boolean
        Public Min As Double
        Public Max As Double
        Public [Step] As Double
        Public Items As New StringList

        Overrides Function ToString() As String
            Return Name
        End Function
    End Class

End Namespace
