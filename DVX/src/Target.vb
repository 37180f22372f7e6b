''' <summary>
''' Caches frame rate, frame count and frame size of the project's AviSynth script and reopens it
''' only when the project's AVS text or source changed and the source has a length; Compare holds
''' the last key. Rates outside 0 to 30 become 25. Before the first read, the rate is 25, frames 1
''' and size 0 by 0.
''' </summary>
Public Class Target
    Private Shared Height As Integer
    Private Shared Width As Integer
    Public Shared Compare As String
    Public Shared CompareSource As String

    Private Shared Rate As Double = 25.0
    Private Shared Frames As Integer = 1

    Public Shared Function GetRate() As Double
        Infos()
        Return Rate
    End Function

    Public Shared Function GetFrames() As Integer
        Infos()
        Return Frames
    End Function

    Public Shared Function GetWidth() As Integer
        Infos()
        Return Width
    End Function

    Public Shared Function GetHeight() As Integer
        Infos()
        Return Height
    End Function

    Public Shared Sub Infos()
        If p.AVS + p.Source <> Compare AndAlso p.SourceSeconds > 0 Then
            g.WriteAVSScripts(True, "")

            Dim avi As New AVIFile

            avi.Open(Filepath.GetDir(p.Source) & p.Name & ".avs")

            Rate = avi.FrameRate

            If Rate >= 0 AndAlso Rate <= 30 Then
            Else
                Rate = 25
            End If

            Frames = avi.FrameCount
            Width = avi.Size.Width
            Height = avi.Size.Height
            avi.Close()
            Compare = p.AVS + p.Source
        End If
    End Sub
End Class
