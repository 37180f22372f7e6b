''' <summary>
''' File icons for the paths list. Icon.ExtractAssociatedIcon works on Windows and under Mono
''' (shell32 is not available there); it gives 32x32, the small icon is scaled from it.
''' </summary>
Public Class Win32Help
    Shared Function GetLargeIcon(ByVal path As String) As Icon
        Try
            Dim ret As Icon = Icon.ExtractAssociatedIcon(path)
            If ret IsNot Nothing Then Return ret
        Catch
        End Try

        Return SystemIcons.Application
    End Function

    Shared Function GetSmallIcon(ByVal path As String) As Icon
        Return Icon.FromHandle(New Bitmap(GetLargeIcon(path).ToBitmap, 16, 16).GetHicon)
    End Function
End Class
