' Opens Video for Windows compression codecs by four-character code and shows their configuration
' dialogs through msvfw32. GetCodecHandle turns "vidc" and the code into FOURCC values and opens
' the codec in query mode. Both ShowCodecForm overloads open a handle, send messages and close it
' again. The byte-array overload also reads the codec's state after the dialog and returns it, so
' callers can keep the settings and pass them back in later.
Imports System.Runtime.InteropServices
Imports System.IntPtr

Public Class VFW
#Region "API"
    <DllImport("msvfw32.dll", EntryPoint:="ICClose")>
    Public Shared Function ICClose(ByVal hic As Integer) As Integer
    End Function

    <DllImport("msvfw32.dll", EntryPoint:="ICOpen")>
    Private Shared Function ICOpen(ByVal fccType As Integer, ByVal fccHandler As Integer, ByVal wMode As Integer) As Integer
    End Function

    <DllImport("msvfw32.dll", EntryPoint:="ICSendMessage")>
    Private Shared Function ICSendMessage(ByVal hic As Integer, ByVal msg As Integer, ByVal dw1 As Integer, ByVal dw2 As Integer) As Integer
    End Function

    <DllImport("msvfw32.dll", EntryPoint:="ICSendMessage")>
    Private Shared Function ICSendMessage(ByVal hic As Integer, ByVal msg As Integer, ByVal dw1 As IntPtr, ByVal dw2 As Integer) As Integer
    End Function

    <DllImport("winmm.dll", EntryPoint:="mmioStringToFOURCC")>
    Private Shared Function mmioStringToFOURCC(ByVal sz As String, ByVal uFlags As Integer) As Integer
    End Function

    Enum ICM
        GETSTATE = 20480
        SETSTATE = 20481
        CONFIGURE = 20490
    End Enum
    Enum MMIO
        TOUPPER = 16
    End Enum
    Enum ICMODE
        QUERY = 4
    End Enum
#End Region

    Public Shared Sub ShowCodecForm(ByVal fccCode As String, ByVal owner As IntPtr)
        Dim icHandle As Integer = GetCodecHandle(fccCode, ICMODE.QUERY)
        ICSendMessage(icHandle, ICM.CONFIGURE, owner, 0)
        ICClose(icHandle)
    End Sub

    Public Shared Function GetCodecHandle(ByVal fccCode As String, ByVal mode As ICMODE) As Integer
        Dim fccType As Integer = mmioStringToFOURCC("vidc", MMIO.TOUPPER)
        Dim fccHandler As Integer = mmioStringToFOURCC(fccCode, MMIO.TOUPPER)

        Return ICOpen(fccType, fccHandler, mode)
    End Function

    Public Shared Function ShowCodecForm(ByVal byteArray() As Byte, ByVal fccCode As String, ByVal owner As IntPtr) As Byte()
        Dim icHandle As Integer = GetCodecHandle(fccCode, ICMODE.QUERY)
        ' GETSTATE with a null buffer returns the size of the state in bytes, which sizes both the
        ' unmanaged buffer and any new array.
        Dim requiredSize As Integer = ICSendMessage(icHandle, ICM.GETSTATE, 0, 0)
        Dim bufferHandle As IntPtr = Marshal.AllocHGlobal(requiredSize)
        Try

            If byteArray Is Nothing Then
                ReDim byteArray(requiredSize - 1)
            Else
                ' A passed array is loaded into the codec first, so the dialog opens with those
                ' settings; it must hold at least requiredSize bytes, because that many are
                ' copied.
                Marshal.Copy(byteArray, 0, bufferHandle, requiredSize)
                ICSendMessage(icHandle, ICM.SETSTATE, bufferHandle, requiredSize)
            End If

            ICSendMessage(icHandle, ICM.CONFIGURE, owner, 0)
            ICSendMessage(icHandle, ICM.GETSTATE, bufferHandle, requiredSize)
            ' Copies as many bytes as both byteArray and the state buffer hold.
            Marshal.Copy(bufferHandle, byteArray, 0, Math.Min(requiredSize, byteArray.Length))

        Finally
            ' The handle and the buffer are released even when a call throws.
            ICClose(icHandle)
            Marshal.FreeHGlobal(bufferHandle)
        End Try

        Return byteArray
    End Function
End Class
