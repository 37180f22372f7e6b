' A menu item whose macro-resolved text is g.SolveTranslateMacro applied to its Text.
Imports VBLib.MenuSpace

<Serializable()> Public Class DVXMenuItem
  Inherits GenericMenuItem

  Public Sub New(ByVal t As Type, ByVal text As String)
    MyBase.New(t, text)
  End Sub

  Public Overrides Function GetTranslateMacroSolvedText() As String
    Return g.SolveTranslateMacro(Text)
  End Function
End Class
