''' <summary>
''' Hook points raised to the loaded plug-ins, in loading order. Inactive plug-ins have no
''' PluginInstance and get nothing.
''' </summary>
Public Class DVXEvents
    Private Shared Function GetPlugins() As List(Of DVXPlugin)
        Dim ret As New List(Of DVXPlugin)

        For Each i As DVXPluginHelp In DVXPluginHelp.HelpObjects
            If i.PluginInstance IsNot Nothing Then ret.Add(i.PluginInstance)
        Next

        Return ret
    End Function

    Shared Sub OnEncodingStart()
        For Each i In GetPlugins()
            i.OnEncodingStart()
        Next
    End Sub

    Shared Sub OnEncodingAfterAudio()
        For Each i In GetPlugins()
            i.OnEncodingAfterAudio()
        Next
    End Sub

    Shared Sub OnEncodingEnd()
        For Each i In GetPlugins()
            i.OnEncodingEnd()
        Next
    End Sub

    ''' <summary>
    ''' XviD has its own settings form; the settings of any other encoder are left to the plug-ins.
    ''' </summary>
    Shared Sub OnCodecForm(ByVal e As Encoder)
        If e.FourCC = "xvid" Then
            Dim form As New XviDForm(e)
            form.ShowDialog()
            Return
        End If

        For Each i In GetPlugins()
            i.OnCodecForm(e)
        Next
    End Sub

    ''' <summary>
    ''' The first plug-in that sets show supplies the tip; later plug-ins are not asked.
    ''' </summary>
    Shared Sub OnAssistant(ByRef show As Boolean, ByRef tip As String)
        For Each i In GetPlugins()
            i.OnAssistant(show, tip)
            If show Then Exit For
        Next
    End Sub
End Class
