' Description text is passed through Res on its first read, and the result is stored back, so
' later reads return it directly.
Imports System.ComponentModel

Public Class DVXDescriptionAttribute
  Inherits DescriptionAttribute

  Private Replaced As Boolean = False

  Public Sub New(ByVal description As String)
    MyBase.New(description)
  End Sub

  Public Overrides ReadOnly Property Description() As String
    Get
      If Replaced = False Then
        ' The flag is set before the conversion, so Res runs once per instance; without it, every
        ' read would pass the already converted text through Res again.
        Replaced = True
        DescriptionValue = Res(MyBase.Description)
      End If
      Return MyBase.Description
    End Get
  End Property

End Class
