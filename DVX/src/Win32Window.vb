Imports VBLib
Imports VBLib.Win32
Imports System.Text
Imports System.Runtime.InteropServices

Public Class Win32Window

#Region "Show/Hide"

  ' Shows a Window
  Public Shared Sub Show(ByVal handle As IntPtr)
    ' SW_RESTORE shows the window and restores it if it is minimized.
    ShowWindow(handle, SW_RESTORE)
  End Sub

  ' Shows a Window based on his title
  Public Shared Sub Show(ByVal title As String)

    ' Befehl an alle Windows weiterleiten welche den Titel beinhalten
    Dim handle As IntPtr
    ' An empty title never matches, because StringHelp.Contains returns False for it.
    For Each handle In GetHandles()
      If StringHelp.Contains(Win32Window.GetTitle(handle), title) = True Then
        ShowWindow(handle, SW_RESTORE)
      End If
    Next

  End Sub

  ' Hide a Window
  Public Shared Sub Hide(ByVal handle As IntPtr)
    ' SW_HIDE hides the window.
    ShowWindow(handle, SW_HIDE)
  End Sub

  ' Hide a Window based on his title
  Public Shared Sub Hide(ByVal title As String)

    ' Befehl an alle Windows weiterleiten welche den Titel beinhalten
    Dim handle As IntPtr
    For Each handle In GetHandles()
      If StringHelp.Contains(Win32Window.GetTitle(handle), title) = True Then
        ShowWindow(handle, SW_HIDE)
      End If
    Next

  End Sub

#End Region

#Region "Handles"

  ' Hält alle Handles die gefunden wurden
  Private Shared WindowHandles As New ArrayList()
  Private Shared ChildHandles As New ArrayList()

  ' Gibt ein array mit allen Handles zurück
  Public Shared Function GetHandles() As IntPtr()
    ' EnumWindows calls HandleCallback for every top-level window before it returns. Copying and
    ' then clearing leaves the shared list empty for the next call.
    EnumWindows(New CallbackHandler(AddressOf HandleCallback), CType(Nothing, IntPtr))
    ' An upper bound of Count - 1 gives a zero-length array when nothing was enumerated.
    Dim result(WindowHandles.Count - 1) As IntPtr
    WindowHandles.CopyTo(result)
    WindowHandles.Clear()
    Return result
  End Function

  ' Speichert das Handle in der Arraylist
  Private Shared Function HandleCallback(ByVal handle As IntPtr, ByVal parameter As Integer) As Boolean
    WindowHandles.Add(handle)
    ' Returning True keeps the enumeration going over all windows.
    Return True
  End Function

#End Region

#Region "Get Text"

  ' Gibt den Titel zurück
  Public Shared Function GetTitle(ByVal handle As IntPtr) As String
    ' Titles are cut to fit the 255-character buffer.
    Dim text As New StringBuilder(255)
    GetWindowText(handle, text, text.Capacity)
    Return text.ToString
  End Function

  ' Gibt ein array mit allen ChildHandles zurück
  Private Shared Function GetChildHandles(ByVal handle As IntPtr) As IntPtr()
    EnumChildWindows(handle, New CallbackHandler(AddressOf HandleChildCallback), CType(Nothing, IntPtr))
    Dim result(ChildHandles.Count - 1) As IntPtr
    ChildHandles.CopyTo(result)
    ChildHandles.Clear()
    Return result
  End Function

  ' Speichert die ChildHandles in der Arraylist
  Private Shared Function HandleChildCallback(ByVal handle As IntPtr, ByVal parameter As Integer) As Boolean
    ChildHandles.Add(handle)
    Return True
  End Function

  Public Shared Function GetChildText(ByVal handle As IntPtr) As String
    ' 2000 bytes hold the 1000 characters requested below at two bytes each.
    Dim source As IntPtr = Marshal.AllocHGlobal(2000)
    SendMessage(handle, WM_GETTEXT, New IntPtr(1000), source)
    GetChildText = Marshal.PtrToStringAuto(source)
    Marshal.FreeHGlobal(source)
  End Function

  Public Shared Function GetHandle(ByVal title As String) As IntPtr
    Dim result As IntPtr

    ' Befehl an alle Windows weiterleiten welche den Titel beinhalten
    Dim handle As IntPtr
    For Each handle In GetHandles()
      If StringHelp.Contains(Win32Window.GetTitle(handle), title) = True Then
        ' Only the first match in enumeration order is returned.
        Return handle
      End If
    Next
    ' Still IntPtr.Zero here when no title matched.
    Return result

  End Function

  ''' <summary>
  ''' True if a window whose title contains title has a child control whose text contains text.
  ''' </summary>
  Public Shared Function Exists(ByVal title As String, ByVal text As String) As Boolean
    ' Befehl an alle Windows weiterleiten welche den Titel beinhalten
    Dim handle, childHandle As IntPtr
    Dim windowTitle, controlText As String
    For Each handle In GetHandles()
      windowTitle = GetTitle(handle)
      If windowTitle <> "" Then
        If StringHelp.Contains(windowTitle, title) = True Then

          ' Children are enumerated only for matching windows.
          For Each childHandle In GetChildHandles(handle)
            controlText = GetChildText(childHandle)
            If controlText <> "" Then
              If StringHelp.Contains(controlText, text) = True Then
                Return True
              End If
            End If
          Next

        End If
      End If
    Next
    Return False
  End Function

  Public Shared Sub Close(ByVal title As String)

    ' Befehl an alle Windows weiterleiten welche den Titel beinhalten
    Dim windowTitle As String
    Dim handle As IntPtr
    For Each handle In GetHandles()
      windowTitle = GetTitle(handle)
      If windowTitle <> "" Then
        If StringHelp.Contains(windowTitle, title) = True Then
          ' WM_CLOSE only asks the window to close. It can still prompt the user or refuse.
          SendMessage(handle, WM_CLOSE, IntPtr.Zero, IntPtr.Zero)
        End If
      End If
    Next

  End Sub

#End Region

End Class
