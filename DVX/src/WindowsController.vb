' The power-off after an encode (Global.ShutdownPC): ExitWindowsEx in user32.
Namespace NSShutdown
    Public Enum RestartOptions
        PowerOff = 8
    End Enum

    Public Class WindowsController
        Private Declare Function ExitWindowsEx Lib "user32" (ByVal uFlags As Integer, ByVal dwReason As Integer) As Boolean

        Private Const EWX_FORCE As Integer = 4

        Public Shared Sub ExitWindows(ByVal how As RestartOptions, ByVal force As Boolean)
            ' With force set, the flags are 8 Or 4 = 12, so programs are closed without being
            ' asked; the reason passed is 0.
            ExitWindowsEx(how Or If(force, EWX_FORCE, 0), 0)
        End Sub
    End Class
End Namespace
