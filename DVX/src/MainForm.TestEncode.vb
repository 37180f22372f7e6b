Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a on the thread of c. Encode runs on its own thread, and Mono shows and hides a window
    ''' only on the window's thread (on another it waits for ever). A window closed meanwhile (batch
    ''' mode without a profile closes the main window before it encodes) is left alone.
    ''' </summary>
    Shared Sub OnThreadOf(ByVal c As Control, ByVal a As MethodInvoker)
        If c.IsDisposed Then Return
        If c.InvokeRequired Then c.Invoke(a) Else a()
    End Sub

    ''' <summary>
    ''' Encodes a test of the current settings behind the wait form, as StartCompTest runs the
    ''' compressibility check.
    ''' </summary>
    <VBLib.GridSpace.Name("Encode a test of the current settings")> _
    Public Sub TestEncode()
        RunBehindWaitForm(AddressOf EncodeTest)
    End Sub

    ''' <summary>
    ''' The frames CompTest samples (p.CompTest percent, spread over the movie) go through the
    ''' codec's passes as in Encode, at the project's bitrate, into &lt;name&gt;_Test.avi beside the
    ''' source; video only. The codec's size for a pass covers the frames before %credits_start%,
    ''' so that is the test's frame count while the passes run.
    ''' </summary>
    Sub EncodeTest()
        Dim script As New VDScript
        Dim path As String = Filepath.GetDir(p.Source) + p.Name + "_Test"
        StringHelp.ToFile(path + ".avs", GetSampledScript())

        Dim creditsStart As Integer = p.CreditsStart
        Dim avi As New AVIFile
        avi.Open(path + ".avs")
        p.CreditsStart = avi.FrameCount
        avi.Close()

        Try
            Dim passes As Integer = Math.Max(p.Codec.Passes, 1)

            For pass As Integer = 1 To passes
                ' Only the last pass may leave the test file behind.
                If pass = passes Then FileHelp.Delete(path + ".avi")

                If pass = 1 AndAlso p.Codec.Passes > 1 Then
                    p.Codec.SetFirstPass()
                Else
                    p.Codec.SetSecondPass()
                End If

                script.Open(path + ".avs")
                VDScript.Video.SetMode(VDScript.VideoMode.FastRecompress)
                VDScript.Video.SetCompression(p.Codec.VDMSetCompression, p.Bitrate / 8)
                VDScript.Video.SetCompData(If(pass = 1 AndAlso p.Codec.Passes > 1, p.Codec.BinaryFirstPass, p.Codec.BinarySecondPass))
                script.Save(path + ".avi")
                script.SaveScript(path + ".vcf")
                ProcessHelp.Start(Paths.VirtualDubMod + "/s""" + path + ".vcf"" /x", True, s.ProcessPriority)
            Next
        Finally
            p.CreditsStart = creditsStart
        End Try

        WaitFile(path + ".avi", "Test encode failed")
        WaitForm._IsActiv = False
    End Sub

End Class
