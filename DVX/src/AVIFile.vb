Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

''' <summary>
''' Reads the video stream of a file through the Video for Windows AVIFile API in avifil32.dll.
''' AviSynth scripts open this way too. Open reads the frame count, rate and size; opened with a
''' control, setting Position draws that frame scaled into the control.
''' </summary>
Public Class AVIFile
#Region "API"
    <StructLayout(LayoutKind.Sequential)>
    Private Structure RECT
        Public left, top, right, bottom As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Structure AVISTREAMINFOA
        Public fccType, fccHandler, dwFlags, dwCaps As Integer
        Public wPriority, wLanguage As Short
        Public dwScale, dwRate, dwStart, dwLength, dwInitialFrames, dwSuggestedBufferSize, dwQuality, dwSampleSize As Integer
        Public rcFrame As RECT
        Public dwEditCount, dwFormatChangeCount As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public szName As String
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Private Structure BITMAPINFOHEADER
        Public biSize, biWidth, biHeight As Integer
        Public biPlanes, biBitCount As Short
        Public biCompression, biSizeImage, biXPelsPerMeter, biYPelsPerMeter, biClrUsed, biClrImportant As Integer
    End Structure

    <DllImport("avifil32.dll", EntryPoint:="AVIFileInit")>
    Private Shared Sub AVIFileInit()
    End Sub

    <DllImport("avifil32.dll", EntryPoint:="AVIFileOpen", CharSet:=CharSet.Ansi)>
    Private Shared Function AVIFileOpen(ByRef ppfile As IntPtr, ByVal szFile As String, ByVal uMode As Integer, ByVal lpHandler As IntPtr) As Integer
    End Function

    <DllImport("avifil32.dll", EntryPoint:="AVIFileGetStream")>
    Private Shared Function AVIFileGetStream(ByVal pfile As IntPtr, ByRef ppavi As IntPtr, ByVal fccType As Integer, ByVal lParam As Integer) As Integer
    End Function

    <DllImport("avifil32.dll", EntryPoint:="AVIStreamInfo", CharSet:=CharSet.Ansi)>
    Private Shared Function AVIStreamInfo(ByVal pavi As IntPtr, ByRef psi As AVISTREAMINFOA, ByVal lSize As Integer) As Integer
    End Function

    <DllImport("avifil32.dll", EntryPoint:="AVIStreamGetFrameOpen")>
    Private Shared Function AVIStreamGetFrameOpen(ByVal pavi As IntPtr, ByRef lpbiWanted As BITMAPINFOHEADER) As IntPtr
    End Function

    <DllImport("avifil32.dll", EntryPoint:="AVIStreamGetFrame")>
    Private Shared Function AVIStreamGetFrame(ByVal pg As IntPtr, ByVal lPos As Integer) As IntPtr
    End Function

    <DllImport("avifil32.dll", EntryPoint:="AVIStreamGetFrameClose")>
    Private Shared Function AVIStreamGetFrameClose(ByVal pg As IntPtr) As Integer
    End Function

    <DllImport("avifil32.dll", EntryPoint:="AVIStreamRelease")>
    Private Shared Function AVIStreamRelease(ByVal pavi As IntPtr) As Integer
    End Function

    <DllImport("avifil32.dll", EntryPoint:="AVIFileRelease")>
    Private Shared Function AVIFileRelease(ByVal pfile As IntPtr) As Integer
    End Function

    <DllImport("avifil32.dll", EntryPoint:="AVIFileExit")>
    Private Shared Sub AVIFileExit()
    End Sub

    Private Const OF_SHARE_DENY_WRITE As Integer = &H20
    ''' <summary>
    ''' mmioFOURCC("v", "i", "d", "s")
    ''' </summary>
    Private Const streamtypeVIDEO As Integer = &H73646976
#End Region

    Public FrameCount As Integer
    Public FrameRate As Double
    Public Size As Size

    Private mInit As Boolean
    Private mFile, mStream, mGetFrame As IntPtr
    Private mControl As Control
    Private mFrame As Bitmap
    Private mPosition As Integer

    ''' <summary>
    ''' Opens the first video stream. A file that is already open is closed first. Throws when
    ''' the file or its video stream cannot be opened.
    ''' </summary>
    Sub Open(ByVal path As String)
        Close()
        AVIFileInit()
        mInit = True
        Check(AVIFileOpen(mFile, path, OF_SHARE_DENY_WRITE, IntPtr.Zero), path)
        Check(AVIFileGetStream(mFile, mStream, streamtypeVIDEO, 0), path)

        Dim info As New AVISTREAMINFOA
        Check(AVIStreamInfo(mStream, info, Marshal.SizeOf(info)), path)
        FrameCount = info.dwLength
        FrameRate = info.dwRate / info.dwScale
        Size = New Size(info.rcFrame.right - info.rcFrame.left, info.rcFrame.bottom - info.rcFrame.top)
        mPosition = 0
    End Sub

    Private Shared Sub Check(ByVal hr As Integer, ByVal path As String)
        If hr <> 0 Then Throw New COMException("AVIFile can't open " + path, hr)
    End Sub

    ''' <summary>
    ''' Also prepares frame decoding to 24 bit RGB; frames are drawn into c from then on.
    ''' </summary>
    Sub Open(ByVal path As String, ByVal c As Control)
        Open(path)

        Dim wanted As New BITMAPINFOHEADER
        wanted.biSize = Marshal.SizeOf(wanted)
        wanted.biWidth = Size.Width
        wanted.biHeight = Size.Height
        wanted.biPlanes = 1
        wanted.biBitCount = 24
        wanted.biSizeImage = ((Size.Width * 3 + 3) \ 4) * 4 * Size.Height
        mGetFrame = AVIStreamGetFrameOpen(mStream, wanted)
        If mGetFrame = IntPtr.Zero Then Throw New Exception("The video can't be decoded: " + path)

        mControl = c
        AddHandler mControl.Paint, AddressOf ControlPaint
        AddHandler mControl.Resize, AddressOf ControlResize
    End Sub

    ''' <summary>
    ''' The current frame index, kept within 0 and FrameCount - 1. Setting it draws the frame
    ''' when the file was opened with a control.
    ''' </summary>
    Property Position() As Integer
        Get
            Return mPosition
        End Get
        Set(ByVal value As Integer)
            mPosition = Math.Max(0, Math.Min(value, FrameCount - 1))

            If mGetFrame <> IntPtr.Zero Then
                Dim dib As IntPtr = AVIStreamGetFrame(mGetFrame, mPosition)

                If dib <> IntPtr.Zero Then
                    If Not mFrame Is Nothing Then mFrame.Dispose()
                    mFrame = GetBitmap(dib)
                    mControl.Invalidate()
                    mControl.Update()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies a packed DIB (header, colour table, bottom-up rows unless the height is negative)
    ''' into a new bitmap, because the frame buffer belongs to the decoder.
    ''' </summary>
    Private Function GetBitmap(ByVal dib As IntPtr) As Bitmap
        Dim bih = DirectCast(Marshal.PtrToStructure(dib, GetType(BITMAPINFOHEADER)), BITMAPINFOHEADER)
        Dim height As Integer = Math.Abs(bih.biHeight)
        Dim stride As Integer = ((bih.biWidth * bih.biBitCount + 31) \ 32) * 4
        Dim bits As Long = dib.ToInt64 + bih.biSize + bih.biClrUsed * 4
        Dim format As PixelFormat = If(bih.biBitCount = 32, PixelFormat.Format32bppRgb, PixelFormat.Format24bppRgb)
        Dim bmp As New Bitmap(bih.biWidth, height, format)
        Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, bih.biWidth, height), ImageLockMode.WriteOnly, format)
        Dim row(stride - 1) As Byte

        For y As Integer = 0 To height - 1
            Dim sourceRow As Integer = If(bih.biHeight > 0, height - 1 - y, y)
            Marshal.Copy(New IntPtr(bits + CLng(sourceRow) * stride), row, 0, stride)
            Marshal.Copy(row, 0, New IntPtr(data.Scan0.ToInt64 + CLng(y) * data.Stride), Math.Min(stride, data.Stride))
        Next

        bmp.UnlockBits(data)
        Return bmp
    End Function

    Private Sub ControlPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
        If Not mFrame Is Nothing Then e.Graphics.DrawImage(mFrame, mControl.ClientRectangle)
    End Sub

    Private Sub ControlResize(ByVal sender As Object, ByVal e As EventArgs)
        mControl.Invalidate()
    End Sub

    ''' <summary>
    ''' Releases everything Open acquired; does nothing when nothing is open.
    ''' </summary>
    Sub Close()
        If Not mControl Is Nothing Then
            RemoveHandler mControl.Paint, AddressOf ControlPaint
            RemoveHandler mControl.Resize, AddressOf ControlResize
            mControl = Nothing
        End If

        If Not mFrame Is Nothing Then
            mFrame.Dispose()
            mFrame = Nothing
        End If

        If mGetFrame <> IntPtr.Zero Then AVIStreamGetFrameClose(mGetFrame)
        If mStream <> IntPtr.Zero Then AVIStreamRelease(mStream)
        If mFile <> IntPtr.Zero Then AVIFileRelease(mFile)
        If mInit Then AVIFileExit()

        mGetFrame = IntPtr.Zero
        mStream = IntPtr.Zero
        mFile = IntPtr.Zero
        mInit = False
    End Sub
End Class
