' Adds designer properties to menu items and controls and applies them at run time.
' MenuItemKeyProvider stores a modifier name, a key name and a handle flag for each menu item. Its
' Init appends the shortcut text to each item's caption and hooks a control's KeyDown so that
' matching keystrokes click the item. TooltipProvider stores text per control, and its Init copies
' that text into a single ToolTip. Each Init is meant to run once, after the stored values are
' set.
Option Explicit On 
Imports System
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

<ProvideProperty("Key_MenuItemKeyProvider", GetType(MenuItem)), _
 ProvideProperty("Modifier_MenuItemKeyProvider", GetType(MenuItem)), _
 ProvideProperty("Handle_MenuItemKeyProvider", GetType(MenuItem))> Public Class MenuItemKeyProvider
Inherits System.ComponentModel.Component
Implements IExtenderProvider

''' <summary>
''' Each table is keyed by MenuItem; the modifier and key hold KeysConverter names such as "Control"
''' and "S".
''' </summary>
Private _Modifier As Hashtable = New Hashtable
Private _Key As Hashtable = New Hashtable
Private _Handle As Hashtable = New Hashtable

Public Function CanExtend(ByVal o As Object) As Boolean Implements IExtenderProvider.CanExtend
   If TypeOf (o) Is MenuItem Then
      Return True
   End If
End Function

<DefaultValue(""), Category("_MenuItemKeyProvider")> Public Function GetModifier_MenuItemKeyProvider(ByVal mi As MenuItem) As String
   If _Modifier.ContainsKey(mi) Then
      Return _Modifier.Item(mi)
   Else
      Return ""
   End If
End Function

<Category("_MenuItemKeyProvider")> Public Sub SetModifier_MenuItemKeyProvider(ByVal mi As MenuItem, ByVal value As String)
   _Modifier(mi) = value
End Sub

<Category("_MenuItemKeyProvider"), DefaultValue("")> Public Function GetKey_MenuItemKeyProvider(ByVal mi As MenuItem) As String
   If _Key.ContainsKey(mi) Then
      Return _Key.Item(mi)
   Else
      Return ""
   End If
End Function

<Category("_MenuItemKeyProvider")> Public Sub SetKey_MenuItemKeyProvider(ByVal mi As MenuItem, ByVal value As String)
   _Key(mi) = value
End Sub

<Category("_MenuItemKeyProvider"), DefaultValue(GetType(Keys), "")> Public Function GetHandle_MenuItemKeyProvider(ByVal mi As MenuItem) As Boolean
   ' An item whose flag was never set counts as handled; an explicit False falls through to the
   ' default False.
   If Not _Handle.ContainsKey(mi) OrElse CBool(_Handle.Item(mi)) Then
      Return True
   End If
End Function

<Category("_MenuItemKeyProvider")> Public Sub SetHandle_MenuItemKeyProvider(ByVal mi As MenuItem, ByVal h As Boolean)
   _Handle(mi) = h
End Sub

''' <summary>
''' Only items that have a Key entry are processed. Each call adds another KeyDown handler and
''' appends the shortcut text again, so a second call makes matching items click twice.
''' </summary>
Public Sub Init(ByVal c As Control)
   AddHandler c.KeyDown, AddressOf OnKeyDown
   Dim s As String
   Dim mi As MenuItem
   For Each mi In _Key.Keys
      s = GetString(GetKey(_Modifier.Item(mi)), GetKey(_Key.Item(mi)))
      If s <> "" Then
         mi.Text += ControlChars.Tab & s
      End If
   Next
End Sub

''' <summary>
''' A missing or empty name becomes Keys.None; any other text is parsed by the Keys TypeConverter,
''' so "Control" gives Keys.Control.
''' </summary>
Private Function GetKey(ByVal o As Object) As Keys
   If o Is Nothing OrElse CStr(o) = "" Then
      Return 0
   End If
   Return CInt(TypeDescriptor.GetConverter(GetType(Keys)).ConvertFrom(o))
End Function

Public Sub OnKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
   Dim mi As MenuItem
   Dim k As Keys
   Dim m As Keys
   ' With modifier "Control" and key "S", Ctrl+S arrives as KeyData = Keys.S Or Keys.Control and
   ' matches. Every enabled, handled item with that combination is clicked.
   For Each mi In _Key.Keys
      m = GetKey(_Modifier.Item(mi))
      k = GetKey(_Key.Item(mi))
      If e.KeyData = (m Or k) AndAlso GetHandle_MenuItemKeyProvider(mi) AndAlso mi.Enabled Then
         mi.PerformClick()
      End If
   Next
End Sub

''' <summary>
''' One-character names such as "S" are returned unchanged, and names without a case here keep their
''' enum text.
''' </summary>
Private Function GetKeyName(ByVal k As Keys) As String
   Dim s As String = k.ToString
   If s.Length > 1 Then
      Select Case s
         Case "Control" : s = "Ctrl"
         Case "OemQuestion" : s = "#"
         Case "Prior" : s = "Page Up"
         Case "Next" : s = "Page Down"
         Case "Add" : s = "Numpad Plus"
         Case "Subtract" : s = "Numpad Minus"
         Case "Oemplus" : s = "Plus"
         Case "OemMinus" : s = "Minus"
      End Select
   End If
   Return s
End Function

''' <summary>
''' Control with S gives "Ctrl+S", and S with no modifier gives "S"; with no key set, the text is
''' empty and the caption is left as it is.
''' </summary>
Public Function GetString(ByVal modifier As Keys, ByVal key As Keys) As String
   If key = Keys.None Then
      Return ""
   ElseIf modifier = Keys.None Then
      Return GetKeyName(key)
   Else
      Return GetKeyName(modifier) & "+" & GetKeyName(key)
   End If
End Function

End Class

<ProvideProperty("Tooltip_TooltipProvider", GetType(Control))> Public Class TooltipProvider
Inherits System.ComponentModel.Component
Implements IExtenderProvider

Dim _Values As Hashtable = New Hashtable

Public Function CanExtend(ByVal o As Object) As Boolean Implements IExtenderProvider.CanExtend
   If TypeOf (o) Is Control Then
      Return True
   End If
End Function

<Category("_TooltipProvider"), DefaultValue(""), TypeConverter(GetType(MultiLineStringConverter)), EditorAttribute(GetType(StringEditor), GetType(UITypeEditor))> Public Function GetTooltip_TooltipProvider(ByVal c As Control) As String
   If _Values.ContainsKey(c) Then
      Return _Values.Item(c)
   Else
      Return ""
   End If
End Function

Public Sub SetTooltip_TooltipProvider(ByVal c As Control, ByVal value As String)
   _Values(c) = value
End Sub

''' <summary>
''' AutoPopDelay is in milliseconds, so tips stay visible for 20 seconds.
''' </summary>
Public Sub Init()
   Dim TT As ToolTip = New ToolTip
   TT.AutoPopDelay = 20000
   Dim c As Control
   For Each c In _Values.Keys
      TT.SetToolTip(c, _Values.Item(c))
   Next
End Sub

End Class
