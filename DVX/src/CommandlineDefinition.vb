''' <summary>
''' The switches of an outside program's command line, edited with CommandlineEditor and stored in
''' the project (p.DVD2AVICommandlineDefinition, p.DGIndexCommandlineDefinition).
''' </summary>
<Serializable()> Public Class CommandlineDefinition
    Public Switches As New ObjectList

    ''' <summary>
    ''' The values of all switches, hidden ones included, in list order; empty values are left out.
    ''' </summary>
    Public Function GetArgs() As String
        Dim ret As New StringList

        For Each i As CommandlineSwitch In Switches
            If i.Value <> "" Then ret.Add(i.Value)
        Next

        Return ret.Join(" ")
    End Function

    ''' <summary>
    ''' Prepare.RunDVD2AVI adds the input files (-IF=[...]) and the output (-OF=[...]) itself.
    ''' </summary>
    Public Shared Function GetDVD2AVIDefinition() As CommandlineDefinition
        Dim ret As New CommandlineDefinition
        ret.Switches.Add(New CommandlineSwitch("iDCT Algorithm", "Video", "-IA=2", "32-bit MMX", "-IA=1", "32-bit SSE MMX", "-IA=2", "64-bit Floating Point", "-IA=3", "IEEE-1180 Reference", "-IA=4"))
        ret.Switches.Add(New CommandlineSwitch("Field Operation", "Video", "-FO=0", "None", "-FO=0", "Forced FILM", "-FO=1", "Swap Field Order", "-FO=2"))
        ret.Switches.Add(New CommandlineSwitch("YUV to RGB", "Video", "-YR=1", "PC Scale", "-YR=1", "TV Scale", "-YR=2"))
        ' Audio is read from the VOBs through VOBInput by default, so nothing is demuxed.
        ret.Switches.Add(New CommandlineSwitch("Output Method", "Audio", "-OM=0", "Disable", "-OM=0", "Demux Track", "-OM=1", "Demux All Tracks", "-OM=2", "Decode AC3 Track to WAV", "-OM=3"))
        ret.Switches.Add(New CommandlineSwitch("Exit", "-EXIT"))
        Return ret
    End Function

    Public Shared Function GetDGIndexDefinition() As CommandlineDefinition
        Dim ret As New CommandlineDefinition
        ret.Switches.Add(New CommandlineSwitch("iDCT Algorithm", "Video", "-IA=2", "32-bit MMX", "-IA=1", "32-bit SSE MMX", "-IA=2", "32-bit SSE2 MMX", "-IA=3", "64-bit Floating Point", "-IA=4", "IEEE-1180 Reference", "-IA=5"))
        ret.Switches.Add(New CommandlineSwitch("Field Operation", "Video", "-FO=0", "Honor Pulldown Flags", "-FO=0", "Force FILM", "-FO=1", "Ignore Pulldown Flags", "-FO=2"))
        ret.Switches.Add(New CommandlineSwitch("Output Method", "Audio", "-OM=0", "Disable", "-OM=0", "Demux Tracks", "-OM=1", "Demux All Tracks", "-OM=2", "Decode AC3 Track to WAV", "-OM=3"))
        ret.Switches.Add(New CommandlineSwitch("Exit", "-exit"))
        Return ret
    End Function
End Class
