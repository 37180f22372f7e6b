' Stands in for a DirectShow filter graph (no COM/DirectShow here), compiled into DVX.exe (DVX.vbproj):
' it records the filters and their connections, and Run makes the MP4 from the AVI and audio source
' files with ffmpeg.

Namespace DirectShow
    ''' <summary>
    ''' The graph Muxing.Mux3ivx builds: sources (the AVI first, then audio) → muxer → writer.
    ''' Run starts ffmpeg on the source files that lead to the writer, in the order they were
    ''' connected; the video is copied, audio that MP4 holds as it is (AAC, MP3) is copied and
    ''' any other audio is encoded to AAC.
    ''' </summary>
    Public Class DirectShowWrapper
        Private Class Filter
            Public Path As String
            Public IsSource As Boolean
            Public Inputs As New ArrayList
        End Class

        Private Writer As Filter
        Private mProcess As Process

        Public Function AddFilter(ByVal clsid As String) As Object
            Return New Filter
        End Function

        Public Function AddSourceFilter(ByVal path As String) As Object
            Dim f As New Filter
            f.Path = path
            f.IsSource = True
            Return f
        End Function

        Public Function AddWriterFilter(ByVal path As String) As Object
            Writer = New Filter
            Writer.Path = path
            Return Writer
        End Function

        Public Sub Connect(ByVal a As Object, ByVal b As Object)
            DirectCast(b, Filter).Inputs.Add(a)
        End Sub

        Private Sub AddSources(ByVal f As Filter, ByVal list As StringList)
            For Each i As Filter In f.Inputs
                If i.IsSource Then list.Add(i.Path) Else AddSources(i, list)
            Next
        End Sub

        Public Sub Run()
            Dim sources As New StringList
            AddSources(Writer, sources)

            Dim args As String = "-y -nostdin"
            For Each i In sources
                args &= " -i """ & i & """"
            Next
            args &= " -map 0:v"
            For i = 1 To sources.Count - 1
                args &= " -map " & i & ":a"
            Next
            args &= " -c:v copy"
            For i = 1 To sources.Count - 1
                Dim ext = Filepath.GetExt(sources(i))
                args &= " -c:a:" & (i - 1) & If(ext = ".mp4" OrElse ext = ".aac" OrElse ext = ".m4a" OrElse ext = ".mp3", " copy", " aac")
            Next
            args &= " """ & Writer.Path & """"

            mProcess = New Process
            mProcess.StartInfo.FileName = "ffmpeg"
            mProcess.StartInfo.Arguments = args
            mProcess.StartInfo.UseShellExecute = False
            mProcess.StartInfo.CreateNoWindow = True
            mProcess.Start()
        End Sub

        ''' <summary>
        ''' Throws when ffmpeg fails, as a failed graph would.
        ''' </summary>
        Public Sub WaitForCompletion()
            mProcess.WaitForExit()
            If mProcess.ExitCode <> 0 Then Throw New Exception("ffmpeg " & mProcess.StartInfo.Arguments & " exited with code " & mProcess.ExitCode)
        End Sub

        Public Sub Close()
            If mProcess IsNot Nothing Then mProcess.Close()
            mProcess = Nothing
            Writer = Nothing
        End Sub
    End Class
End Namespace
