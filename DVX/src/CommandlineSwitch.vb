''' <summary>
''' One switch of a CommandlineDefinition. Value is the text that goes into the command line, for
''' switches with options the Value of the chosen GridOption.
''' </summary>
<Serializable()> Public Class CommandlineSwitch
    Public Name As String = ""
    Public Value As String = ""
    Public Category As String = ""
    ''' <summary>
    ''' CommandlineEditor shows only visible switches; hidden ones keep their fixed Value.
    ''' </summary>
    Public Visible As Boolean = True
    ''' <summary>
    ''' Never Nothing (CommandlineEditor reads Length); empty for a switch edited as text.
    ''' </summary>
    Public GridOptions As GridOption() = New GridOption() {}

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A hidden switch with a fixed value.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal value As String)
        Me.Name = name
        Me.Value = value
        Visible = False
    End Sub

    ''' <summary>
    ''' A visible switch with options given as name/value pairs. value must be one of the option
    ''' values, since CommandlineEditor selects it with SetGridOption.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal category As String, ByVal value As String, ByVal ParamArray options As String())
        Me.Name = name
        Me.Category = category
        Me.Value = value
        ReDim GridOptions(options.Length \ 2 - 1)

        For i = 0 To GridOptions.Length - 1
            GridOptions(i) = New GridOption(options(i * 2), options(i * 2 + 1))
        Next
    End Sub
End Class
