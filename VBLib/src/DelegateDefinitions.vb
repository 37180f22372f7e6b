' Declares delegate signatures for parameterless, integer and string-key callbacks, some returning
' strings.
Imports System.XML

Public Delegate Sub SubDelegate()
Public Delegate Sub IntegerDelegate(ByVal value As Integer)
Public Delegate Function StringDelegate() As String
Public Delegate Function TranslateDelegate(ByVal key As String) As String
