' Stand-in for the Windows power-off call (ExitWindowsEx), for this project: on this machine
' ExitWindows only records what it would do and never shuts anything down.
Namespace NSShutdown
    Public Enum RestartOptions
        PowerOff = 8
    End Enum

    Public Class WindowsController
        Public Shared Sub ExitWindows(ByVal how As RestartOptions, ByVal force As Boolean)
            Trace.WriteLine("DVX: ExitWindows(" & how.ToString & ", force=" & force.ToString & ") requested; stand-in, the computer stays on.")
        End Sub
    End Class
End Namespace
