Imports System
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' Declares Win32 constants, a structure and native functions for use from managed code, with no
''' logic of its own. They cover window messages and text, system-wide hotkeys, key names, drive
''' type, volume and free-space queries, and shell file icons. They also cover sleep and hibernate,
''' window enumeration and the internet connection state. Callers combine them themselves.
''' </summary>
Public Class Win32

    ''' <summary>
    ''' Sequential layout with inline fixed-length strings of 260 and 80 characters, so the
    ''' marshalled block matches the native structure; pass its marshalled size as cbSizeFileInfo.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    ''' <summary>
    ''' Message identifiers sent with SendMessage or matched in a window procedure.
    ''' </summary>
    Public Const WM_CLOSE As Integer = &H10
    Public Const WM_GETTEXT As Integer = &HD
    Public Const WM_GETTEXTLENGTH As Integer = &HE
    Public Const WM_KEYDOWN As Integer = &H100
    Public Const WM_LBUTTONDBLCLK As Integer = &H203
    Public Const WM_LBUTTONDOWN As Integer = &H201
    Public Const WM_LBUTTONUP As Integer = &H202
    Public Const WM_MBUTTONDBLCLK As Integer = &H209
    Public Const WM_MBUTTONDOWN As Integer = &H207
    Public Const WM_MBUTTONUP As Integer = &H208
    Public Const WM_MOUSEACTIVATE As Integer = &H21
    ''' <summary>
    ''' WM_MOUSEFIRST equals WM_MOUSEMOVE and WM_MOUSELAST equals WM_MOUSEWHEEL; together they bound
    ''' the mouse message range.
    ''' </summary>
    Public Const WM_MOUSEFIRST As Integer = &H200
    Public Const WM_MOUSEHOVER As Integer = &H2A1
    Public Const WM_MOUSELAST As Integer = &H20A
    Public Const WM_MOUSELEAVE As Integer = &H2A3
    Public Const WM_MOUSEMOVE As Integer = &H200
    Public Const WM_MOUSEWHEEL As Integer = &H20A
    Public Const WM_RBUTTONDBLCLK As Integer = &H206
    Public Const WM_RBUTTONDOWN As Integer = &H204
    Public Const WM_RBUTTONUP As Integer = &H205
    ''' <summary>
    ''' Arrives at the window passed to RegisterHotKey, with the hotkey id in wParam.
    ''' </summary>
    Public Const WM_HOTKEY As Integer = &H312

    ''' <summary>
    ''' Return values of GetDriveType.
    ''' </summary>
    Public Const DRIVE_CDROM As Integer = 5
    Public Const DRIVE_FIXED As Integer = 3
    Public Const DRIVE_NO_ROOT_DIR As Integer = 1
    Public Const DRIVE_RAMDISK As Integer = 6
    Public Const DRIVE_REMOTE As Integer = 4
    Public Const DRIVE_REMOVABLE As Integer = 2
    Public Const DRIVE_UNKNOWN As Integer = 0

    ''' <summary>
    ''' SHGetFileInfo flags: Or SHGFI_ICON with the large or small flag, and release the returned
    ''' hIcon with DestroyIcon when done.
    ''' </summary>
    Public Const SHGFI_ICON As Integer = &H100
    Public Const SHGFI_LARGEICON As Integer = 0
    Public Const SHGFI_SMALLICON As Integer = 1

    ''' <summary>
    ''' nCmdShow values for ShowWindow.
    ''' </summary>
    Public Const SW_HIDE As Integer = 0
    Public Const SW_RESTORE As Integer = 9

    ''' <summary>
    ''' Modifier bits for RegisterHotKey, combined with Or: Ctrl plus Alt is 3.
    ''' </summary>
    Public Const MOD_CONTROL As Integer = 2
    Public Const MOD_ALT As Integer = 1
    Public Const MOD_WIN As Integer = 8

    ''' <summary>
    ''' Registration fails if another registration already holds the combination; unregister with
    ''' the same window handle and id.
    ''' </summary>
    Public Declare Function RegisterHotKey Lib "user32.dll" Alias "RegisterHotKey" (ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
    Public Declare Function UnregisterHotKey Lib "user32.dll" Alias "UnregisterHotKey" (ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean

    ''' <summary>
    ''' GetKeyNameText expects a scan code in bits 16 to 23 of lParam; MapVirtualKey with map type 0
    ''' produces that scan code from a virtual key, which is then shifted left by 16.
    ''' </summary>
    Public Declare Auto Function GetKeyNameText Lib "user32" (ByVal lParam As Integer, ByVal lpString As StringBuilder, ByVal nSize As Integer) As Integer
    Public Declare Function MapVirtualKey Lib "user32" (ByVal wCode As Integer, ByVal wMapType As Integer) As Integer

    ''' <summary>
    ''' hibernate True hibernates, False sleeps.
    ''' </summary>
    Public Declare Function SetSuspendState Lib "powrprof.dll" (ByVal hibernate As Boolean, ByVal forceCritical As Boolean, ByVal disableWakeEvent As Boolean) As Boolean

    Public Declare Auto Function SetWindowText Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal lpString As String) As Boolean
    Public Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Int32, ByRef psfi As SHFILEINFO, ByVal cbSizeFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    ''' <summary>
    ''' Fills the two StringBuilders up to the given sizes and returns the serial number, maximum
    ''' name length and file system flags through the ByRef arguments.
    ''' </summary>
    Public Declare Auto Function GetVolumeInformation Lib "kernel32.dll" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As StringBuilder, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As StringBuilder, ByVal nFileSystemNameSize As Integer) As Boolean
    ''' <summary>
    ''' Nonzero means success; the space free to the caller can be smaller than the total free space
    ''' when quotas apply.
    ''' </summary>
    Public Declare Auto Function GetDiskFreeSpaceEx Lib "kernel32.dll" (ByVal lpDirectoryName As String, ByRef lpFreeBytesAvailableToCaller As Long, ByRef lpTotalNumberOfBytes As Long, ByRef lpTotalNumberOfFreeBytes As Long) As Integer
    ''' <summary>
    ''' Takes a root path with a trailing separator such as "C:\" and returns one of the DRIVE_
    ''' values.
    ''' </summary>
    Public Declare Auto Function GetDriveType Lib "kernel32.dll" (ByVal rootDir As String) As Integer
    Public Declare Auto Function GetWindowText Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer
    Public Declare Function ShowWindow Lib "user32.dll" (ByVal handle As IntPtr, ByVal nCmdShow As Integer) As Integer

    ''' <summary>
    ''' Return True to keep enumerating and False to stop; the delegate must stay referenced for the
    ''' whole EnumWindows or EnumChildWindows call.
    ''' </summary>
    Public Delegate Function CallbackHandler(ByVal handle As IntPtr, ByVal parameter As Integer) As Boolean
    Public Declare Function EnumWindows Lib "user32.dll" Alias "EnumWindows" (ByVal ewp As CallbackHandler, ByVal ByVallParam As IntPtr) As Boolean
    Public Declare Function EnumChildWindows Lib "user32.dll" (ByVal hwndParent As IntPtr, ByVal ByVallpEnumProc As CallbackHandler, ByVal parameter As IntPtr) As Boolean

    ''' <summary>
    ''' Blocks until the target window has processed the message; for WM_GETTEXT, lParam must point
    ''' to a buffer of wParam characters.
    ''' </summary>
    Public Declare Auto Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal handle As IntPtr, ByVal message As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Public Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef description As Integer, ByVal reservedValue As Integer) As Boolean

End Class
