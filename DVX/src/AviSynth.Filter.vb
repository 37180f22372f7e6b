Namespace AviSynth

    ''' <summary>
    ''' One AviSynth function; overloads are separate filters with the same name.
    ''' </summary>
    <Serializable()> Public Class Filter
        Public Name As String
        Public Type As Type
        Public Category As String
        Public Description As String
        Public Helpfile As String
        Public Plugin As Plugin
        Public Colorspaces As New StringList
        Public Parameters As New ParameterCollection
        ''' <summary>
        ''' Set on the overload copies listed side by side, so that they can be told apart.
        ''' </summary>
        Public DisplayFullName As Boolean

        ''' <summary>
        ''' The name, or with DisplayFullName the whole signature, for example
        ''' "Crop(clip clip, int left, int top, int width, int height, [bool align])" with optional
        ''' parameters in brackets.
        ''' </summary>
        Overrides Function ToString() As String
            If Not DisplayFullName Then Return Name

            Dim l As New StringList

            For Each p As Parameter In Parameters
                If p.Optional Then
                    l.Add("[" + p.Type.ToString + " " + p.Name + "]")
                Else
                    l.Add(p.Type.ToString + " " + p.Name)
                End If
            Next

            Return Name + "(" + l.Join(", ") + ")"
        End Function
    End Class

End Namespace
