' A grid name attribute whose name goes through Res once, at construction.
Imports VBLib.GridSpace

Public Class DVXNameAttribute
  Inherits NameAttribute

  Public Sub New(ByVal name As String)
    MyBase.New(Res(name))
  End Sub

End Class
